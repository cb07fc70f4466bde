Namespace ElmeRel
''' <summary>
''' Sorts the rows below the header by the number in the key column's text ("第9号" before "第10号").
''' </summary>
Public Class 自由数字排序
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Option1 As RadioButton
    Friend WithEvents Option2 As RadioButton
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "关键列", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Text = "A", .Location = New Point(80, 12)}
        Option1 = New RadioButton With {.Text = "升序", .Checked = True, .Location = New Point(12, 42), .AutoSize = True}
        Option2 = New RadioButton With {.Text = "降序", .Location = New Point(120, 42), .AutoSize = True}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 75)}
        Controls.AddRange({Label1, Text1, Option1, Option2, Button1})
        Text = "自由数字排序"
        ClientSize = New Size(200, 110)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Not Text1.Text Like "[A-Za-z]" Then MsgBox("请输入关键列的字母，如 B！") : Exit Sub
        Dim u = ExcelHost.AddInAccess.ThisAddIn.Application.Range("A1", ExcelHost.AddInAccess.ThisAddIn.Application.ActiveSheet.UsedRange)
        ' The key is the first run of digits with an optional decimal part. "第9号" gives 9 and
        ' "第10号" gives 10, so 9 sorts first, unlike text order. A minus sign is not matched, and
        ' text without digits gives Val("") = 0.
        Dim key As Func(Of Integer, Double) = Function(r) Val(System.Text.RegularExpressions.Regex.Match(u(r, Text1.Text).Text, "\d+(\.\d+)?").Value)
        Dim rows = Enumerable.Range(2, u.Rows.Count - 1)
        ' The sort is stable, so equal numbers keep their row order. All row values are read
        ' before rows 2 onward are overwritten.
        Dim sorted = If(Option2.Checked, rows.OrderByDescending(key), rows.OrderBy(key)).Select(Function(r) u.Rows(r).Value).ToList()
        For i = 0 To sorted.Count - 1
            u.Rows(i + 2).Value = sorted(i)
        Next
    End Sub
End Class
End Namespace
