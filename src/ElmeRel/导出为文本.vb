Namespace ElmeRel
''' <summary>
''' Saves the active sheet's used range as tab-separated UTF-8 text to the typed path.
''' </summary>
Public Class 导出为文本
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "保存为", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(80, 12), .Width = 220}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 45)}
        Controls.AddRange({Label1, Text1, Button1})
        Text = "导出为文本"
        ClientSize = New Size(320, 80)
    End Sub

    ''' <summary>
    ''' Row and column indexes are relative to the used range, so a range starting at C3 exports C3
    ''' as its first field. Each cell contributes its displayed text, not its raw value.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Text1.Text = "" Then MsgBox("请输入文本文件的路径！") : Exit Sub
        Dim u = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveSheet.UsedRange
        Dim s As New System.Text.StringBuilder
        For r = 1 To u.Rows.Count
            For c = 1 To u.Columns.Count
                ' Fields are separated by tabs and every row ends with CrLf, so a 2-row, 3-column
                ' range gives two lines of three fields.
                s.Append(u(r, c).Text & If(c < u.Columns.Count, vbTab, vbCrLf))
            Next
        Next
        ' False overwrites an existing file instead of appending to it.
        My.Computer.FileSystem.WriteAllText(Text1.Text, s.ToString(), False, System.Text.Encoding.UTF8)
    End Sub
End Class
End Namespace
