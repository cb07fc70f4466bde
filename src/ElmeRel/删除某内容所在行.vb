Namespace ElmeRel
''' <summary>
''' Deletes every row of the used range that holds a cell containing the typed text.
''' </summary>
Public Class 删除某内容所在行
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "含有内容", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(80, 12)}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 45)}
        Controls.AddRange({Label1, Text1, Button1})
        Text = "删除某内容所在行"
        ClientSize = New Size(200, 80)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Text1.Text = "" Then MsgBox("请输入要查找的内容！") : Exit Sub
        Dim u = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveSheet.UsedRange, n = 0
        ' The loop counts down from the last row because each deletion shifts the rows below it
        ' up, and counting upward would skip the row after each deleted one.
        For r = u.Rows.Count To 1 Step -1
            ' Find given only What reuses Excel's remembered search options, so a partial match
            ' can count; a row is deleted once however many of its cells match.
            If u.Rows(r).Find(Text1.Text) IsNot Nothing Then u.Rows(r).EntireRow.Delete() : n += 1
        Next
        MsgBox("共删除" & n & "行")
    End Sub
End Class
End Namespace
