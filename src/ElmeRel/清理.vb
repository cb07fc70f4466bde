Namespace ElmeRel
''' <summary>
''' Deletes the empty rows of the used range.
''' </summary>
Public Class 清理
    Inherits Form

    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Button1 = New Button With {.Text = "删除空行", .Location = New Point(60, 20)}
        Controls.Add(Button1)
        Text = "清理"
        ClientSize = New Size(200, 65)
    End Sub

    ''' <summary>
    ''' Rows are checked from the bottom up so that a deletion never shifts a row still to be
    ''' checked. A row counts as empty when the joined Text of its cells is "", so a formula showing
    ''' "" counts as empty.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim u = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveSheet.UsedRange, n = 0
        For r = u.Rows.Count To 1 Step -1
            Dim s = ""
            For Each c In u.Rows(r).Cells : s &= c.Text : Next
            If s = "" Then u.Rows(r).EntireRow.Delete() : n += 1
        Next
        MsgBox(If(n = 0, "没有空行！", "共删除" & n & "个空行"))
    End Sub
End Class
End Namespace
