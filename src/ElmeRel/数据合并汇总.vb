Namespace ElmeRel
''' <summary>
''' A new sheet with one row per distinct value of the key column and the sum of the value column.
''' </summary>
Public Class 数据合并汇总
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
        Label1 = New Label With {.Text = "分类列", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Text = "A", .Location = New Point(80, 12)}
        Label2 = New Label With {.Text = "求和列", .Location = New Point(12, 45), .AutoSize = True}
        Text2 = New TextBox With {.Text = "B", .Location = New Point(80, 42)}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 75)}
        Controls.AddRange({Label1, Text1, Label2, Text2, Button1})
        Text = "数据合并汇总"
        ClientSize = New Size(200, 110)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        For Each c In {Text1.Text, Text2.Text}
            ' Rejects an empty box or any non-letter character, so "A" and "ab" pass but "A1" does
            ' not.
            If c = "" Or c Like "*[!A-Za-z]*" Then MsgBox("请输入列号，如 A！") : Exit Sub
        Next
        Dim s = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveSheet, sums As New Dictionary(Of String, Double)
        ' Row 1 is treated as the header. Data runs from row 2 to the last used row.
        For r = 2 To s.UsedRange.Row + s.UsedRange.Rows.Count - 1
            Dim k = s.Cells(r, Text1.Text).Text, v = s.Cells(r, Text2.Text).Value
            ' Rows with empty key text are skipped. A key with no numeric value still gets a row
            ' with sum 0. For example, keys x, y, x with values 1, "n/a", 3 give x = 4 and y = 0.
            If k <> "" Then
                If Not sums.ContainsKey(k) Then sums(k) = 0
                If IsNumeric(v) Then sums(k) += CDbl(v)
            End If
        Next
        ' The summary sheet is inserted right after the source sheet. i starts at 1 so the first
        ' key lands in row 2, below the copied headers.
        Dim t = s.Parent.Sheets.Add(After:=s), i = 1
        t.Cells(1, 1).Value = s.Cells(1, Text1.Text).Value
        t.Cells(1, 2).Value = s.Cells(1, Text2.Text).Value
        For Each k In sums.Keys
            i += 1 : t.Cells(i, 1).Value = k : t.Cells(i, 2).Value = sums(k)
        Next
    End Sub
End Class
End Namespace
