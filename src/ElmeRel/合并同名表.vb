Namespace ElmeRel
''' <summary>
''' Appends the rows of the same-named sheets of a folder's workbooks into one sheet of that name in a new workbook.
''' </summary>
Public Class 合并同名表
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "文件夹", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(80, 12), .Width = 240}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 45)}
        Controls.AddRange({Label1, Text1, Button1})
        Text = "合并同名表"
        ClientSize = New Size(340, 80)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' A missing folder gives an empty array, which the next check reports with the same
        ' message; only .xlsx files at the folder's top level are read.
        Dim files = If(IO.Directory.Exists(Text1.Text), IO.Directory.GetFiles(Text1.Text, "*.xlsx"), {})
        If files.Length = 0 Then MsgBox("文件夹中没有Excel文件！") : Exit Sub
        ' Sorting the paths fixes the order in which each file's rows are appended.
        Array.Sort(files)
        Dim app = ExcelHost.AddInAccess.ThisAddIn.Application
        ' last maps each sheet name, with case ignored as Excel does, to the number of rows
        ' already written to that sheet in nb.
        Dim nb = app.Workbooks.Add(), last As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        For Each f In files
            ' A workbook already open under the same full path is reused; opened records whether
            ' this run opened it, so only those workbooks are closed afterwards, without saving.
            Dim wb = app.Workbooks.Cast(Of Object).FirstOrDefault(Function(b) b.FullName = IO.Path.GetDirectoryName(IO.Path.GetFullPath(f)) & "\" & IO.Path.GetFileName(f))
            Dim opened = wb Is Nothing
            If opened Then wb = app.Workbooks.Open(f)
            For Each ws In wb.Sheets
                If Not last.ContainsKey(ws.Name) Then
                    ' The first name takes the blank sheet that Workbooks.Add created; each later
                    ' new name gets a sheet added at the end.
                    Dim t = If(last.Count = 0, nb.Sheets(1), nb.Sheets.Add(After:=nb.Sheets(nb.Sheets.Count)))
                    t.Name = ws.Name
                    last(ws.Name) = 0
                End If
                Dim u = ws.UsedRange
                ' Values start one row below the last written row: after a.xlsx wrote 10 rows,
                ' b.xlsx's rows start at row 11 of the same-named sheet.
                nb.Sheets(ws.Name).Cells(last(ws.Name) + 1, 1).Resize(u.Rows.Count, u.Columns.Count).Value = u.Value
                last(ws.Name) += u.Rows.Count
            Next
            If opened Then wb.Close(False)
        Next
        nb.Sheets(1).Activate()
    End Sub
End Class
End Namespace
