Namespace ElmeRel
''' <summary>
''' Writes each number from..to into the typed cell and prints the active sheet once per number.
''' </summary>
Public Class 顺序打印
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Text2 As TextBox
    Friend WithEvents Text3 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "编号单元格", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Text = "A1", .Location = New Point(80, 12)}
        Label2 = New Label With {.Text = "起始号", .Location = New Point(12, 45), .AutoSize = True}
        Text2 = New TextBox With {.Text = "1", .Location = New Point(80, 42)}
        Label3 = New Label With {.Text = "结束号", .Location = New Point(12, 75), .AutoSize = True}
        Text3 = New TextBox With {.Text = "1", .Location = New Point(80, 72)}
        Button1 = New Button With {.Text = "打印", .Location = New Point(80, 105)}
        Controls.AddRange({Label1, Text1, Label2, Text2, Label3, Text3, Button1})
        Text = "顺序打印"
        ClientSize = New Size(200, 140)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' The cell must start with a letter and end with a digit, e.g. "B12". Or evaluates all
        ' three checks, but OrElse reaches CInt only when both numbers passed IsNumeric.
        If Not Text1.Text Like "[A-Za-z]*#" Or Not IsNumeric(Text2.Text) Or Not IsNumeric(Text3.Text) OrElse CInt(Text2.Text) > CInt(Text3.Text) Then MsgBox("请输入单元格和起止号，起始号不能大于结束号！") : Exit Sub
        Dim ws = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveSheet
        ' The range is inclusive: 3 to 5 prints three copies showing 3, 4 and 5. The cell keeps
        ' the last number.
        For i = CInt(Text2.Text) To CInt(Text3.Text)
            ws.Range(Text1.Text).Value = i
            ws.PrintOut()
        Next
    End Sub
End Class
End Namespace
