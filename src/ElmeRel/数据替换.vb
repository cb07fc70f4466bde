Namespace ElmeRel
''' <summary>
''' Replaces the typed text in the used range and says how many cells changed.
''' </summary>
Public Class 数据替换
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
        Label1 = New Label With {.Text = "查找", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(80, 12)}
        Label2 = New Label With {.Text = "替换为", .Location = New Point(12, 45), .AutoSize = True}
        Text2 = New TextBox With {.Location = New Point(80, 42)}
        Button1 = New Button With {.Text = "替换", .Location = New Point(80, 75)}
        Controls.AddRange({Label1, Text1, Label2, Text2, Button1})
        Text = "数据替换"
        ClientSize = New Size(200, 110)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Text1.Text = "" Then MsgBox("请输入要查找的内容！") : Exit Sub
        Dim u = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveSheet.UsedRange, n = 0
        ' Counts matching cells before replacing, because the search text is gone afterwards.
        ' InStr is case-sensitive here, as is MatchCase below.
        For Each c In u.Cells
            If InStr(CStr(c.Value), Text1.Text) > 0 Then n += 1
        Next
        ' LookAt 2 is Excel's xlPart, so text inside longer content is replaced. Searching "ab" in
        ' "xabab" replaces both occurrences, yet the cell is counted once.
        u.Replace(What:=Text1.Text, Replacement:=Text2.Text, LookAt:=2, MatchCase:=True)
        MsgBox("共替换" & n & "个单元格")
    End Sub
End Class
End Namespace
