Namespace ElmeRel
''' <summary>
''' Selects the first cell of the used range whose value contains the typed text and says how many match.
''' </summary>
Public Class 定位
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "查找内容", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(80, 12)}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 45)}
        Controls.AddRange({Label1, Text1, Button1})
        Text = "定位"
        ClientSize = New Size(200, 80)
    End Sub

    ''' <summary>
    ''' Counts every matching cell but keeps only the first one the used range yields, then selects
    ''' it. The test is InStr with its default binary compare, so it is case-sensitive. An empty
    ''' search text is refused before any scan.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Text1.Text = "" Then MsgBox("请输入要定位的内容！") : Exit Sub
        Dim first As Object = Nothing
        Dim n = 0
        For Each c In ExcelHost.AddInAccess.ThisAddIn.Application.ActiveSheet.UsedRange
            If InStr(CStr(c.Value), Text1.Text) > 0 Then
                n += 1
                If first Is Nothing Then first = c
            End If
        Next
        ' With no match, first is still Nothing, so selecting is skipped and the message reports
        ' 0.
        If n > 0 Then first.Select()
        MsgBox("共找到 " & n & " 个单元格")
    End Sub
End Class
End Namespace
