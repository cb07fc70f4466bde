' Fills an Excel template once for each qualifying row of a source sheet, then prints it.
' Placeholder texts from Text4 are paired by position with source column letters from Text3. For
' each row the code reads that row's values, opens the template, replaces the placeholders on its
' visible sheets, prints the requested copies and closes it without saving. The shared state in
' AppStateHolder is checked before, during and after the loop. A count of handled rows goes to
' SummaryForm unless a notice was raised.
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Windows.Forms
Imports ExcelHost

Namespace ElmeRel
Partial Public Class 模板表
    Inherits Form

#Region "                 发送数据"
    Sub E模板N()
        Dim JZO(500) As String, JZC(500) As String, A0 As New NoticeForm
        ' Every failing statement is skipped from here on. For example, non-numeric text in Text21
        ' leaves H at 0, and an index past 500 in JZO or JZC is simply not stored.
        On Error Resume Next
        Dim n, G, K, H, I, 份数 As Long, 数值 As Long, Cn, A As String
        Dim 数组1, 数组2 As String(), 键r, J As Long
        ' D counts the rows actually filled and printed, and it is the number the summary reports.
        ' The next line turns the first row, last row and copy count into numbers by multiplying
        ' their text by 1.
        Dim D As Long = 0, 标志N As Long = -1
        数组1 = Nothing : 数组2 = Nothing : H = Text21.Text * 1 : I = Text22.Text * 1 : 份数 = Text33.Text * 1
        '获取 文件依赖列 
        A = Text4.Text
        A = Replace(A, StringTable.Literals.GetString(164536), StringTable.Literals.GetString(164542))
        数组1 = Split(A, StringTable.Literals.GetString(164558)) : 键r = UBound(数组1)
        ' The nth placeholder in JZO is paired with the nth value in JZC, which is read from the
        ' nth column in Text3. Both lists must therefore be in the same order.
        For k = 0 To 键r
            JZO(k) = 数组1(k)
        Next
        ' J keeps the placeholder upper bound because 键r is reused below as the sheet counter.
        J = 键r
        For G = H To I
            ' The source sheet is reactivated on each row because the template opened later
            ' becomes active, and the unqualified Cells calls read the active sheet.
            AddInAccess.ThisAddIn.Application.Workbooks(Me._workbookName).Sheets(Me._sheetName).Activate
            ' A row whose marker column equals TextValue12 is skipped entirely, so it is neither
            ' counted nor printed.
            If AddInAccess.ThisAddIn.Application.Cells(G, AppStateHolder.TextValue11).Value <> AppStateHolder.TextValue12 Then
                D = D + 1
                ' Dir returns an empty string when the file at TextValue21 does not exist. In the
                ' other mode the length of TextValue06 must be 33. Either failure sets
                ' TextValue02. The same check appears again inside the row and after the loop.
                If AppStateHolder.TextValue41 = StringTable.Literals.GetString(164598) Then    '输出文件地址
                    If Dir(AppStateHolder.TextValue21, vbNormal) = "" Then
                        AppStateHolder.TextValue02 = StringTable.Literals.GetString(164606)
                    End If
                Else
                    If Len(AppStateHolder.TextValue06) <> 33 Then
                        AppStateHolder.TextValue02 = StringTable.Literals.GetString(164622)
                    End If
                End If
                ' D + 94 > 100 first holds at D = 7 (101 > 100). From the seventh counted row on,
                ' a changed TextValue02 raises the notice and stops the loop.
                If Not AppStateHolder.TextValue02 = StringTable.Literals.GetString(164638) And D + 94 > 100 Then
                    AppStateHolder.TextValue18 = StringTable.Literals.GetString(164654)
                    A0.Show()
                    Exit For
                End If
                Application.DoEvents()
                ' DoEvents lets a stop request clear _isRunning, and the loop polls for it here
                ' before doing any work on the row.
                If Me._isRunning = False Then AddInAccess.ThisAddIn.Application.ScreenUpdating = True : Exit Sub
                AddInAccess.ThisAddIn.Application.ScreenUpdating = False : AddInAccess.ThisAddIn.Application.DisplayAlerts = False
                AddInAccess.ThisAddIn.Application.Workbooks(Me._workbookName).Sheets(Me._sheetName).Activate
                AddInAccess.ThisAddIn.Application.Sheets(Me._sheetName).UNprotect
                Dim 数据表头 As String
                数据表头 = Text3.Text
                数据表头 = Replace(数据表头, StringTable.Literals.GetString(164702), StringTable.Literals.GetString(164708))
                数组2 = Split(数据表头, StringTable.Literals.GetString(164724)) : 数值 = UBound(数组2)
                For K = 0 To 数值
                    Cn = 数组2(K)
                    ' Cn is a column letter such as "B", so this reads row G in that column.
                    JZC(K) = AddInAccess.ThisAddIn.Application.Cells(G, Cn).Value   '获取其对应的依赖列的数值
                Next
                If AppStateHolder.TextValue41 = StringTable.Literals.GetString(164742) Then    '输出文件地址
                    If Dir(AppStateHolder.TextValue21, vbNormal) = "" Then
                        AppStateHolder.TextValue02 = StringTable.Literals.GetString(164750)
                    End If
                Else
                    If Len(AppStateHolder.TextValue06) <> 33 Then
                        AppStateHolder.TextValue02 = StringTable.Literals.GetString(164766)
                    End If
                End If
                ' UpdateLinks 0 opens the template without updating its external links.
                AddInAccess.ThisAddIn.Application.Workbooks.Open(Me._workbookPath, 0)
                Application.DoEvents()
                Dim 数组10 = Split(Me._workbookPath, "\")
                Dim 数3 As Long = UBound(数组10)
                Dim 图表名称, 图表名 As String
                图表名称 = 数组10(数3)
                ' The workbook is addressed by the last backslash segment of the path. For
                ' example, a path ending in \form.xlsx gives form.xlsx.
                AddInAccess.ThisAddIn.Application.Workbooks(图表名称).Activate()
                图表名称 = Replace(图表名称, ".xls", "")
                图表名称 = Replace(图表名称, ".xlsx", "")
                图表名称 = Replace(图表名称, ".docx", "")
                图表名称 = Replace(图表名称, ".doc", "")
                图表名称 = Replace(图表名称, ".xlsm", "")
                图表名 = AddInAccess.ThisAddIn.Application.ActiveWorkbook.Name
                图表名 = Replace(图表名, ".xls", "")
                图表名 = Replace(图表名, ".xlsx", "")
                图表名 = Replace(图表名, ".docx", "")
                图表名 = Replace(图表名, ".doc", "")
                图表名 = Replace(图表名, ".xlsm", "")
                AddInAccess.ThisAddIn.Application.DisplayAlerts = False
                For 键r = 1 To Me._sheetCount
                    ' Only visible sheets among the first _sheetCount are selected and filled, so
                    ' each Cells call below works on that sheet.
                    If AddInAccess.ThisAddIn.Application.Sheets(键r).Visible = -1 Then
                        AddInAccess.ThisAddIn.Application.Sheets(键r).Select
                        If AppStateHolder.TextValue02 <> StringTable.Literals.GetString(164882) Then
                            ' A property named in the string table is set through late binding on
                            ' an object read from the active sheet. This only happens when
                            ' TextValue02 differs from the string-table value.
                            CallByName(CallByName(AddInAccess.ThisAddIn.Application.ActiveSheet, StringTable.Literals.GetString(164898), CallType.Get), StringTable.Literals.GetString(164920), CallType.Let, StringTable.Literals.GetString(164946))
                        End If
                        For n = 0 To J
                            ' LookAt 2 is a partial match, so the whole matching cell is
                            ' overwritten with the long value rather than only the placeholder
                            ' text inside it.
                            If Len(JZC(n)) > 254 Then '依赖前 复制文本
                                Dim 依赖前 As Excel.Range, 依赖前Addr, 依赖后Addr As String
                                依赖前 = AddInAccess.ThisAddIn.Application.Sheets(键r).Cells.Find(What:=JZO(n), LookAt:=2, SearchOrder:=1)
                                If Not 依赖前 Is Nothing Then
                                    依赖前Addr = 依赖前.Address
                                    AddInAccess.ThisAddIn.Application.Sheets(键r).Range(依赖前Addr).Value = JZC(n)
                                    ' FindNext wraps around the sheet, so the loop ends when it
                                    ' comes back to the first found address, or finds nothing more.
                                    Do
                                        依赖前 = AddInAccess.ThisAddIn.Application.Sheets(键r).Cells.FindNext(依赖前)
                                        If Not 依赖前 Is Nothing AndAlso 依赖前.Address <> 依赖前Addr Then
                                            依赖后Addr = 依赖前.Address
                                            AddInAccess.ThisAddIn.Application.Sheets(键r).Range(依赖后Addr).Value = JZC(n)
                                        End If
                                    Loop While Not 依赖前 Is Nothing AndAlso 依赖前.Address <> 依赖前Addr
                                End If
                                依赖前 = Nothing
                            Else
                                ' Numeric text longer than 10 characters gets a leading apostrophe
                                ' so the cell keeps it as text.
                                If IsNumeric(JZC(n)) = True Then
                                    If Len(JZC(n)) > 10 Then
                                        JZC(n) = "'" & JZC(n)
                                    End If
                                End If
                                ' The replacement works on the active sheet with a partial match,
                                ' searches by rows and ignores case.
                                AddInAccess.ThisAddIn.Application.Cells.Replace(JZO(n), JZC(n), 2, 1, False, , False, False)
                            End If
                        Next

                    End If
                Next
                AddInAccess.ThisAddIn.Application.Sheets(1).Select
                AddInAccess.ThisAddIn.Application.DisplayAlerts = True
                ' Each pass prints one copy of the whole workbook, so 份数 passes give 份数 copies,
                ' and 0 prints nothing.
                For K = 1 To 份数
                    AddInAccess.ThisAddIn.Application.ActiveWorkbook.PrintOut(Copies:=1)
                Next
                ' Close the filled template unsaved, so the next row opens it with its placeholders.
                AddInAccess.ThisAddIn.Application.Workbooks(数组10(数3)).Close(SaveChanges:=False)
                ' All 501 value slots are cleared before the next row.
                ReDim JZC(500)

                If Not AppStateHolder.TextValue02 = StringTable.Literals.GetString(165238) And 标志N > 6 Then AppStateHolder.TextValue18 = StringTable.Literals.GetString(165254) : A0.Show() : Exit For
            End If
            Application.DoEvents()

            ' The timer is re-enabled with a one-second interval after every source row, whether
            ' or not that row was processed.
            Timer1.Enabled = True
            Timer1.Interval = 1000
            Application.DoEvents()

        Next
        ' Alerts and screen updating are restored only after the loop. The early exit on stop
        ' restores screen updating alone.
        AddInAccess.ThisAddIn.Application.DisplayAlerts = True
        AddInAccess.ThisAddIn.Application.ScreenUpdating = True
        If AppStateHolder.TextValue41 = StringTable.Literals.GetString(165294) Then    '输出文件地址
            If Dir(AppStateHolder.TextValue21, vbNormal) = "" Then
                AppStateHolder.TextValue02 = StringTable.Literals.GetString(165302)
            End If
        Else
            If Len(AppStateHolder.TextValue06) <> 33 Then
                AppStateHolder.TextValue02 = StringTable.Literals.GetString(165318)
            End If
        End If
        ' When TextValue02 was changed and more than six rows were counted, the reported count is
        ' lowered by one.
        If AppStateHolder.TextValue02 <> StringTable.Literals.GetString(165334) And D > 6 Then
            D = D - 1
        End If
        ' The summary appears only when no notice set TextValue18. It receives the row count in
        ' NumberValue03.
        If AppStateHolder.TextValue18 = "" Then
            AppStateHolder.NumberValue03 = D : AppStateHolder.TextValue27 = StringTable.Literals.GetString(165350)
            Dim A1 As New SummaryForm
            A1.Show()
        End If

    End Sub
#End Region

End Class
End Namespace
