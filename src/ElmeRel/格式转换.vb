Namespace ElmeRel
''' <summary>
''' Converts every workbook of a folder between .xlsx and .csv; a file whose twin exists stays.
''' </summary>
Public Class 格式转换
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "文件夹", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(80, 12), .Width = 220}
        Button1 = New Button With {.Text = "转换", .Location = New Point(80, 45)}
        Controls.AddRange({Label1, Text1, Button1})
        Text = "格式转换 xlsx/csv"
        ClientSize = New Size(320, 80)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Not My.Computer.FileSystem.DirectoryExists(Text1.Text) Then MsgBox("文件夹不存在！") : Exit Sub
        Dim app = ExcelHost.AddInAccess.ThisAddIn.Application
        Dim n = 0
        For Each f In My.Computer.FileSystem.GetFiles(Text1.Text, FileIO.SearchOption.SearchTopLevelOnly, "*.xlsx", "*.csv")
            ' csv is True when the source is .xlsx, that is, when the target is .csv. For example,
            ' a.xlsx gives a.csv and b.csv gives b.xlsx.
            Dim csv = f.EndsWith(".xlsx")
            Dim target = IO.Path.ChangeExtension(f, If(csv, ".csv", ".xlsx"))
            ' A file whose target already exists is skipped, so nothing is overwritten and a rerun
            ' converts only new files. GetFiles lists the folder up front, so files written here
            ' are not revisited.
            If Not IO.File.Exists(target) Then
                Dim wb = app.Workbooks.Cast(Of Object).FirstOrDefault(Function(b) b.FullName = IO.Path.GetDirectoryName(IO.Path.GetFullPath(f)) & "\" & IO.Path.GetFileName(f))
                ' An already open workbook is not saved over. Its active sheet is copied into a
                ' new workbook, which becomes active and is saved instead.
                If wb Is Nothing Then wb = app.Workbooks.Open(f) Else wb.ActiveSheet.Copy() : wb = app.ActiveWorkbook
                ' 6 and 51 are Excel's CSV and .xlsx file formats.
                wb.SaveAs(target, If(csv, 6, 51))
                ' Closes the converted workbook without saving again. An open original stays open.
                wb.Close(False)
                n += 1
            End If
        Next
        MsgBox("已转换 " & n & " 个文件。")
    End Sub
End Class
End Namespace
