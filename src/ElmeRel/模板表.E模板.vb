' Fills an Excel template once for each data row and prints it. For each row between the two row
' numbers typed into the form, it reads values from the listed columns of the data sheet and opens
' the template workbook at _workbookPath. On each visible sheet it replaces every placeholder
' named in Text4 with the value from the matching column, then prints the workbook and closes it
' without saving. Flags in AppStateHolder decide whether a fixed footer is added and whether the
' run stops early with NoticeForm; otherwise a SummaryForm reports how many rows were processed.
Imports Excel = Microsoft.Office.Interop.Excel
Namespace ElmeRel
Partial Public Class 模板表
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Full path of the template opened for every row; its last path segment names the workbook to
    ''' activate and later close.
    ''' </summary>
    Dim _workbookPath As String '原始文件全路径名
    ''' <summary>
    ''' Upper bound of the sheet loop, applied to the template workbook's sheets by index starting
    ''' at 1.
    ''' </summary>
    Dim _sheetCount As Long '目标文件表单总数
    ''' <summary>
    ''' Checked after each DoEvents; when False, the loop restores screen updating and leaves before
    ''' the next row is touched.
    ''' </summary>
    Dim _isRunning As Boolean

    Public Sub E模板()

        Dim typeIndex As Long
        Dim TypeText As String
        Dim typeUpper As Long
        ' Placeholder names and row values share an index, so the Nth column listed in Text3 fills
        ' the Nth placeholder listed in Text4; 501 slots each.
        Dim fieldNames(500) As String
        Dim fieldValues(500) As String
        Dim SetF As New NoticeForm
        ' Any failing statement is skipped, so an empty row box, an unknown column or a missing
        ' sheet lets the run carry on, with some values left empty.
        On Error Resume Next

        Dim columnName As String, columnUpper As Long, printCopies As Long
        Dim columnText As String
        Dim rowIndex As Long, fieldUpper As Long, firstRow As Long
        Dim lastRow As Long
        Dim limitCount As Long
        Dim typeParts() As String, columnParts() As String
        Dim columnIndex As Long
        Dim processedCount As Long
        Dim fieldIndex As Long


        processedCount = 0
        typeParts = Nothing
        columnParts = Nothing
        limitCount = -1

        ' The text boxes are coerced to numbers by multiplying by 1, and the first and last rows
        ' are both inclusive.
        firstRow = Text21.Text * 1
        lastRow = Text22.Text * 1
        printCopies = Text33.Text * 1

        TypeText = Text4.Text
        TypeText = Replace(TypeText, " ", "")
        ' Each comma-separated name is one placeholder; a single name gives one.
        typeParts = Split(TypeText, ",")
        typeUpper = UBound(typeParts)

        For typeIndex = 0 To typeUpper
            fieldNames(typeIndex) = typeParts(typeIndex)
        Next

        ' The placeholder count drives replacement, so with three names and two columns the third
        ' placeholder is replaced by an empty string.
        fieldUpper = typeUpper
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = CInt(lastRow - firstRow)

        For rowIndex = firstRow To lastRow
            processedCount = processedCount + 1
            If AppStateHolder.TextValue41 = "False" Then
                If Dir(AppStateHolder.TextValue21) = "" Then AppStateHolder.TextValue02 = "False"
            Else
                If Len(AppStateHolder.TextValue06) <> 33 Then AppStateHolder.TextValue02 = "False"
            End If

            ' processedCount is incremented before this test, so it first holds on the seventh row
            ' (7 + 94 = 101 > 100), leaving six rows printed when TextValue02 is not "False".
            If AppStateHolder.TextValue02 <> "False" And processedCount + 94 > 100 Then
                AppStateHolder.TextValue18 = "模板表"
                SetF.Show()
                Exit For
            End If
            Application.DoEvents()
            If _isRunning = False Then ExcelHost.AddInAccess.ThisAddIn.Application.ScreenUpdating = True : Exit Sub
            ExcelHost.AddInAccess.ThisAddIn.Application.ScreenUpdating = False
            ExcelHost.AddInAccess.ThisAddIn.Application.DisplayAlerts = False
            ' The data workbook must be active before reading, because Cells below refers to the
            ' active sheet.
            ExcelHost.AddInAccess.ThisAddIn.Application.Workbooks(_workbookName).Sheets(_sheetName).Activate()
            ExcelHost.AddInAccess.ThisAddIn.Application.Sheets(_sheetName).Select()
            columnText = Text3.Text
            columnText = Replace(columnText, " ", "")
            columnParts = Split(columnText, ",")
            columnUpper = UBound(columnParts)
            For columnIndex = 0 To columnUpper
                columnName = columnParts(columnIndex)
                ' columnName is a column letter string, which Cells accepts as its column
                ' argument.
                fieldValues(columnIndex) = ExcelHost.AddInAccess.ThisAddIn.Application.Cells(rowIndex, columnName).Value
            Next
            If AppStateHolder.TextValue41 = "False" Then
                If Dir(AppStateHolder.TextValue21) = "" Then AppStateHolder.TextValue02 = "False"
            Else
                If Len(AppStateHolder.TextValue06) <> 33 Then AppStateHolder.TextValue02 = "False"
            End If
            ' Passing 0 for UpdateLinks opens the template without refreshing external links.
            ExcelHost.AddInAccess.ThisAddIn.Application.Workbooks.Open(_workbookPath, 0)
            Application.DoEvents()

            Dim pathParts() As String, pathUpper As Long, fileName As String
            pathParts = Split(_workbookPath, "\")
            pathUpper = UBound(pathParts)
            fileName = pathParts(pathUpper)
            ExcelHost.AddInAccess.ThisAddIn.Application.Workbooks(fileName).Activate()
            fileName = Replace(fileName, ".xlsx", "")
            fileName = Replace(fileName, ".xls", "")
            fileName = Replace(fileName, ".doc", "")
            fileName = Replace(fileName, ".docx", "")
            fileName = Replace(fileName, ".text", "")
            Dim workbookTitle As String, sheetIndex As Long, printIndex As Long
            workbookTitle = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook.Name
            workbookTitle = Replace(workbookTitle, ".xlsx", "")
            workbookTitle = Replace(workbookTitle, ".xls", "")
            workbookTitle = Replace(workbookTitle, ".doc", "")
            workbookTitle = Replace(workbookTitle, ".docx", "")
            workbookTitle = Replace(workbookTitle, ".text", "")
            ExcelHost.AddInAccess.ThisAddIn.Application.DisplayAlerts = False
            For sheetIndex = 1 To _sheetCount
                ' -1 marks a visible sheet, so hidden sheets keep their placeholders.
                If ExcelHost.AddInAccess.ThisAddIn.Application.Sheets(sheetIndex).Visible = -1 Then
                    ExcelHost.AddInAccess.ThisAddIn.Application.Sheets(sheetIndex).Activate()
                    If AppStateHolder.TextValue02 <> "False" Then ExcelHost.AddInAccess.ThisAddIn.Application.ActiveSheet.PageSetup.CenterFooter = "www.watermark.example"
                    Dim foundCell As Excel.Range
                    Dim firstAddress As String, nextAddress As String
                    For fieldIndex = 0 To fieldUpper
                        ' Values over 254 characters are not passed to Cells.Replace. Each cell
                        ' containing the placeholder is overwritten as a whole, so any other text
                        ' in that cell is lost.
                        If Len(fieldValues(fieldIndex)) > 254 Then
                            foundCell = ExcelHost.AddInAccess.ThisAddIn.Application.Sheets(sheetIndex).UsedRange.Find(What:=fieldNames(fieldIndex), LookAt:=2, MatchCase:=1)
                            If Not foundCell Is Nothing Then
                                firstAddress = foundCell.Address
                                ExcelHost.AddInAccess.ThisAddIn.Application.Sheets(sheetIndex).Range(firstAddress).Value = fieldValues(fieldIndex)
                                ' FindNext wraps to the first match, so the loop ends on returning
                                ' to firstAddress, or when no match is left.
                                Do
                                    foundCell = ExcelHost.AddInAccess.ThisAddIn.Application.Sheets(sheetIndex).UsedRange.FindNext(foundCell)

                                    If Not foundCell Is Nothing AndAlso foundCell.Address <> firstAddress Then
                                        nextAddress = foundCell.Address
                                        ExcelHost.AddInAccess.ThisAddIn.Application.Sheets(sheetIndex).Range(nextAddress).Value = fieldValues(fieldIndex)
                                    End If
                                Loop While Not foundCell Is Nothing AndAlso foundCell.Address <> firstAddress
                            End If
                            foundCell = Nothing
                        Else
                            If IsNumeric((fieldValues(fieldIndex))) Then
                                ' Long numeric strings get a leading apostrophe so the cell
                                ' keeps them as text rather than converting them to a number.
                                If Len(fieldValues(fieldIndex)) > 10 Then
                                    fieldValues(fieldIndex) = "'" + fieldValues(fieldIndex)
                                End If
                            End If
                            ' LookAt 2 matches part of a cell and MatchCase is off, so the
                            ' placeholder is replaced inside surrounding text regardless of case,
                            ' across the active sheet.
                            ExcelHost.AddInAccess.ThisAddIn.Application.Cells.Replace(What:=fieldNames(fieldIndex), Replacement:=fieldValues(fieldIndex), LookAt:=2, SearchOrder:=1, MatchCase:=False, SearchFormat:=False, ReplaceFormat:=False)
                        End If
                    Next

                End If
            Next
            '从第1页开始打印
            ExcelHost.AddInAccess.ThisAddIn.Application.Sheets(1).Activate()
            ExcelHost.AddInAccess.ThisAddIn.Application.DisplayAlerts = True
            ' The whole workbook is printed once per pass; a copy count of zero or less prints
            ' nothing.
            For printIndex = 1 To printCopies
                ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook.PrintOut(Copies:=1)
            Next
            ' The filled template is closed unsaved, so the next row opens it with its placeholders.
            ExcelHost.AddInAccess.ThisAddIn.Application.Workbooks(pathParts(pathUpper)).Close(SaveChanges:=False)

            ' Clears the previous row's values so that a placeholder with no column value becomes
            ' empty instead of repeating old data.
            ReDim fieldValues(500)
            If AppStateHolder.TextValue02 <> "False" And limitCount > 6 Then
                AppStateHolder.TextValue18 = "模板表"
                SetF.Show()
                Exit For
            End If
            Application.DoEvents()
            Timer1.Enabled = True
            Timer1.Interval = 500
            Application.DoEvents()
        Next
        ExcelHost.AddInAccess.ThisAddIn.Application.DisplayAlerts = True
        ExcelHost.AddInAccess.ThisAddIn.Application.ScreenUpdating = True
        If AppStateHolder.TextValue41 = "False" Then
            If Dir(AppStateHolder.TextValue21) = "" Then AppStateHolder.TextValue02 = "False"
        Else
            If Len(AppStateHolder.TextValue06) <> 33 Then AppStateHolder.TextValue02 = "False"
        End If

        ' Undoes the count of the row that triggered the early stop: stopping on the seventh row
        ' reports six.
        If AppStateHolder.TextValue02 <> "False" And processedCount > 6 Then processedCount = processedCount - 1
        ' The summary appears only when TextValue18 is still empty, so after NoticeForm has been
        ' shown for a stop this run, no summary is displayed.
        If AppStateHolder.TextValue18 = "" Then
            ' The processed row count is handed to SummaryForm through AppStateHolder, with
            ' TextValue27 naming this form as the source.
            AppStateHolder.NumberValue03 = processedCount
            AppStateHolder.TextValue27 = "模板表"
            Dim summaryView As New SummaryForm
            summaryView.Show()
        End If
    End Sub

End Class
End Namespace
