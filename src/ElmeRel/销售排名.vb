Namespace ElmeRel
''' <summary>
''' Writes each row's rank by amount into the rank column: 1 is the highest, equal amounts share a rank.
''' </summary>
Public Class 销售排名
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
        Label1 = New Label With {.Text = "金额列", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Text = "B", .Location = New Point(80, 12)}
        Label2 = New Label With {.Text = "排名列", .Location = New Point(12, 45), .AutoSize = True}
        Text2 = New TextBox With {.Text = "C", .Location = New Point(80, 42)}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 75)}
        Controls.AddRange({Label1, Text1, Label2, Text2, Button1})
        Text = "销售排名"
        ClientSize = New Size(200, 110)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Not Text1.Text & "," & Text2.Text Like "[A-Za-z],[A-Za-z]" Then MsgBox("请输入金额列和排名列的字母，如 B！") : Exit Sub
        Dim u = ExcelHost.AddInAccess.ThisAddIn.Application.Range("A1", ExcelHost.AddInAccess.ThisAddIn.Application.ActiveSheet.UsedRange)
        ' Amounts from row 2 to the last used row, read once before any rank is written.
        Dim a = Enumerable.Range(2, u.Rows.Count - 1).Select(Function(r) u(r, Text1.Text).Value).ToArray()
        For i = 0 To a.Length - 1
            Dim v = a(i)
            ' Rank is 1 plus the count of numeric amounts strictly greater. Amounts 500, 300, 300,
            ' 100 give ranks 1, 2, 2, 4. Non-numeric amounts get no rank and are not counted.
            If IsNumeric(v) Then u(i + 2, Text2.Text).Value = 1 + a.Count(Function(x) IsNumeric(x) AndAlso CDbl(x) > CDbl(v))
        Next
    End Sub
End Class
End Namespace
