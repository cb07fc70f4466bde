Namespace ElmeRel
''' <summary>
''' Prints the header and the rows whose typed column equals the typed value: the other rows are
''' hidden while the sheet prints.
''' </summary>
Public Class 筛选打印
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
        Label2 = New Label With {.Text = "等于", .Location = New Point(12, 45), .AutoSize = True}
        Text2 = New TextBox With {.Location = New Point(80, 42)}
        Button1 = New Button With {.Text = "打印", .Location = New Point(80, 75)}
        Controls.AddRange({Label1, Text1, Label2, Text2, Button1})
        Text = "筛选打印"
        ClientSize = New Size(200, 110)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim ws = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveSheet
        Dim u = ws.UsedRange, n = 0
        ' Starts one row below the first used row, which is kept visible as the header. A row
        ' stays visible only when the text in column Text1 equals Text2 exactly.
        For r = u.Row + 1 To u.Row + u.Rows.Count - 1
            Dim hit = ws.Cells(r, Text1.Text).Text = Text2.Text
            ws.Rows(r).Hidden = Not hit
            If hit Then n += 1
        Next
        If n = 0 Then MsgBox("没有符合条件的行！") Else ws.PrintOut()
        ' Every row of the used range is shown again afterwards, whether or not anything printed.
        u.EntireRow.Hidden = False
    End Sub
End Class
End Namespace
