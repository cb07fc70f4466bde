Namespace ElmeRel
''' <summary>
''' Turns the numbers of the selection into text padded with zeros on the left to the typed width.
''' </summary>
Public Class G数字自动补零
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "位数", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Text = "3", .Location = New Point(80, 12)}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 45)}
        Controls.AddRange({Label1, Text1, Button1})
        Text = "数字自动补零"
        ClientSize = New Size(200, 80)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Not IsNumeric(Text1.Text) OrElse CInt(Text1.Text) < 1 Then MsgBox("请输入数字的位数！") : Exit Sub
        For Each c In ExcelHost.AddInAccess.ThisAddIn.Application.Selection
            ' the apostrophe keeps the padded number as text
            If IsNumeric(c.Value) And Not TypeOf c.Value Is String Then c.Value = "'" & If(c.Value < 0, "-", "") & CStr(Math.Abs(c.Value)).PadLeft(CInt(Text1.Text), "0"c)
        Next
    End Sub
End Class
End Namespace
