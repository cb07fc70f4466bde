Namespace ElmeRel
''' <summary>
''' Gives each empty cell of the selection the value of the cell above it, top to bottom.
''' </summary>
Public Class G填充区域
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "选区内的空单元格填入上方单元格的值", .Location = New Point(12, 15), .AutoSize = True}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 45)}
        Controls.AddRange({Label1, Button1})
        Text = "填充区域"
        ClientSize = New Size(260, 80)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim rng = ExcelHost.AddInAccess.ThisAddIn.Application.Selection
        Dim n = 0
        ' If the selection starts on row 1, its first row has nothing above it, so filling starts
        ' at row 2; otherwise row 1 copies from Cells(0, j), the row above the selection.
        For i = If(rng.Row = 1, 2, 1) To rng.Rows.Count
            For j = 1 To rng.Columns.Count
                ' Filling runs top to bottom, so a run of blanks repeats one value: A1=5 with A2
                ' and A3 empty gives A2=5, then A3=5.
                If rng.Cells(i, j).Text = "" Then n += 1 : rng.Cells(i, j).Value = rng.Cells(i - 1, j).Value
            Next
        Next
        If n = 0 Then MsgBox("选区内没有可填充的空单元格！")
    End Sub
End Class
End Namespace
