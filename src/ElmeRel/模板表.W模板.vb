Imports Microsoft.Office.Core
Imports Microsoft.Win32

Namespace ElmeRel
Partial Public Class 模板表
    Inherits Form

    ''' <summary>
    ''' Full path of the workbook picked in 添加文档; W模板 puts it into the parameter text it writes to
    ''' J编辑.vbs.
    ''' </summary>
    Private _selectedFilePath As String
    ''' <summary>
    ''' ShowActiveWorkbookInfo records these from the active window, and W模板 reads its rows from
    ''' this workbook's sheet.
    ''' </summary>
    Private _workbookName As String
    Private _sheetName As String
    Private _outputSuffix As String
#Region "    生成模板"
    ''' <summary>
    ''' Reads rows Text21 to Text22 of the recorded sheet into batch-file lines and writes them,
    ''' with a parameter line, to two files. It then stores a command line in the registry and
    ''' either shows ResultForm or runs a command. OnConfirmClick calls it only after both row boxes
    ''' pass IsNumeric and Cnb has been reset.
    ''' </summary>
    Public Sub W模板()
        ' A failing statement is skipped and the next one runs, so the steps below carry on after
        ' errors, and the last line still turns alerts back on.
        On Error Resume Next
        Dim PJcst As String
        Dim BJcst As String
        Dim J编辑 As String
        Dim X执行 As String
        Dim B执行 As String
        Dim S路径 As String
        Dim R值 As String
        Dim RSubKey As RegistryKey
        Dim RootKey As RegistryKey
        Dim J键 As Long
        Dim SZD As Long
        Dim ZD As Long
        Dim ZDM As String
        Dim ZJshuzu As String()
        Dim ZduLIST As String()
        Dim H1 As Long
        Dim H2 As Long
        Dim TTR As Long
        Dim P2 As Long
        H1 = CLng(Text21.Text * 1)
        H2 = CLng(Text22.Text * 1)

        '判断行数
        TTR = H2 - H1

        ' 登陆 read the registry values Type, File and Serial into TextValue41, 21 and 06. These
        ' checks only put a message into TextValue02; nothing here shows it or stops.
        If AppStateHolder.TextValue41 = StringTable.Literals.GetString(162676) Then
            If Dir(AppStateHolder.TextValue21, vbNormal) = "" Then
                AppStateHolder.TextValue02 = "是否选中需要读取资料的文件,未找到第二个文件。" + vbNewLine + "继续操作将会读取建模文件的资料。"
            End If
        Else

            If Len(AppStateHolder.TextValue06) <> 33 Then
                AppStateHolder.TextValue02 = "是否选中只能选择一个不同文件的一个工作表。"
            End If
        End If

        ' Unless TextValue02 is "取消", at most 15 rows are read, H1 to H1+14.
        If AppStateHolder.TextValue02 <> "取消" Then
            If TTR > 14 Then
                H2 = H1 + 14
            End If
        End If

        P2 = CLng(Text33.Text * 1)
        PJcst = Text3.Text
        PJcst = Replace(PJcst, StringTable.Literals.GetString(162732), StringTable.Literals.GetString(162738))
        ' Several columns are joined by "*". "A*C*D" splits into three letters and SZD becomes 2,
        ' the last index. A single column leaves SZD at 0, and PJcst itself is used as the column.
        If PJcst Like "*[*]*" Then
            ZJshuzu = Split(PJcst, "*")
            SZD = UBound(ZJshuzu) '有几个数组
        Else
            SZD = 0
        End If
        BJcst = Text4.Text
        BJcst = Replace(BJcst, StringTable.Literals.GetString(162760), StringTable.Literals.GetString(162766))
        ' The suffix is added only when "_com" occurs nowhere in the text, so "abc" becomes
        ' "abc_com".
        If Not BJcst Like "*_com*" Then
            BJcst = BJcst & "_com"
        End If
        J编辑 = ""
        CallByName(ExcelHost.AddInAccess.ThisAddIn.Application.Workbooks(_workbookName).Sheets(_sheetName), StringTable.Literals.GetString(162806), CallType.Method)
        ' Application.Cells below reads the active sheet, so this selection decides which sheet
        ' the rows come from.
        ExcelHost.AddInAccess.ThisAddIn.Application.Sheets(_sheetName).Select()
        ' TextValue10 picks the rows. The first mode skips rows whose column TextValue11 reads as
        ' TextValue12, the second keeps only those rows, and any other value reads every row. The
        ' form clears all three values when it closes.
        If AppStateHolder.TextValue10 = StringTable.Literals.GetString(162842) Then
            For J键 = H1 To H2
                If CallByName(ExcelHost.AddInAccess.ThisAddIn.Application.Cells(J键, AppStateHolder.TextValue11), StringTable.Literals.GetString(162850), CallType.Get) <> AppStateHolder.TextValue12 Then             '判断列内是否有注释，是否跳过
                    If SZD = 0 Then
                        ' One column gives the cell value followed by a fixed fragment. With
                        ' several columns, each cell is followed by &". Either way, the row's line
                        ' ends with a quote and a line break.
                        J编辑 = J编辑 & CallByName(ExcelHost.AddInAccess.ThisAddIn.Application.Cells(J键, PJcst), StringTable.Literals.GetString(162864), CallType.Get) & "    ='    &"""
                    Else
                        For ZD = 0 To SZD
                            ZDM = ZJshuzu(ZD)
                            J编辑 = J编辑 & CallByName(ExcelHost.AddInAccess.ThisAddIn.Application.Cells(J键, ZDM), StringTable.Literals.GetString(162914), CallType.Get) & "&"""
                        Next ZD
                    End If
                    J编辑 = J编辑 + """" + vbNewLine
                End If
            Next J键
        ElseIf AppStateHolder.TextValue10 = StringTable.Literals.GetString(162946) Then
            For J键 = H1 To H2
                If CallByName(ExcelHost.AddInAccess.ThisAddIn.Application.Cells(J键, AppStateHolder.TextValue11), StringTable.Literals.GetString(162954), CallType.Get) = AppStateHolder.TextValue12 Then             '判断列内是否有注释，是否跳过
                    If SZD = 0 Then
                        J编辑 = J编辑 & CallByName(ExcelHost.AddInAccess.ThisAddIn.Application.Cells(J键, PJcst), StringTable.Literals.GetString(162968), CallType.Get) & "&'"" &"""
                    Else
                        For ZD = 0 To SZD
                            ZDM = ZJshuzu(ZD)
                            J编辑 = J编辑 & CallByName(ExcelHost.AddInAccess.ThisAddIn.Application.Cells(J键, ZDM), StringTable.Literals.GetString(163018), CallType.Get) & "&"""
                        Next ZD
                    End If
                    J编辑 = J编辑 + """" + vbNewLine
                End If
            Next J键
        Else
            For J键 = H1 To H2
                If SZD = 0 Then
                    J编辑 = J编辑 & CallByName(ExcelHost.AddInAccess.ThisAddIn.Application.Cells(J键, PJcst), StringTable.Literals.GetString(163050), CallType.Get) & "&'"" &"""
                Else
                    For ZD = 0 To SZD
                        ZDM = ZJshuzu(ZD)
                        J编辑 = J编辑 & CallByName(ExcelHost.AddInAccess.ThisAddIn.Application.Cells(J键, ZDM), StringTable.Literals.GetString(163100), CallType.Get) & "&"""
                    Next ZD

                End If
                J编辑 = J编辑 + """" + vbNewLine
            Next J键
        End If
        ' Comma-joined parameter line: the uncapped TTR, BJcst, the picked file path, P2, and a
        ' closing part chosen just below.
        S路径 = TTR & "," & BJcst & StringTable.Literals.GetString(163142) & _selectedFilePath & StringTable.Literals.GetString(163152) & P2 & StringTable.Literals.GetString(163162)
        If AppStateHolder.TextValue02 = StringTable.Literals.GetString(163172) Then
            S路径 = S路径 & StringTable.Literals.GetString(163188)
        Else
            S路径 = S路径 & _outputSuffix
        End If

        ' Written first under the home drive's bat folder. If the file is still missing because
        ' the write failed and was skipped, it is written under the program's own bat folder
        ' instead. Encoding.Default is the system ANSI code page.
        X执行 = Environ("HOMEDRIVE") + "\bat\J编辑.vbs"
        My.Computer.FileSystem.WriteAllText(X执行, S路径, False, System.Text.Encoding.Default)
        If Dir(X执行, vbNormal) = "" Then
            X执行 = AppDomain.CurrentDomain.BaseDirectory + "bat\J编辑.vbs"
            My.Computer.FileSystem.WriteAllText(X执行, S路径, False, System.Text.Encoding.Default)
        End If
        B执行 = Environ("HOMEDRIVE") + "\bat\B编辑.bat"
        ' The row lines go to B编辑.bat with the same fallback.
        My.Computer.FileSystem.WriteAllText(B执行, J编辑, False, System.Text.Encoding.Default)
        If Dir(B执行, vbNormal) = "" Then
            B执行 = AppDomain.CurrentDomain.BaseDirectory + "bat\B编辑.bat"
            My.Computer.FileSystem.WriteAllText(B执行, J编辑, False, System.Text.Encoding.Default)
        End If
        ' Alerts stay off until the last line. Because errors are skipped, that line runs even
        ' after a failed step.
        ExcelHost.AddInAccess.ThisAddIn.Application.DisplayAlerts = False
        RootKey = My.Computer.Registry.CurrentUser
        ' Opened writable and created when missing, so SetValue below always has a key.
        RSubKey = RootKey.OpenSubKey("Software\VB and VBA Program Settings\RALDELIA", True)
        If RSubKey Is Nothing Then
            RSubKey = RootKey.CreateSubKey("Software\VB and VBA Program Settings\RALDELIA")
        End If
        ' The stored Path value is a shell command line. With the matching Type it also passes /u
        ' and the stored File path; otherwise it names no file.
        If AppStateHolder.TextValue41 = StringTable.Literals.GetString(163468) Then
            R值 = "@shell ""E:\apps\WinMerge\WinMergeU.exe"" /u """ + AppStateHolder.TextValue21 + """"
        Else
            R值 = "@shell ""E:\apps\WinMerge\WinMergeU.exe"" "
        End If
        RSubKey.SetValue("Path", R值)
        RSubKey.Close()
        ' Closes the helper window that OnConfirmClick showed before calling this method.
        AppStateHolder.TssHelper.Close()
        ' ShowDialog blocks until ResultForm closes, so alerts come back on only after that. Shell
        ' in the other branch starts the command without waiting.
        If AppStateHolder.TextValue50 = StringTable.Literals.GetString(163512) Then  '排序
            Dim SFM As New ResultForm
            SFM.ShowDialog()
        Else
            Shell(StringTable.Literals.GetString(163518), AppWinStyle.NormalFocus)
        End If
        ExcelHost.AddInAccess.ThisAddIn.Application.DisplayAlerts = True
    End Sub
#End Region
#Region "    添加现有模板"
    ''' <summary>
    ''' Lets the user pick one workbook file; its full path goes to _selectedFilePath and its name
    ''' to Text1. InitWorkbookSource calls this while the dialog is hidden.
    ''' </summary>
    Public Sub 添加文档()
        On Error Resume Next
        Dim FileDialog1 As Object
        Dim WJM As String
        Dim FL() As String
        Dim Ssd As String
        ' Only this branch sets _outputSuffix; the other branch first asks for a sort choice
        ' through InputForm.
        If AppStateHolder.TextValue50 = StringTable.Literals.GetString(163544) Then '排序 
            _outputSuffix = "@id" + "," + "10"
        Else
            Dim FmB As New InputForm
            AppStateHolder.TextValue31 = "请先选择排序方式"
            FmB.ShowDialog()
            If AppStateHolder.TextValue30 = StringTable.Literals.GetString(163564) Then
                Shell(StringTable.Literals.GetString(163570), AppWinStyle.Hide)
            End If
        End If
        ExcelHost.AddInAccess.ThisAddIn.Application.DisplayAlerts = False
        FileDialog1 = ExcelHost.AddInAccess.ThisAddIn.Application.FileDialog(MsoFileDialogType.msoFileDialogOpen)
        With ExcelHost.AddInAccess.ThisAddIn.Application.FileDialog(MsoFileDialogType.msoFileDialogOpen)
            .AllowMultiSelect = False
            .Filters.Add("Excel工作簿", "*.xls; *.xlsx; *.xlsm", 1)
            .InitialFileName = ""
            .InitialView = MsoFileDialogView.msoFileDialogViewDetails
            .Title = "选择一个Excel工作簿"
            ' Replaces the empty InitialFileName set above, so the dialog opens in the active
            ' workbook's folder.
            .InitialFileName = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook.Path
            .Show()
            ' Takes the folder part up to and including the last "\": "C:\work\b.xlsx" gives
            ' "C:\work\". On cancel, SelectedItems(1) raises and the line is skipped. Ssd then
            ' stays Nothing, which equals "" here, so the prompt below shows and the method exits.
            Ssd = Strings.Left(.SelectedItems(1), InStrRev(.SelectedItems(1), "\")) '获取文件路径
            If Ssd = "" Then
                AppStateHolder.TextValue28 = "第一步，必填。请选中导入的文档。"
                AppStateHolder.TextValue31 = "是否选中导入的文档。"
                Dim SFM As New InputForm
                SFM.ShowDialog()
                Exit Sub
            End If
            _selectedFilePath = .SelectedItems(1)
            FL = Split(_selectedFilePath, "\")
            ' The last segment after "\" is the file name alone.
            WJM = FL(UBound(FL))
            Text1.Text = WJM
        End With
        FileDialog1 = Nothing
        ExcelHost.AddInAccess.ThisAddIn.Application.DisplayAlerts = True
    End Sub
#End Region
End Class
End Namespace
