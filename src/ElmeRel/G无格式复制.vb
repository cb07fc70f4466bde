Namespace ElmeRel
''' <summary>
''' Copies the values of the selection, without formats, to the typed top-left address.
''' </summary>
Public Class G无格式复制
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "复制到", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(80, 12)}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 45)}
        Controls.AddRange({Label1, Text1, Button1})
        Text = "无格式复制"
        ClientSize = New Size(200, 80)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Like with "[A-Za-z]*#" needs a letter first and a digit last, so E1 and AB12 pass and 1E
        ' is refused.
        If Not Text1.Text Like "[A-Za-z]*#" Then MsgBox("请输入左上角单元格的地址，如 E1！") : Exit Sub
        Dim app = ExcelHost.AddInAccess.ThisAddIn.Application
        Dim rng = app.Selection, dst = app.Range(Text1.Text)
        ' All values are read before any write, so a destination that overlaps the selection still
        ' receives the original values.
        Dim cells = rng.Cast(Of Object).ToList(), vals = cells.Select(Function(c) c.Value).ToList()
        ' Each cell keeps its offset from the selection's top-left: with selection B2:C3 and
        ' destination E1, C3 goes to E1.Offset(1, 1), which is F2.
        For i = 0 To cells.Count - 1
            ' text keeps an apostrophe, so that "001" stays text
            dst.Offset(cells(i).Row - rng.Row, cells(i).Column - rng.Column).Value = If(TypeOf vals(i) Is String, "'" & vals(i), vals(i))
        Next
    End Sub
End Class
End Namespace
