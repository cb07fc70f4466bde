Namespace ElmeRel
''' <summary>
''' Writes 相同 or 不同 in the result column: whether each row's first-column value appears in the second column.
''' </summary>
Public Class 数据对比
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Text2 As TextBox
    Friend WithEvents Text3 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "第一列", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Text = "A", .Location = New Point(80, 12)}
        Label2 = New Label With {.Text = "第二列", .Location = New Point(12, 45), .AutoSize = True}
        Text2 = New TextBox With {.Text = "B", .Location = New Point(80, 42)}
        Label3 = New Label With {.Text = "结果列", .Location = New Point(12, 75), .AutoSize = True}
        Text3 = New TextBox With {.Text = "C", .Location = New Point(80, 72)}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 105)}
        Controls.AddRange({Label1, Text1, Label2, Text2, Label3, Text3, Button1})
        Text = "数据对比"
        ClientSize = New Size(200, 140)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' The three boxes are joined with commas and matched as a whole, so each must be exactly
        ' one letter.
        If Not Text1.Text & "," & Text2.Text & "," & Text3.Text Like "[A-Za-z],[A-Za-z],[A-Za-z]" Then MsgBox("请输入三列的字母，如 A、B、C！") : Exit Sub
        ' Starting the range at A1 makes its indexes equal sheet rows and columns, so u(r, "B") is
        ' cell B of sheet row r.
        Dim u = ExcelHost.AddInAccess.ThisAddIn.Application.Range("A1", ExcelHost.AddInAccess.ThisAddIn.Application.ActiveSheet.UsedRange)
        ' Second-column values from row 2 down, as strings, so a number 1 and the text "1" compare
        ' equal.
        Dim b = Enumerable.Range(2, u.Rows.Count - 1).Select(Function(r) CStr(u(r, Text2.Text).Value)).ToList()
        For r = 2 To u.Rows.Count
            ' Example: with B2:B4 holding 1, 2, 3 and A2 = 2, row 2 of the result column gets 相同.
            u(r, Text3.Text).Value = If(b.Contains(CStr(u(r, Text1.Text).Value)), "相同", "不同")
        Next
    End Sub
End Class
End Namespace
