Namespace ElmeRel
''' <summary>
''' Stacks every sheet of the active workbook into a new sheet 合并: the header once, then each sheet's rows.
''' </summary>
Public Class 多表合并
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "将所有工作表合并到新表「合并」", .Location = New Point(12, 15), .AutoSize = True}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 45)}
        Controls.AddRange({Label1, Button1})
        Text = "多表合并"
        ClientSize = New Size(240, 80)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim wb = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook, n = 0
        For Each ws In wb.Sheets
            If ws.Name = "合并" Then MsgBox("已有工作表「合并」！") : Exit Sub
        Next
        ' The new sheet goes last, so the loop from 1 to Count - 1 covers every sheet except 合并
        ' itself.
        Dim t = wb.Sheets.Add(After:=wb.Sheets(wb.Sheets.Count))
        t.Name = "合并"
        For i = 1 To wb.Sheets.Count - 1
            ' k skips the header row of every sheet after the first one that contributed rows.
            Dim u = wb.Sheets(i).UsedRange, k = If(n = 0, 0, 1)
            ' A blank sheet's UsedRange is one empty cell, so Count 1 with a Nothing value is
            ' skipped; once n > 0, a sheet with only a header row is also skipped.
            If u.Rows.Count > k AndAlso (u.Count > 1 OrElse u.Value IsNot Nothing) Then
                ' Example: sheet 1 has 5 rows (header plus 4), so n becomes 5; a sheet 2 with 3
                ' rows then writes its 2 data rows to rows 6 and 7.
                t.Cells(n + 1, 1).Resize(u.Rows.Count - k, u.Columns.Count).Value = u.Offset(k).Resize(u.Rows.Count - k).Value
                n += u.Rows.Count - k
            End If
        Next
    End Sub
End Class
End Namespace
