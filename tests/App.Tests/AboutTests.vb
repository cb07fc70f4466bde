Imports Microsoft.Win32

Public Class AboutTests
    <Fact>
    Public Sub AboutShowsTheRegistrationReadAtLoadAndHelpTheUse()
        Using s As New Session("a")
            ' The registration values go into shared state before Button1 is clicked, so the about
            ' form it builds must take them into Label1 at load.
            ElmeRel.SharedState.Zcm = "Z4" : ElmeRel.SharedState.renn = "N4"
            Dim text = CType(s.Click("Button1"), ElmeRel.关于软件).Label1.Text
            Assert.Contains("N4", text) : Assert.Contains("Z4", text)
            Assert.Contains("活动工作簿", CType(s.Click("Button2"), ElmeRel.Help).Label1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheWelcomeStoresVd()
        ' Passing False lets DeleteValue succeed when vd is absent. With vd removed first, the
        ' later check passes only if closing the welcome form writes it.
        Registry.CurrentUser.CreateSubKey("Software\CTExcel").DeleteValue("vd", False)
        Using s As New Session("a")
            ' The welcome form is already open once the session starts. Single fails the test if
            ' no FrFirst or more than one is open.
            Session.Press(Application.OpenForms.OfType(Of ElmeRel.FrFirst).Single())
            Assert.Equal("1", Registry.CurrentUser.OpenSubKey("Software\CTExcel").GetValue("vd"))
        End Using
    End Sub

    <Fact>
    Public Sub ToolsListTheRibbonXmlAndADoubleClickOpensOne()
        Using s As New Session("a")
            Dim f = CType(s.Click("Button32"), ElmeRel.推荐工具)
            f.List1.SelectedItem = "序号"
            ' OnDoubleClick is protected, so it is called through reflection to double-click the
            ' list item without a mouse. The selected entry must open exactly one fill-numbers
            ' form.
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.List1, {EventArgs.Empty})
            Assert.Single(Application.OpenForms.OfType(Of ElmeRel.G填充序号))
        End Using
    End Sub

    <Fact>
    Public Sub RecoveryNeedsActivationThenRevertsAfterYes()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "recover4.xlsx")
        Using s As New Session("a")
            ' While gggg is unset, Button30 opens no form and shows only the activation message.
            Assert.Null(s.Click("Button30"))
            Assert.Equal("亲亲，未激活的按钮只有几个功能，需要激活才能使用更多功能！", s.Messages.Single())
            ' Saving with A1 = "a" and then editing A1 to "b" gives the recovery something to
            ' undo.
            s.App.ActiveWorkbook.SaveAs(file)
            s.App.Range("A1").Value = "b"
            ElmeRel.SharedState.gggg = "x"
            Dim f = s.Click("Button30")
            ' Answering No keeps the edited "b". Answering Yes restores the saved "a" from the
            ' file on disk.
            s.Answer = DialogResult.No
            Session.Press(f)
            Assert.Equal("b", s.App.Range("A1").Text)
            s.Answer = DialogResult.Yes
            Session.Press(f)
            Assert.Equal("a", s.App.Range("A1").Text)
            IO.File.Delete(file)
        End Using
    End Sub
End Class
