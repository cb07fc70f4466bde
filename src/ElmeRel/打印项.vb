Namespace ElmeRel
''' <summary>
''' Prints the checked sheets of the active workbook, the typed number of copies.
''' </summary>
Public Class 打印项
    Inherits Form

    Friend WithEvents List1 As CheckedListBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
        ' Sheet names are read once, here, after InitializeComponent has created List1.
        For Each ws In ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook.Sheets
            List1.Items.Add(ws.Name)
        Next
    End Sub

    Private Sub InitializeComponent()
        List1 = New CheckedListBox With {.Location = New Point(12, 12), .Size = New Size(176, 100), .CheckOnClick = True}
        Label1 = New Label With {.Text = "份数", .Location = New Point(12, 125), .AutoSize = True}
        Text1 = New TextBox With {.Text = "1", .Location = New Point(80, 122)}
        Button1 = New Button With {.Text = "打印", .Location = New Point(80, 155)}
        Controls.AddRange({List1, Label1, Text1, Button1})
        Text = "打印项"
        ClientSize = New Size(200, 190)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Or evaluates both tests. No checked sheet, or a count that is not numeric, stops the
        ' click before anything prints.
        If List1.CheckedItems.Count = 0 Or Not IsNumeric(Text1.Text) Then MsgBox("请勾选要打印的工作表并输入份数！") : Exit Sub
        For Each item In List1.CheckedItems
            ' Each sheet is looked up by the name captured at construction. CInt rounds a
            ' fractional count, so "2.6" prints 3 copies.
            ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook.Sheets(item).PrintOut(Copies:=CInt(Text1.Text))
        Next
    End Sub
End Class
End Namespace
