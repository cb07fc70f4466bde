Namespace ElmeRel
''' <summary>
''' Deletes the checked sheets of the active workbook; one sheet must remain.
''' </summary>
Public Class 删除某表
    Inherits Form

    Friend WithEvents List1 As CheckedListBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
        ' The list is filled only at construction, so sheets added or renamed later do not appear
        ' until a new form is made.
        For Each ws In ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook.Sheets
            List1.Items.Add(ws.Name)
        Next
    End Sub

    Private Sub InitializeComponent()
        List1 = New CheckedListBox With {.Location = New Point(12, 12), .Size = New Size(176, 120), .CheckOnClick = True}
        Button1 = New Button With {.Text = "删除", .Location = New Point(80, 140)}
        Controls.AddRange({List1, Button1})
        Text = "删除某表"
        ClientSize = New Size(200, 175)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim names = List1.CheckedItems.Cast(Of Object).ToList()
        ' Or evaluates both tests; the method refuses when nothing is checked and also when every
        ' listed sheet is checked, so at least one sheet always remains.
        If names.Count = 0 Or names.Count = List1.Items.Count Then MsgBox("请勾选要删除的表，至少保留一张！") : Exit Sub
        Dim app = ExcelHost.AddInAccess.ThisAddIn.Application
        ' With alerts off, Excel does not ask to confirm each deletion; alerts are turned back on
        ' after the loop.
        app.DisplayAlerts = False
        For Each x In names
            app.ActiveWorkbook.Sheets(x).Delete()
            ' Removing the name keeps the list in step with the workbook for the next click.
            List1.Items.Remove(x)
        Next
        app.DisplayAlerts = True
    End Sub
End Class
End Namespace
