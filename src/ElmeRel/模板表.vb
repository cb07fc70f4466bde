' Collects the settings for generating from a template and then runs one of E模板, E模板N, E模板Y or
' W模板. On load, the form restores three text boxes from a registry value under JHConfig and lists
' the network printers in a combo box. It then copies the Type, File and Serial registry values
' into AppStateHolder. Button5 reads the active sheet's A3 into Text22, and Text22 must be numeric
' before Button1 starts a run. AppStateHolder carries the shared values, including TextValue10,
' which picks the routine and is cleared when the form closes. While _isRunning is set, Timer1
' advances the progress bar.
Imports Microsoft.Win32

Namespace ElmeRel
Partial Public Class 模板表
    Inherits System.Windows.Forms.Form

    Dim _printerName As String
    Dim _templateName As String
    Dim _workbookFolder As String

    Private Sub OnConfirmClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        ' Text22 is filled from cell A3 by Button5, so an empty box means no sheet has been read;
        ' then, or when a row box holds no number, only a message is shown.
        If Not IsNumeric(Text21.Text) Or Not IsNumeric(Text22.Text) Then
            ' If the check fails, TextValue31 is set before FrmC is shown modally, and the form
            ' stays open.
            AppStateHolder.TextValue31 = "产品发展部"
            Dim f2 As FrmC = New FrmC()
            f2.ShowDialog()
        Else
            If Option1.Checked = True Then
                ' Timer1_Tick keeps advancing the progress bar only while this flag is True, and
                ' Button6 clears it.
                _isRunning = True
                GroupBox3.Visible = False
                Label17.Visible = False
                ' The form is shrunk to a 450 by 135 strip at the screen's top-left corner, so
                ' that only the progress bar, the two labels and Button6 remain useful.
                Me.Width = 450
                Me.Height = 135
                Me.Left = 10
                Me.Top = 10
                ProgressBar1.Visible = True
                StatusLabel.Visible = True
                DetailLabel.Visible = True
                Button6.Visible = True
                ' DoEvents lets the resized form repaint before the template routine keeps the UI
                ' thread busy.
                Application.DoEvents()
                ' "N模板" selects E模板N and "Y模板" selects E模板Y. Any other value, including the empty
                ' string left by ClearSharedState, falls through to E模板.
                If AppStateHolder.TextValue10 = "N模板" Then
                    E模板N()
                ElseIf AppStateHolder.TextValue10 = "Y模板" Then
                    E模板Y()
                Else
                    E模板()
                End If
            Else
                AppStateHolder.TssHelper.Show()
                Application.DoEvents()

                Dim lm As RegistryKey = Registry.CurrentUser
                Dim Key As RegistryKey = lm.OpenSubKey("Software\齐鲁\JHConfig", True)
                ' The key is created when it is missing, so SetValue always has a key to write
                ' "Cnb" into before W模板 runs.
                If Key Is Nothing Then
                    Key = lm.CreateSubKey("Software\齐鲁\JHConfig")
                End If
                Key.SetValue("Cnb", "0")
                Key.Close()
                W模板()
            End If
            ' Closing here raises FormClosing, which resets TextValue10 to TextValue12.
            Me.Close()
        End If
    End Sub

    Private Sub SaveSettings(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        On Error Resume Next
        Dim txe As String
        Dim f2 As FrmC
        Dim lm As RegistryKey, Key As RegistryKey
        lm = Registry.CurrentUser
        Key = lm.OpenSubKey(StringTable.Literals.GetString(166290), True)
        ' OpenSubKey returns Nothing when the key is absent, so the key is created instead.
        If Key Is Nothing Then
            Key = lm.CreateSubKey(StringTable.Literals.GetString(166324))
        End If
        ' LoadSettings splits its stored value on "|" into Text3, Text4 and Text21 in that order,
        ' so the joined value must keep this same three-part order to be restored.
        txe = Text3.Text & StringTable.Literals.GetString(166358) & Text4.Text & StringTable.Literals.GetString(166364) & Text21.Text
        Key.SetValue(StringTable.Literals.GetString(166370), txe)
        Key.Close()
        AppStateHolder.TextValue31 = StringTable.Literals.GetString(166390)
        f2 = New FrmC()
        f2.ShowDialog()
    End Sub

    Private Sub InitWorkbookSource(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click, Option1.Click, Option2.Click
        On Error Resume Next
        If Option1.Checked = True Then
            ' With Option1, the active workbook itself is the source, and its name, full path and
            ' sheet count are recorded. Otherwise the form is hidden while 添加文档 runs.
            _templateName = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook.Name
            _workbookPath = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook.FullName
            Text1.Text = _templateName
            _sheetCount = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook.Sheets.Count
        Else
            Me.Hide()
            添加文档()
            Me.Show()
        End If
    End Sub

    Private Sub ShowActiveWorkbookInfo(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click, Text2.Click
        On Error Resume Next
        _workbookName = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook.Name
        _sheetName = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveSheet().Name
        _workbookFolder = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook.Path
        Me.Text2.Text = _workbookName + "," + _sheetName
        ' The displayed text of A3 goes into Text22, the box that OnConfirmClick requires to be
        ' numeric.
        Me.Text22.Text = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveSheet.Range("A3").Text
    End Sub

    Private Sub ClearSharedState(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        AppStateHolder.TextValue10 = ""
        AppStateHolder.TextValue11 = ""
        AppStateHolder.TextValue12 = ""

    End Sub

    Private Sub LoadSettings(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        ' fxh is shown at most once while TextValue25 keeps this marker value.
        If AppStateHolder.TextValue25 <> "已显示广告" Then
            Dim f3 As fxh = New fxh()
            f3.Show()
            AppStateHolder.TextValue25 = "已显示广告"
        End If

        ' TopMost keeps the form above the Excel window it reads from.
        Me.TopMost = True


        Dim txe As String
        Dim lm As RegistryKey = Registry.CurrentUser
        Dim Key As RegistryKey = lm.OpenSubKey("Software\齐鲁\JHConfig")
        txe = Key.GetValue("TextXfile")
        Key.Close()


        Dim arr1() As String
        arr1 = Split(txe, "|")
        ' Only a value longer than two characters fills the boxes, so "a|b|c" gives a, b and c,
        ' while an empty value leaves the boxes as they are.
        If Len(txe) > 2 Then
            Text3.Text = arr1(0)
            Text4.Text = arr1(1)
            Text21.Text = arr1(2)
        End If

        Dim db As New Printing.PrintDocument
        Dim j As Integer
        Dim xp06 As Object
        Dim xp As String
        j = 0
        xp06 = CreateObject("WScript.Network")
        ' The name of the default printer comes from the settings of a new PrintDocument.
        xp = db.PrinterSettings.PrinterName

        _printerName = xp

        Dim shsli As Integer
        shsli = xp06.EnumPrinterConnections.Count
        ' EnumPrinterConnections returns port and printer names in alternating order, so the odd
        ' indices hold the printer names. For example, a count of 6 reads items 1, 3 and 5 as
        ' combo indices 0, 1 and 2.
        For i As Integer = 1 To shsli - 1 Step 2
            Dim sht As String = xp06.EnumPrinterConnections.Item(i)
            SelectionComboBox.Items.Add(sht)
            ' An item is selected when its name occurs within the default printer name, so a later
            ' match overrides an earlier one.
            If InStr(xp, sht) > 0 Then SelectionComboBox.SelectedIndex = j

            j = j + 1
        Next

        ' When no printer matched, the combo box shows fixed placeholder text instead.
        If SelectionComboBox.Text = "" Then
            SelectionComboBox.Text = "图片和文件设置存放就绪"
        End If

        登陆()

    End Sub

    ''' <summary>
    ''' Reads the stored values that the row checks of E模板, E模板N, E模板Y and W模板 compare.
    ''' </summary>
    Private Sub 登陆()
        On Error Resume Next
        Dim Key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\齐鲁\JHConfig")
        AppStateHolder.TextValue41 = Key.GetValue("Type")
        AppStateHolder.TextValue21 = Key.GetValue("File")
        AppStateHolder.TextValue06 = Key.GetValue("Serial")
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        On Error Resume Next
        ' The timer disables itself on the first tick after _isRunning becomes False.
        If _isRunning = False Then Timer1.Enabled = False : Exit Sub
        ' The value stops at Maximum, and the detail label shows it as, for example, "37 / 100".
        If ProgressBar1.Value < ProgressBar1.Maximum Then ProgressBar1.Value = ProgressBar1.Value + 1
        StatusLabel.Text = "正在生成，请稍候……"
        DetailLabel.Text = ProgressBar1.Value & " / " & ProgressBar1.Maximum
    End Sub

    Private Sub Button6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button6.Click
        _isRunning = False
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Close()
    End Sub

End Class
End Namespace
