Namespace ElmeRel
''' <summary>
''' Reverts the active workbook to its saved file, after a Yes/No question.
''' </summary>
Public Class 数据恢复
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "把当前工作簿恢复为上次保存的内容，" & vbCrLf & "之后的修改将全部丢失。", .Location = New Point(12, 15), .AutoSize = True}
        Button1 = New Button With {.Text = "恢复", .Location = New Point(80, 60)}
        Controls.AddRange({Label1, Button1})
        Text = "数据恢复"
        ClientSize = New Size(240, 95)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim wb = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook
        ' An empty Path means the workbook has never been saved, so there is no file to revert to.
        If wb.Path = "" Then MsgBox("当前工作簿还没有保存过，无法恢复！") : Exit Sub
        ' Any answer other than Yes leaves the workbook untouched.
        If MsgBox("确定放弃修改，恢复 " & wb.Name & " 上次保存的内容吗？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        ' Reopens the saved file by its full name. Dropping the open copy's changes is left to
        ' Excel's handling of opening a file that is already open.
        ExcelHost.AddInAccess.ThisAddIn.Application.Workbooks.Open(wb.FullName)
    End Sub
End Class
End Namespace
