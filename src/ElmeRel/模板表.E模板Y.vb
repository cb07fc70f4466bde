' Fills an Excel template once for each qualifying row of a source sheet and prints it. The
' placeholder tokens in Text4 and the source column identifiers in Text3 are paired by index, so
' the i-th token receives the row's value from the i-th column. Rows Text21 to Text22 are scanned.
' Each row whose filter column matches is read through a temporary sheet copy. The template at
' _workbookPath is then opened, filled, printed Text33 times and closed unsaved. The last step
' shows a SummaryForm with the number of rows handled.
Imports Microsoft.Office.Interop

Namespace ElmeRel
Partial Public Class 模板表
    Inherits System.Windows.Forms.Form

    Public Sub E模板Y()
        ' Holds the placeholder tokens; it has room for 501 entries, indices 0 to 500.
        Dim sendarr(500) As String
        ' Holds the current row's cell values, in the same index order as the tokens.
        Dim tMODEarr(500) As String
        Dim a0 As NoticeForm
        a0 = New NoticeForm
        Dim i As Long, j As Long, M As Long, k As Long
        Dim S As String, SHeetn As String, gj As Long
        Dim arr() As String
        Dim jcbhdarr() As String
        Dim E As Long, n0 As String, SHEETS() As String, ZBook As String, nBook As Long
        Dim nFirstRow As Long, nLastRow As Long, THCopys As Long
        Dim MODEn As Long
        Dim ModeR As SummaryForm
        Dim Column1 As Long
        Dim R0 As Long
        Dim q0 As Long, gm As Long
        Dim FindC As String, TofindC As String, ranger As Excel.Range

        ' From here on, any failing Excel call is skipped and the next statement runs, so later
        ' steps cannot rely on an earlier call having succeeded.
        On Error Resume Next

        Column1 = 0
        R0 = -1

        arr = Nothing : jcbhdarr = Nothing
        nFirstRow = Text21.Text * 1
        nLastRow = Text22.Text * 1
        THCopys = Text33.Text * 1

        S = Text4.Text

        ' Both separator spellings split the same way. Without a separator, the one token is arr(0).
        S = Replace(S, "｛!＝｝", "｛＝｝")

        ' For example, "{name}｛!＝｝{id}" becomes "{name}｛＝｝{id}", which splits into "{name}" and
        ' "{id}", so M is 1.
        arr = Split(S, "｛＝｝")
        M = UBound(arr)

        For j = 0 To M
            sendarr(j) = arr(j)
        Next j
        MODEn = M

        For k = nFirstRow To nLastRow

            CallByName(ExcelHost.AddInAccess.ThisAddIn.Application.Workbooks(_workbookName).Sheets(_sheetName), StringTable.Literals.GetString(165386), CallType.Method)
            ' Only rows whose cell in column TextValue11 equals TextValue12 are processed; all
            ' other rows just fall through to the timer lines.
            If CallByName(ExcelHost.AddInAccess.ThisAddIn.Application.Cells(k, AppStateHolder.TextValue11), StringTable.Literals.GetString(165406), CallType.Get) = AppStateHolder.TextValue12 Then
                Column1 = Column1 + 1

                If AppStateHolder.TextValue41 = StringTable.Literals.GetString(165420) Then
                    If Dir(AppStateHolder.TextValue21, 0) = "" Then
                        AppStateHolder.TextValue02 = "模板文件丢失！"
                    End If
                Else
                    If Len(AppStateHolder.TextValue06) <> 33 Then
                        AppStateHolder.TextValue02 = StringTable.Literals.GetString(165444)
                    End If
                End If
                ' With Column1 at 7, the sum 7 + 94 = 101 exceeds 100, so the seventh matching row
                ' stops the run before it is printed, unless TextValue02 equals that literal.
                If Not AppStateHolder.TextValue02 = StringTable.Literals.GetString(165460) And Column1 + 94 > 100 Then
                    AppStateHolder.TextValue18 = "超过Excel活动对象限制（默认表容量100）"
                    a0.Show()
                    Exit For
                End If
                ' Pumping messages here lets a stop request clear _isRunning between rows; the run
                ' then exits with screen updating restored.
                Application.DoEvents()
                If _isRunning = False Then
                    ExcelHost.AddInAccess.ThisAddIn.Application.ScreenUpdating = True : Exit Sub
                End If
                ExcelHost.AddInAccess.ThisAddIn.Application.ScreenUpdating = False
                ExcelHost.AddInAccess.ThisAddIn.Application.DisplayAlerts = False
                ExcelHost.AddInAccess.ThisAddIn.Application.Workbooks(_workbookName).Sheets(_sheetName).Select()
                ' Copying a single sheet makes Excel create a new workbook holding it; that copy
                ' becomes the active workbook, which the close below relies on.
                ExcelHost.AddInAccess.ThisAddIn.Application.Sheets(_sheetName).copy()

                SHeetn = Text3.Text

                SHeetn = Replace(SHeetn, "｛!＝｝", "｛＝｝")

                jcbhdarr = Split(SHeetn, "｛＝｝")
                E = UBound(jcbhdarr)

                ' Each entry of Text3 is a column identifier passed to Cells(k, n0). Its value
                ' lands at the same index as the matching token in sendarr.
                For gj = 0 To E
                    n0 = jcbhdarr(gj)
                    tMODEarr(gj) = CallByName(ExcelHost.AddInAccess.ThisAddIn.Application.Cells(k, n0), StringTable.Literals.GetString(165552), CallType.Get)
                Next gj
                ' The copy has been read; closing it keeps one copy a row from piling up in Excel.
                If ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook.Name <> _workbookName Then ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook.Close(SaveChanges:=False)

                If AppStateHolder.TextValue41 = "Excel文件" Then
                    If Dir(AppStateHolder.TextValue21, 0) = "" Then : AppStateHolder.TextValue02 = "模板文件丢失！" : End If
                Else
                    If Len(AppStateHolder.TextValue06) <> 33 Then : AppStateHolder.TextValue02 = "模板序列号不一致！" : End If
                End If

                ExcelHost.AddInAccess.ThisAddIn.Application.Workbooks.Open(_workbookPath, 0)
                Application.DoEvents()
                ' Takes the file name from the full path. For example, "D:\forms\tpl.xlsx" gives
                ' "tpl.xlsx", which is then used to activate and finally close the workbook.
                SHEETS = Split(_workbookPath, "\")
                nBook = UBound(SHEETS)
                ZBook = SHEETS(nBook)

                ExcelHost.AddInAccess.ThisAddIn.Application.Workbooks(ZBook).Activate()
                ' ".xls" is removed last because doing it first would turn "tpl.xlsx" into "tplx".
                ZBook = Replace(ZBook, ".xlsx", "")
                ZBook = Replace(ZBook, ".XLSX", "")
                ZBook = Replace(ZBook, ".xlsM", "")
                ZBook = Replace(ZBook, ".XLSM", "")
                ZBook = Replace(ZBook, ".xls", "")

                ZBook = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook.Name
                ZBook = Replace(ZBook, ".xlsx", "")
                ZBook = Replace(ZBook, ".XLSX", "")
                ZBook = Replace(ZBook, ".xlsM", "")
                ZBook = Replace(ZBook, ".XLSM", "")
                ZBook = Replace(ZBook, ".xls", "")

                ExcelHost.AddInAccess.ThisAddIn.Application.DisplayAlerts = False
                For q0 = 1 To _sheetCount
                    ' Only sheets among the first _sheetCount whose property reads -1 (True in
                    ' COM) are filled.
                    If CallByName(ExcelHost.AddInAccess.ThisAddIn.Application.Sheets(q0), StringTable.Literals.GetString(165670), CallType.Get) = -1 Then
                        ' Selecting the sheet makes it active, because Application.Cells in the
                        ' short-value branch below acts on the active sheet.
                        ExcelHost.AddInAccess.ThisAddIn.Application.Sheets(q0).Select()
                        If AppStateHolder.TextValue02 <> "模板文件丢失！" Then
                            CallByName(CallByName(ExcelHost.AddInAccess.ThisAddIn.Application.ActiveSheet, StringTable.Literals.GetString(165720), CallType.Get), StringTable.Literals.GetString(165742), CallType.Let, StringTable.Literals.GetString(165768))
                        End If
                        For i = 0 To MODEn
                            ' Values longer than 254 characters are not passed to Cells.Replace.
                            ' Instead, each cell containing the token (matched as part of its
                            ' text, row by row) is located, and its whole value is overwritten.
                            If Len(tMODEarr(i)) > 254 Then
                                ranger = CallByName(ExcelHost.AddInAccess.ThisAddIn.Application.Sheets(q0), StringTable.Literals.GetString(165856), CallType.Get).Find(sendarr(i), , , 2, 1)
                                If Not ranger Is Nothing Then
                                    FindC = ranger.Address
                                    With ExcelHost.AddInAccess.ThisAddIn.Application.Sheets(q0).Range(FindC)
                                        .Value = tMODEarr(i)
                                        ' The search repeats from the last hit and ends once it
                                        ' wraps back to the first address found, or finds nothing more.
                                        Do
                                            ranger = CallByName(ExcelHost.AddInAccess.ThisAddIn.Application.Sheets(q0), StringTable.Literals.GetString(165968), CallType.Get).FindNext(ranger)
                                            If Not ranger Is Nothing AndAlso ranger.Address <> FindC Then
                                                TofindC = ranger.Address
                                                With ExcelHost.AddInAccess.ThisAddIn.Application.Sheets(q0).Range(TofindC)
                                                    .Value = tMODEarr(i)
                                                End With
                                            End If
                                        Loop While Not ranger Is Nothing AndAlso ranger.Address <> FindC
                                    End With
                                End If
                                ' Clearing the range keeps a previous token's hit from being
                                ' reused when the next token is searched.
                                ranger = Nothing
                            Else
                                If IsNumeric(tMODEarr(i)) = True Then
                                    ' A numeric string longer than 10 digits gets a leading
                                    ' apostrophe so Excel stores it as text; for example, an
                                    ' 18-digit ID keeps every digit instead of becoming a rounded
                                    ' number.
                                    If Len(tMODEarr(i)) > 10 Then
                                        tMODEarr(i) = "'" & tMODEarr(i)
                                    End If
                                End If
                                ' Replaces the token wherever it appears within a cell's text,
                                ' ignoring case, on the active sheet.
                                ExcelHost.AddInAccess.ThisAddIn.Application.Cells.Replace(sendarr(i), tMODEarr(i), 2, 1, False)
                            End If
                        Next i
                    End If
                Next q0
                ExcelHost.AddInAccess.ThisAddIn.Application.Sheets(1).select()
                ExcelHost.AddInAccess.ThisAddIn.Application.DisplayAlerts = True

                ' Prints the active workbook, which is the filled template, once per copy; if
                ' THCopys is 0, nothing is printed.
                For gm = 1 To THCopys
                    ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook.PrintOut(, , 1)
                Next gm
                ' The filled template is closed unsaved, so the next row opens it with its placeholders.
                ExcelHost.AddInAccess.ThisAddIn.Application.Workbooks(SHEETS(nBook)).Close(SaveChanges:=False)

                ' Clears the row's values so the next row cannot inherit entries it did not read.
                ReDim tMODEarr(500)

                If Not AppStateHolder.TextValue02 = "模板文件丢失！" And R0 > 6 Then
                    AppStateHolder.TextValue18 = "超过Excel活动对象限制（默认表容量100）"
                    a0.Show()
                    Exit For
                End If
            End If
            Application.DoEvents()
            ' The timer is re-enabled on every pass of the row loop, whether or not the row
            ' matched.
            Timer1.Enabled = True
            Timer1.Interval = 1000

            Application.DoEvents()
        Next k
        ' Restores the Excel settings that were switched off for the loop; the early exits through
        ' Exit For also reach this point.
        ExcelHost.AddInAccess.ThisAddIn.Application.DisplayAlerts = True
        ExcelHost.AddInAccess.ThisAddIn.Application.ScreenUpdating = True


        If AppStateHolder.TextValue41 = "Excel文件" Then
            If Dir(AppStateHolder.TextValue21, 0) = "" Then : AppStateHolder.TextValue02 = "模板文件丢失！" : End If
        Else
            If Len(AppStateHolder.TextValue06) <> 33 Then : AppStateHolder.TextValue02 = "模板序列号不一致！" : End If
        End If

        ' When the run stopped at the seventh row, that row was counted at the start of the loop
        ' but never printed. Lowering 7 to 6 makes the count reflect only the printed rows.
        If Not AppStateHolder.TextValue02 = StringTable.Literals.GetString(166156) And Column1 > 6 Then
            Column1 = Column1 - 1
        End If

        ' The summary appears only when no limit message was set in TextValue18; NumberValue03
        ' passes it the row count.
        If AppStateHolder.TextValue18 = "" Then
            AppStateHolder.NumberValue03 = Column1
            AppStateHolder.TextValue27 = "成功"
            ModeR = New SummaryForm
            ModeR.Show()
        End If
    End Sub

End Class
End Namespace
