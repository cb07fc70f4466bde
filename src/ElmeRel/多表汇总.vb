Namespace ElmeRel
''' <summary>
''' A new sheet 汇总 whose numeric cells are the sums of the same cells over all other sheets.
''' </summary>
Public Class 多表汇总
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "将各表相同位置的数字求和到新表「汇总」", .Location = New Point(12, 15), .AutoSize = True}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 45)}
        Controls.AddRange({Label1, Button1})
        Text = "多表汇总"
        ClientSize = New Size(260, 80)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim wb = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook
        For Each ws In wb.Sheets
            If ws.Name = "汇总" Then MsgBox("已有工作表「汇总」！") : Exit Sub
        Next
        ' The new sheet goes last, so the loop from 1 to Count - 1 covers every sheet except 汇总
        ' itself.
        Dim t = wb.Sheets.Add(After:=wb.Sheets(wb.Sheets.Count))
        t.Name = "汇总"
        For i = 1 To wb.Sheets.Count - 1
            ' Each cell is added at its own address in 汇总, so positions, not headers, decide what
            ' is summed together.
            For Each c In wb.Sheets(i).UsedRange
                Dim d = t.Cells(c.Row, c.Column)
                ' Numbers are summed: 3 in A2 of one sheet and 4 in A2 of another give 7; a
                ' non-Double already in the target cell counts as 0, so text there is replaced by
                ' the number.
                If TypeOf c.Value Is Double Then
                    d.Value = If(TypeOf d.Value Is Double, d.Value, 0) + c.Value
                ElseIf d.Value Is Nothing Then
                    d.Value = c.Value '标题等文字照抄
                End If
            Next
        Next
    End Sub
End Class
End Namespace
