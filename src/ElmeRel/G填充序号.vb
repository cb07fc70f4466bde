Namespace ElmeRel
''' <summary>
''' Fills the first column of the selection with start, start + step, start + 2 * step, ...
''' </summary>
Public Class G填充序号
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
        Label1 = New Label With {.Text = "起始值", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Text = "1", .Location = New Point(80, 12)}
        Label2 = New Label With {.Text = "步长", .Location = New Point(12, 45), .AutoSize = True}
        Text2 = New TextBox With {.Text = "1", .Location = New Point(80, 42)}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 75)}
        Controls.AddRange({Label1, Text1, Label2, Text2, Button1})
        Text = "填充序号"
        ClientSize = New Size(200, 110)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Or evaluates both tests; if either box is not numeric, the method stops before the sheet
        ' is touched.
        If Not IsNumeric(Text1.Text) Or Not IsNumeric(Text2.Text) Then MsgBox("请输入数字的起始值和步长！") : Exit Sub
        ' Selection is late-bound, so Rows and Cells are resolved at run time.
        Dim rng = ExcelHost.AddInAccess.ThisAddIn.Application.Selection
        For i = 1 To rng.Rows.Count
            ' Row i gets start + (i - 1) * step, so start 1 and step 2 give 1, 3, 5 down the first
            ' column; other columns are left alone.
            rng.Cells(i, 1).Value = CDbl(Text1.Text) + (i - 1) * CDbl(Text2.Text)
        Next
    End Sub
End Class
End Namespace
