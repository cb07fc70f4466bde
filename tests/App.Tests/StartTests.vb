Imports Microsoft.Win32
Imports Microsoft.Office.Core

''' <summary>
''' Checks what the add-in does as Excel starts: ribbon tabs, the registry values read at load, the
''' welcome form, and the switching of COM add-ins.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartShowsBothRibbonsAsTheAddInMakesThem()
        Using s As New Session("a")
            ' The designer tab comes first and the ribbon XML tab second.
            Assert.Equal({"40300", "ElmeRel"}, s.Window.Ribbons.TabPages.Cast(Of TabPage).Select(Function(t) t.Text).ToArray())
            Dim bar = s.Window.Ribbons.TabPages(0).Controls.OfType(Of ToolStrip).Single()
            Assert.Equal("40322", bar.Items(0).Text)
            ' The last drop-down item of the last split button is hidden.
            Assert.False(bar.Items.OfType(Of ToolStripSplitButton).Last().DropDownItems.Cast(Of ToolStripItem).Last().Available)
            ' ImageTX is not a Ribbon1 field, so Click falls back to the XML tab's item of that
            ' id.
            Assert.IsType(Of ElmeRel.关于软件)(s.Click("ImageTX"))
        End Using
    End Sub

    <Fact>
    Public Sub RibbonLoadReadsTheRegistrationAndWelcomesOnlyWithoutVd()
        ' The zc and na values are set and vd is removed under the current user key before the
        ' add-in loads.
        Dim key = Registry.CurrentUser.CreateSubKey("Software\CTExcel")
        key.SetValue("zc", "Z1") : key.SetValue("na", "N1") : key.DeleteValue("vd", False)
        Using s As New Session("a")
            ' Without vd, one welcome form is open after load.
            Assert.Single(Application.OpenForms.OfType(Of ElmeRel.FrFirst))
            Assert.Equal("Z1", ElmeRel.SharedState.Zcm)
            Assert.Equal("N1", ElmeRel.SharedState.renn)
            ' gggg is read as an empty string.
            Assert.Equal("", ElmeRel.SharedState.gggg)
        End Using
        ' Once vd exists, the next start shows no welcome form.
        key.SetValue("vd", "1")
        Using s As New Session("a")
            Assert.Empty(Application.OpenForms.OfType(Of ElmeRel.FrFirst))
        End Using
    End Sub

    <Fact>
    Public Sub CustomUILoadKeepsTheRibbonAndBringsItsTabOnlyWithoutUserName()
        ' Removing the key leaves no UserName value.
        Registry.CurrentUser.DeleteSubKeyTree("Software\ElmeRel", False)
        Using s As New Session("a")
            Assert.Equal("TabFsExcel", s.Window.Ribbons.SelectedTab.Name)
            ' The window is kept as the shared ribbon state.
            Assert.Same(s.Window, AppSettings.RibbonState.ribbon)
            Dim bar = s.Window.Ribbons.TabPages("TabFsExcel").Controls.OfType(Of ToolStrip).Single()
            ' Image3 and ImageTX get images at load, but 序号 does not.
            Assert.NotNull(bar.Items("Image3").Image)
            Assert.NotNull(bar.Items("ImageTX").Image)
            Assert.Null(bar.Items("序号").Image)
        End Using
        ' With UserName present, the XML tab is not selected and the designer tab stays in front.
        Registry.CurrentUser.CreateSubKey("Software\ElmeRel").SetValue("UserName", "u")
        Using s As New Session("a")
            Assert.Equal("40310", s.Window.Ribbons.SelectedTab.Name)
        End Using
        Registry.CurrentUser.DeleteSubKeyTree("Software\ElmeRel", False)
    End Sub

    <Fact>
    Public Sub WpstSwitchesTheAddInsOnlyWhenTheDescriptionStartsWithPath()
        Const Addins = "Software\Microsoft\Office\Excel\Addins\"
        Registry.CurrentUser.CreateSubKey(Addins & "ClickToCallRibbon.Connect").SetValue("Description", "other")
        Registry.CurrentUser.CreateSubKey(Addins & "RALDELIARibbon.Connect").SetValue("LoadBehavior", 2)
        Using s As New Session("a")
            ' One add-in starts disconnected and the other connected.
            Dim qq As New COMAddIn With {.Description = "腾讯", .Connect = False}, own As New COMAddIn With {.Description = "自动", .Connect = True}
            s.App.COMAddIns.AddRange({qq, own})
            ' "other" does not start with PATH, so the call leaves the add-in unconnected.
            s.Window.AddIn.Ribbon.wpst()
            Assert.False(qq.Connect)
            Registry.CurrentUser.CreateSubKey(Addins & "ClickToCallRibbon.Connect").SetValue("Description", "PATH x")
            ' With a description starting with PATH, the call connects the first add-in and
            ' disconnects the second. It also writes LoadBehavior 2 and 3 to the two registry
            ' keys.
            s.Window.AddIn.Ribbon.wpst()
            Assert.True(qq.Connect)
            Assert.False(own.Connect)
            Assert.Equal("2", Registry.CurrentUser.OpenSubKey(Addins & "ClickToCallRibbon.Connect").GetValue("LoadBehavior").ToString())
            Assert.Equal("3", Registry.CurrentUser.OpenSubKey(Addins & "RALDELIARibbon.Connect").GetValue("LoadBehavior").ToString())
        End Using
        ' The add-in keys written above are removed so later tests start clean.
        Registry.CurrentUser.DeleteSubKeyTree("Software\Microsoft\Office\Excel", False)
    End Sub
End Class
