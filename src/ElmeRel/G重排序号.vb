Namespace ElmeRel
''' <summary>
''' Renumbers the non-empty cells of the selection's first column 1, 2, 3 ...; empty cells stay empty.
''' </summary>
Public Class G重排序号
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "选区第一列的非空单元格重排为 1、2、3 ...", .Location = New Point(12, 15), .AutoSize = True}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 45)}
        Controls.AddRange({Label1, Button1})
        Text = "重排序号"
        ClientSize = New Size(260, 80)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim rng = ExcelHost.AddInAccess.ThisAddIn.Application.Selection
        Dim n = 0
        For i = 1 To rng.Rows.Count
            ' Text is the displayed text, so only cells that look empty are skipped; if A1, A3 and
            ' A4 are filled, they become 1, 2 and 3, and A2 stays empty.
            If rng.Cells(i, 1).Text <> "" Then n += 1 : rng.Cells(i, 1).Value = n
        Next
        ' Reached with n = 0 only when every cell of the first column looked empty.
        If n = 0 Then MsgBox("选区第一列没有内容！")
    End Sub
End Class
End Namespace
