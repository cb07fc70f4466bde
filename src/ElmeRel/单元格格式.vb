Namespace ElmeRel
''' <summary>
''' Sets the NumberFormat of the selection to the chosen format.
''' </summary>
Public Class 单元格格式
    Inherits Form

    Friend WithEvents List1 As ListBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        List1 = New ListBox With {.Location = New Point(12, 12), .Size = New Size(176, 90)}
        List1.Items.AddRange({"常规", "0.00", "0%", "yyyy-mm-dd", "@"})
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 110)}
        Controls.AddRange({List1, Button1})
        Text = "单元格格式"
        ClientSize = New Size(200, 145)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If List1.SelectedIndex < 0 Then MsgBox("请选择一种格式！") : Exit Sub
        ' Index 0 shows 常规 and is mapped to General; the other entries are Excel format codes used
        ' as shown, so "@" makes the cells text.
        ExcelHost.AddInAccess.ThisAddIn.Application.Selection.NumberFormat = If(List1.SelectedIndex = 0, "General", List1.Text)
    End Sub
End Class
End Namespace
