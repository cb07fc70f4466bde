' Stand-in for Excel itself, the host that loads the add-in: it opens the workbooks named on its
' command line, hands the add-in the Application and starts it, shows the designer ribbon's tab and
' the ribbon XML's tab, and under them a grid of the active sheet with its sheet tabs.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel

Public Class ExcelWindow
    Inherits Form
    Implements IRibbonUI

    Public ReadOnly App As Excel.Application
    Public ReadOnly AddIn As New ExcelHost.ThisAddIn
    Public ReadOnly Ribbons As New TabControl With {.Dock = DockStyle.Top, .Height = 120}
    Public ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False}
    Public ReadOnly SheetTabs As New ToolStrip With {.Dock = DockStyle.Bottom}

    Public Shared Sub Main(ByVal args As String())
        AddHandler System.Windows.Forms.Application.ThreadException, Sub(s, e) MsgBox(e.Exception.Message)
        Dim app As New Excel.Application
        For Each a In args
            app.Workbooks.Open(IO.Path.GetFullPath(a))
        Next
        If app.Workbooks.Count = 0 Then app.Workbooks.Add()
        System.Windows.Forms.Application.Run(New ExcelWindow(app))
    End Sub

    Public Sub New(ByVal app As Excel.Application)
        Me.App = app
        Text = "Excel"
        Size = New Size(1000, 640)
        Controls.AddRange({Grid, SheetTabs, Ribbons})
        AddHandler Activated, Sub() Reload()
        ' The add-in's windows, opened while it loaded, stay in front of Excel.
        AddHandler Shown, Sub()
                              For Each f In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot Me).ToList()
                                  f.Owner = Me
                                  f.BringToFront()
                              Next
                          End Sub
        AddHandler Grid.SelectionChanged, AddressOf SelectCells
        AddHandler Grid.CellEndEdit, Sub(s, e) App.ActiveSheet.Cells(e.RowIndex + 1, e.ColumnIndex + 1).Value = Grid(e.ColumnIndex, e.RowIndex).Value
        AddIn.Application = app
        AddIn.Startup()
        ShowRibbon(AddIn.Ribbon)
        ShowCustomUI(AddIn.CustomUI)
        AddIn.Ribbon.PerformLoad(Me)
        Reload()
    End Sub

    Public Sub ActivateTab(ByVal ControlID As String) Implements IRibbonUI.ActivateTab
        If Not Ribbons.TabPages.ContainsKey(ControlID) Then Throw New ArgumentException("No tab " & ControlID)
        Ribbons.SelectedTab = Ribbons.TabPages(ControlID)
    End Sub

    Private Sub ShowRibbon(ByVal ribbon As RibbonBase)
        For Each ribbonTab In ribbon.Tabs
            Dim bar = AddTab(ribbonTab.Name, ribbonTab.Label)
            For Each g In ribbonTab.Groups
                bar.Items.Add(New ToolStripLabel(g.Label))
                For Each c In g.Items
                    bar.Items.Add(Item(c, False))
                Next
                bar.Items.Add(New ToolStripSeparator)
            Next
        Next
    End Sub

    ''' <summary>Split buttons and menus become drop-downs; a button's click is raised on it.</summary>
    Private Function Item(ByVal c As RibbonControl, ByVal inMenu As Boolean) As ToolStripItem
        Dim t As ToolStripItem
        If inMenu Then
            t = New ToolStripMenuItem(c.Label)
        ElseIf c.Items.Count = 0 Then
            t = New ToolStripButton(c.Label)
        ElseIf TypeOf c Is RibbonSplitButton Then
            t = New ToolStripSplitButton(c.Label)
            AddHandler CType(t, ToolStripSplitButton).ButtonClick, Sub() Clicked(c)
        Else
            t = New ToolStripDropDownButton(c.Label)
        End If
        If Not TypeOf t Is ToolStripSplitButton Then AddHandler t.Click, Sub() Clicked(c)
        For Each i In c.Items
            CType(t, ToolStripDropDownItem).DropDownItems.Add(Item(i, True))
        Next
        t.Name = c.Name
        t.Tag = c
        t.Image = c.Image
        t.ToolTipText = c.ScreenTip
        t.Visible = c.Visible
        Return t
    End Function

    Private Sub Clicked(ByVal c As RibbonControl)
        ' Only RibbonButton controls get a click here. Real ribbons also raise Click for other
        ' kinds, such as toggle buttons and check boxes.
        If TypeOf c Is RibbonButton Then CType(c, RibbonButton).PerformClick()
        Watch()
    End Sub

    ''' <summary>Reads the ribbon XML and calls its callbacks by name, as Excel does.</summary>
    Private Sub ShowCustomUI(ByVal ui As IRibbonExtensibility)
        Dim x = XDocument.Parse(ui.GetCustomUI("Microsoft.Excel.Workbook"))
        For Each xmlTab In x.Descendants().Where(Function(e) e.Name.LocalName = "tab")
            Dim bar = AddTab(xmlTab.@id, xmlTab.@label)
            For Each g In xmlTab.Elements()
                bar.Items.Add(New ToolStripLabel(g.@label))
                For Each b In g.Elements()
                    ' Every element inside a group becomes a plain button that uses only id,
                    ' label, onAction and getImage. Real Excel also builds other control kinds and
                    ' calls callbacks such as getLabel, getEnabled and getVisible.
                    Dim id = b.@id, action = b.@onAction
                    Dim t As New ToolStripButton(b.@label) With {.Name = id}
                    If b.@getImage IsNot Nothing Then t.Image = CallByName(ui, b.@getImage, CallType.Method, New Control(id))
                    AddHandler t.Click, Sub()
                                            CallByName(ui, action, CallType.Method, New Control(id))
                                            Watch()
                                        End Sub
                    bar.Items.Add(t)
                Next
                bar.Items.Add(New ToolStripSeparator)
            Next
        Next
        Dim onLoad = x.Root.@onLoad
        If onLoad IsNot Nothing Then CallByName(ui, onLoad, CallType.Method, Me)
    End Sub

    Private Function AddTab(ByVal id As String, ByVal label As String) As ToolStrip
        Dim page As New TabPage(label) With {.Name = id}
        Dim bar As New ToolStrip With {.Dock = DockStyle.Fill, .LayoutStyle = ToolStripLayoutStyle.Flow}
        page.Controls.Add(bar)
        Ribbons.TabPages.Add(page)
        Return bar
    End Function

    ''' <summary>The grid is shown again when a window that a click opened closes.</summary>
    Private Sub Watch()
        For Each f As Form In System.Windows.Forms.Application.OpenForms
            If f IsNot Me Then
                RemoveHandler f.FormClosed, AddressOf ToolClosed
                AddHandler f.FormClosed, AddressOf ToolClosed
            End If
        Next
        Reload()
    End Sub

    Private Sub ToolClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Reload()
    End Sub

    Private loading As Boolean

    Public Sub Reload()
        If App.ActiveWorkbook Is Nothing Then Return
        loading = True
        Dim ws = App.ActiveSheet, u = ws.UsedRange
        Grid.ColumnCount = u.Column + u.Columns.Count + 2
        ' Only the used range plus two spare columns and nine spare rows is shown, as cell text.
        ' Real Excel shows the whole sheet.
        Grid.RowCount = u.Row + u.Rows.Count + 9
        For c = 1 To Grid.ColumnCount
            Grid.Columns(c - 1).HeaderText = ws.Cells(1, c).Address.Split("$"c)(1)
        Next
        For r = 1 To Grid.RowCount
            Grid.Rows(r - 1).HeaderCell.Value = CStr(r)
            For c = 1 To Grid.ColumnCount
                Grid(c - 1, r - 1).Value = ws.Cells(r, c).Text
            Next
        Next
        Dim sel = App.Selection
        If sel.Row <= Grid.RowCount AndAlso sel.Column <= Grid.ColumnCount Then Grid.CurrentCell = Grid(sel.Column - 1, sel.Row - 1)
        SheetTabs.Items.Clear()
        Dim books As New ToolStripDropDownButton(App.ActiveWorkbook.Name)
        For Each wb As Excel.Workbook In App.Workbooks
            Dim w = wb
            books.DropDownItems.Add(w.Name, Nothing, Sub()
                                                         w.Activate()
                                                         Reload()
                                                     End Sub)
        Next
        SheetTabs.Items.Add(books)
        For Each sh As Excel.Worksheet In App.ActiveWorkbook.Sheets
            Dim s = sh
            Dim t As New ToolStripButton(s.Name) With {.Checked = s Is ws}
            AddHandler t.Click, Sub()
                                    s.Activate()
                                    Reload()
                                End Sub
            SheetTabs.Items.Add(t)
        Next
        loading = False
    End Sub

    ''' <summary>The cells chosen in the grid become the sheet's selection.</summary>
    Private Sub SelectCells(ByVal sender As Object, ByVal e As EventArgs)
        If loading OrElse Grid.SelectedCells.Count = 0 Then Return
        Dim cells = Grid.SelectedCells.Cast(Of DataGridViewCell)()
        Dim ws = App.ActiveSheet
        ws.Range(ws.Cells(cells.Min(Function(c) c.RowIndex) + 1, cells.Min(Function(c) c.ColumnIndex) + 1),
                 ws.Cells(cells.Max(Function(c) c.RowIndex) + 1, cells.Max(Function(c) c.ColumnIndex) + 1)).Select()
    End Sub

    Private Class Control
        Implements IRibbonControl
        Private ReadOnly ControlId As String

        Public Sub New(ByVal id As String)
            ControlId = id
        End Sub

        Public ReadOnly Property Id As String Implements IRibbonControl.Id
            Get
                Return ControlId
            End Get
        End Property
    End Class
End Class
