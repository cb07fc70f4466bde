Namespace ElmeRel
''' <summary>
''' Saves the non-empty values of a typed column of the active sheet, one a line, to a text file.
''' </summary>
Public Class 提取数据到文本
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Text2 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "列", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Text = "A", .Location = New Point(80, 12)}
        Label2 = New Label With {.Text = "保存为", .Location = New Point(12, 45), .AutoSize = True}
        Text2 = New TextBox With {.Location = New Point(80, 42), .Width = 220}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 75)}
        Controls.AddRange({Label1, Text1, Label2, Text2, Button1})
        Text = "提取数据到文本"
        ClientSize = New Size(320, 110)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Text1.Text = "" Or Text2.Text = "" Then MsgBox("请输入列和文本文件的路径！") : Exit Sub
        Dim ws = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveSheet
        Dim s = ""
        ' Runs from row 1 to the last used row, so a used range starting at row 3 with 5 rows
        ' gives rows 1 to 7.
        For r = 1 To ws.UsedRange.Row + ws.UsedRange.Rows.Count - 1
            ' Cells accepts the column letter directly. Cells whose displayed text is empty are
            ' skipped, and each kept value ends with CrLf.
            If ws.Cells(r, Text1.Text).Text <> "" Then s &= ws.Cells(r, Text1.Text).Text & vbCrLf
        Next
        ' False overwrites an existing file instead of appending to it.
        My.Computer.FileSystem.WriteAllText(Text2.Text, s, False, System.Text.Encoding.UTF8)
    End Sub
End Class
End Namespace
