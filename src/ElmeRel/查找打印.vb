Namespace ElmeRel
''' <summary>
''' Prints the header and the rows holding a cell that contains the typed text: the other rows are
''' hidden while the sheet prints.
''' </summary>
Public Class 查找打印
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "查找内容", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(80, 12)}
        Button1 = New Button With {.Text = "打印", .Location = New Point(80, 45)}
        Controls.AddRange({Label1, Text1, Button1})
        Text = "查找打印"
        ClientSize = New Size(200, 80)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim ws = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveSheet
        Dim u = ws.UsedRange, n = 0
        For r = u.Row + 1 To u.Row + u.Rows.Count - 1
            Dim hit = ws.Rows(r).Find(What:=Text1.Text, LookAt:=2) IsNot Nothing
            ws.Rows(r).Hidden = Not hit
            If hit Then n += 1
        Next
        If n = 0 Or Text1.Text = "" Then MsgBox("没有找到含有该内容的行！") Else ws.PrintOut()
        u.EntireRow.Hidden = False
    End Sub
End Class
End Namespace
