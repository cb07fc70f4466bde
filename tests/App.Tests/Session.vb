Imports System.Reflection
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' One run of the stand-in Excel, started as Excel.exe starts it, driven as a user drives it:
''' ribbon clicks, typed fields, OK. Message boxes and dialogs are answered by a timer, and what the
''' printer gets is kept.
''' </summary>
Public Class Session
    Implements IDisposable
    Public ReadOnly App As New Excel.Application
    Public ReadOnly Window As ExcelWindow
    Public ReadOnly Printed As New IO.StringWriter
    Public ReadOnly Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK
    Private ReadOnly Closer As New Timer With {.Interval = 30}
    Private ReadOnly Out As IO.TextWriter = Console.Out

    ''' <summary>The first workbook's rows, each a comma-separated line.</summary>
    Public Sub New(ParamArray rows As String())
        Fill(App.Workbooks.Add().ActiveSheet, rows)
        Console.SetOut(Printed)
        AddHandler Closer.Tick, AddressOf AnswerDialogs
        Closer.Start()
        Window = New ExcelWindow(App)
    End Sub

    Public Shared Sub Fill(ByVal ws As Excel.Worksheet, ParamArray rows As String())
        For r = 0 To rows.Length - 1
            Dim cells = rows(r).Split(","c)
            For c = 0 To cells.Length - 1
                ws.Cells(r + 1, c + 1).Value = cells(c)
            Next
        Next
    End Sub

    ''' <summary>A sheet's used range as lines of comma-separated texts.</summary>
    Public Shared Function Rows(ByVal ws As Excel.Worksheet) As String()
        Dim u = ws.UsedRange
        Return Enumerable.Range(1, CInt(u.Rows.Count)).Select(Function(r) String.Join(",", Enumerable.Range(1, CInt(u.Columns.Count)).Select(Function(c) u(r, c).Text))).ToArray()
    End Function

    ''' <summary>Clicks a designer ribbon button by its field name, or a ribbon XML button by its
    ''' id, and gives the window that the click opened.</summary>
    Public Function Click(ByVal name As String) As Form
        Dim before = Application.OpenForms.Cast(Of Form).ToList()
        Dim button = GetType(ElmeRel.Ribbon1).GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance)
        If button IsNot Nothing Then
            CType(button.GetValue(Window.AddIn.Ribbon), Microsoft.Office.Tools.Ribbon.RibbonButton).PerformClick()
        Else
            Window.Ribbons.TabPages("TabFsExcel").Controls.OfType(Of ToolStrip).Single().Items(name).PerformClick()
        End If
        Return Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) Not before.Contains(f))
    End Function

    Public Shared Function Field(ByVal f As Form, ByVal name As String) As Control
        Return CType(f.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(f), Control)
    End Function

    ''' <summary>Types into each named field: name, text, name, text, ...</summary>
    Public Shared Sub Type(ByVal f As Form, ParamArray pairs As String())
        For i = 0 To pairs.Length - 1 Step 2
            Field(f, pairs(i)).Text = pairs(i + 1)
        Next
    End Sub

    Public Shared Sub Press(ByVal f As Form, Optional ByVal name As String = "Button1")
        CType(Field(f, name), Button).PerformClick()
    End Sub

    ''' <summary>Message boxes get the Answer and keep their text in Messages; other modal windows
    ''' are closed and keep their type name.</summary>
    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
            Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text Is Nothing Then
                Messages.Add(f.GetType().Name)
                f.Close()
            Else
                Messages.Add(CStr(text.GetValue(f)))
                Dim buttons = CType(f.GetType().GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Button())
                Dim b = buttons.FirstOrDefault(Function(x) x IsNot Nothing AndAlso x.Text = Answer.ToString())
                If b Is Nothing Then f.Close() Else b.PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Closer.Stop()
        Console.SetOut(Out)
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
    End Sub
End Class
