' Stand-in for Excel's object model (Microsoft.Office.Interop.Excel): workbooks held in memory,
' values and NumberFormat only; .xlsx through ClosedXML, .csv as text; a printer writes to
' standard output. Member and parameter names are Excel's, since the add-in calls them late-bound.
Imports Microsoft.Office.Core
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel
    Public Class Application
        Public ReadOnly Property Workbooks As Workbooks
        Public ReadOnly Property COMAddIns As New COMAddIns
        Public Property DisplayAlerts As Boolean = True
        Public Property ScreenUpdating As Boolean = True
        Friend ActiveWorkbookValue As Workbook

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        ''' <summary>The folder of the running Excel program.</summary>
        Public ReadOnly Property Path As String
            Get
                Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c)
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return ActiveWorkbookValue
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                ' With no workbook open this throws here, where Excel returns Nothing.
                Return ActiveWorkbook.ActiveSheet
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return ActiveWorkbook.Sheets
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return ActiveWorkbook.Sheets
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return ActiveSheet.Cells
            End Get
        End Property

        Public ReadOnly Property Selection As Range
            Get
                Return ActiveSheet.SelectionValue
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Range
            Get
                Return Selection(1, 1)
            End Get
        End Property

        Public Function Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Return ActiveSheet.Range(Cell1, Cell2)
        End Function

        Public ReadOnly Property FileDialog(ByVal fileDialogType As MsoFileDialogType) As FileDialog
            Get
                Return New FileDialog With {.DialogType = fileDialogType}
            End Get
        End Property
    End Class

    ''' <summary>Workbooks and Sheets: an item by its 1-based index or by its name, ignoring case.</summary>
    Public Class Items(Of T)
        Implements IEnumerable
        Friend ReadOnly List As New List(Of T)

        Default Public ReadOnly Property Item(ByVal Index As Object) As T
            Get
                If TypeOf Index Is String Then
                    Dim w = List.Find(Function(x) String.Equals(CObj(x).Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If w Is Nothing Then Throw New IndexOutOfRangeException("Subscript out of range: " & CStr(Index))
                    Return w
                End If
                Return List(CInt(Index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Workbooks
        Inherits Items(Of Workbook)
        Private ReadOnly App As Application

        Friend Sub New(ByVal app As Application)
            Me.App = app
        End Sub

        Public Function Add() As Workbook
            Dim wb = NewBook()
            wb.Sheets.Add()
            Return wb
        End Function

        ''' <summary>An empty workbook named by the first free BookN.</summary>
        Friend Function NewBook() As Workbook
            Dim n = 1
            While List.Exists(Function(b) b.Name = "Book" & n)
                n += 1
            End While
            Return New Workbook(App, "Book" & n)
        End Function

        ''' <summary>Opening a workbook that is open already reverts it to its saved file.</summary>
        Public Function Open(ByVal Filename As String, Optional ByVal UpdateLinks As Object = Nothing) As Workbook
            Dim file = Filename.Replace("\"c, IO.Path.DirectorySeparatorChar)
            If Not IO.File.Exists(file) Then Throw New IO.FileNotFoundException("Excel cannot find " & Filename)
            Dim fullName = IO.Path.GetDirectoryName(IO.Path.GetFullPath(file)) & "\" & IO.Path.GetFileName(file)
            List.RemoveAll(Function(b) b.FullName = fullName)
            Dim wb As New Workbook(App, IO.Path.GetFileName(file)) With {.Path = IO.Path.GetDirectoryName(IO.Path.GetFullPath(file))}
            If file.EndsWith(".csv", StringComparison.OrdinalIgnoreCase) Then
                Dim ws = wb.Sheets.Add()
                ws.Name = IO.Path.GetFileNameWithoutExtension(file)
                ' Lines are split before quotes are read, so a quoted field holding a line break
                ' becomes two rows here, unlike Excel. Store then turns numeric text into numbers
                ' but leaves dates as text, where Excel converts them.
                Dim lines = IO.File.ReadAllLines(file)
                For r = 0 To lines.Length - 1
                    Dim fields = CsvFields(lines(r))
                    For c = 0 To fields.Count - 1
                        ws.Store(r + 1, c + 1, fields(c))
                    Next
                Next
            Else
                Using x As New XLWorkbook(file)
                    For Each xs In x.Worksheets
                        Dim ws = wb.Sheets.Add(After:=If(wb.Sheets.Count = 0, Nothing, wb.Sheets(wb.Sheets.Count)))
                        ws.Name = xs.Name
                        ' Very hidden sheets become plain hidden (0) here, where Excel keeps
                        ' xlSheetVeryHidden (2). SaveAs writes them back as hidden.
                        If xs.Visibility <> XLWorksheetVisibility.Visible Then ws.Visible = 0
                        For Each cell In xs.CellsUsed()
                            Dim v = cell.Value
                            Dim o As Object = If(v.IsNumber, v.GetNumber(), If(v.IsBoolean, v.GetBoolean(), If(v.IsDateTime, v.GetDateTime(), CObj(v.ToString()))))
                            If Not (TypeOf o Is String AndAlso CStr(o) = "") Then ws.Data(Key(cell.Address.RowNumber, cell.Address.ColumnNumber)) = o
                            If cell.Style.NumberFormat.Format <> "" Then ws.Formats(Key(cell.Address.RowNumber, cell.Address.ColumnNumber)) = cell.Style.NumberFormat.Format
                        Next
                    Next
                End Using
            End If
            ' The first sheet is always made active here, while Excel opens on the sheet that was
            ' active when the workbook was saved.
            wb.Sheets(1).Activate()
            Return wb
        End Function

        Private Shared Function CsvFields(ByVal line As String) As List(Of String)
            Dim fields As New List(Of String), cur As New Text.StringBuilder, quoted = False
            For i = 0 To line.Length - 1
                Dim ch = line(i)
                If quoted Then
                    If ch = """"c AndAlso i + 1 < line.Length AndAlso line(i + 1) = """"c Then
                        cur.Append(ch) : i += 1
                    ElseIf ch = """"c Then
                        quoted = False
                    Else
                        cur.Append(ch)
                    End If
                ElseIf ch = """"c Then
                    quoted = True
                ElseIf ch = ","c Then
                    fields.Add(cur.ToString()) : cur.Clear()
                Else
                    cur.Append(ch)
                End If
            Next
            fields.Add(cur.ToString())
            Return fields
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Application As Application
        Public Property Name As String
        Public Property Path As String = ""
        Public ReadOnly Property Sheets As Sheets
        Friend ActiveSheetValue As Worksheet

        Friend Sub New(ByVal app As Application, ByVal name As String)
            Application = app
            Me.Name = name
            Sheets = New Sheets(Me)
            app.Workbooks.List.Add(Me)
            app.ActiveWorkbookValue = Me
        End Sub

        Public ReadOnly Property FullName As String
            Get
                Return If(Path = "", Name, Path & "\" & Name)
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Sheets
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return ActiveSheetValue
            End Get
        End Property

        Public Sub Activate()
            Application.ActiveWorkbookValue = Me
        End Sub

        Public Sub Save()
            SaveAs(FullName)
        End Sub

        ''' <summary>.csv keeps the active sheet's values; any other name is written as .xlsx.</summary>
        Public Sub SaveAs(ByVal Filename As String, Optional ByVal FileFormat As Object = Nothing)
            ' FileFormat is ignored: only a .csv extension picks CSV. Excel saves in the
            ' FileFormat given. Validations, hidden rows and pictures are not written to either
            ' format.
            Dim file = IO.Path.GetFullPath(Filename.Replace("\"c, IO.Path.DirectorySeparatorChar))
            If file.EndsWith(".csv", StringComparison.OrdinalIgnoreCase) Then
                Dim u = ActiveSheet.UsedRange, lines As New List(Of String)
                For r = u.R1 To u.R2
                    Dim fields As New List(Of String)
                    For c = u.C1 To u.C2
                        ' Raw values go through CStr, ignoring NumberFormat, whereas Excel writes
                        ' each cell as it is displayed.
                        Dim s = CStr(ValueAt(ActiveSheet.Data, Key(r, c)))
                        If s.IndexOfAny({","c, """"c, ControlChars.Lf}) >= 0 Then s = """" & s.Replace("""", """""") & """"
                        fields.Add(s)
                    Next
                    lines.Add(String.Join(",", fields))
                Next
                IO.File.WriteAllLines(file, lines, New Text.UTF8Encoding(False))
            Else
                Using x As New XLWorkbook()
                    For Each ws As Worksheet In Sheets
                        Dim xs = x.AddWorksheet(ws.Name)
                        If ws.Visible <> -1 Then xs.Visibility = XLWorksheetVisibility.Hidden
                        For Each k In ws.Data.Keys
                            xs.Cell(RowOf(k), ColOf(k)).Value = XLCellValue.FromObject(ws.Data(k))
                        Next
                        For Each k In ws.Formats.Keys
                            xs.Cell(RowOf(k), ColOf(k)).Style.NumberFormat.Format = ws.Formats(k)
                        Next
                    Next
                    x.SaveAs(file)
                End Using
            End If
            Name = IO.Path.GetFileName(file)
            Path = IO.Path.GetDirectoryName(file)
        End Sub

        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
            ' With SaveChanges omitted, Excel asks the user when there are unsaved changes. Here
            ' the workbook closes unsaved without asking.
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then Save()
            Application.Workbooks.List.Remove(Me)
            If Application.ActiveWorkbookValue Is Me Then Application.ActiveWorkbookValue = Application.Workbooks.List.LastOrDefault()
        End Sub

        ''' <summary>Prints every visible sheet.</summary>
        Public Sub PrintOut(Optional ByVal From As Object = Nothing, Optional ByVal [To] As Object = Nothing, Optional ByVal Copies As Object = Nothing)
            For Each ws As Worksheet In Sheets
                If ws.Visible = -1 Then ws.PrintOut(From, [To], Copies)
            Next
        End Sub
    End Class

    Public Class Sheets
        Inherits Items(Of Worksheet)
        Private ReadOnly Book As Workbook

        Friend Sub New(ByVal book As Workbook)
            Me.Book = book
        End Sub

        ''' <summary>A new sheet goes before the active one, or before/after the sheet given, and
        ''' becomes active.</summary>
        Public Function Add(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing, Optional ByVal Count As Object = Nothing, Optional ByVal Type As Object = Nothing) As Worksheet
            ' Count and Type are ignored, so one worksheet is added, whereas Excel adds Count
            ' sheets.
            Dim n = 1
            While List.Exists(Function(s) s.Name = "Sheet" & n)
                n += 1
            End While
            Dim ws As New Worksheet(Book, "Sheet" & n)
            Insert(ws, Before, After)
            ws.Activate()
            Return ws
        End Function

        Friend Sub Insert(ByVal ws As Worksheet, ByVal Before As Object, ByVal After As Object)
            If After IsNot Nothing Then
                List.Insert(List.IndexOf(After) + 1, ws)
            ElseIf Before IsNot Nothing Then
                List.Insert(List.IndexOf(Before), ws)
            ElseIf Book.ActiveSheetValue IsNot Nothing Then
                List.Insert(List.IndexOf(Book.ActiveSheetValue), ws)
            Else
                List.Add(ws)
            End If
        End Sub
    End Class

    Public Class Worksheet
        Public ReadOnly Property Parent As Workbook
        Public Property Name As String
        ''' <summary>-1 is xlSheetVisible.</summary>
        Public Property Visible As Integer = -1
        Public ReadOnly Property PageSetup As New PageSetup
        Public ReadOnly Property Shapes As New Shapes
        Friend ReadOnly Data As New Dictionary(Of Long, Object)
        Friend ReadOnly Formats As New Dictionary(Of Long, String)
        Friend ReadOnly Validations As New Dictionary(Of Long, String)
        Friend SelectionValue As Range
        Friend LastFind As Object()
        Friend ReadOnly HiddenRows As New HashSet(Of Integer)

        Friend Sub New(ByVal book As Workbook, ByVal name As String)
            Parent = book
            Me.Name = name
            SelectionValue = New Range(Me, 1, 1, 1, 1)
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return Parent.Sheets.List.IndexOf(Me) + 1
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, MaxRow, MaxCol)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, MaxRow, MaxCol, 1)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 1, 1, MaxRow, MaxCol, 2)
            End Get
        End Property

        ''' <summary>From the first to the last used row and column; A1 on an empty sheet.</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                If Data.Count = 0 Then Return New Range(Me, 1, 1, 1, 1)
                Return New Range(Me, Data.Keys.Min(Function(k) RowOf(k)), Data.Keys.Min(Function(k) ColOf(k)),
                                 Data.Keys.Max(Function(k) RowOf(k)), Data.Keys.Max(Function(k) ColOf(k)))
            End Get
        End Property

        ''' <summary>An address ("A1", "$A$1:C3", "B:B", "2:4") or two corner cells.</summary>
        Public Function Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Dim a As Range, b As Range
            If TypeOf Cell1 Is Range Then
                a = Cell1
            Else
                Dim parts = CStr(Cell1).Replace("$", "").ToUpper().Split(":"c)
                a = Corner(parts(0), True)
                b = Corner(parts(parts.Length - 1), False)
                a = New Range(Me, a.R1, a.C1, b.R2, b.C2)
            End If
            If Cell2 Is Nothing Then Return a
            b = If(TypeOf Cell2 Is Range, Cell2, Range(Cell2))
            Return New Range(Me, Math.Min(a.R1, b.R1), Math.Min(a.C1, b.C1), Math.Max(a.R2, b.R2), Math.Max(a.C2, b.C2))
        End Function

        Private Function Corner(ByVal s As String, ByVal first As Boolean) As Range
            Dim letters = New String(s.TakeWhile(Function(ch) Char.IsLetter(ch)).ToArray())
            Dim digits = s.Substring(letters.Length)
            Dim r = If(digits = "", If(first, 1, MaxRow), CInt(digits))
            Dim c = If(letters = "", If(first, 1, MaxCol), ColumnNumber(letters))
            Return New Range(Me, r, c, r, c)
        End Function

        Public Sub Activate()
            Parent.ActiveSheetValue = Me
            Parent.Activate()
        End Sub

        Public Sub [Select]()
            Activate()
        End Sub

        ''' <summary>
        ''' Does nothing: sheets are never protected in this stub and no password is checked, while
        ''' Excel raises an error for a wrong one.
        ''' </summary>
        Public Sub Unprotect(Optional ByVal Password As Object = Nothing)
        End Sub

        Public Sub Delete()
            ' Only the sheet count is checked, so the last visible sheet can be deleted while
            ' hidden ones remain, which Excel refuses. No confirmation is ever shown.
            If Parent.Sheets.Count = 1 Then Throw New InvalidOperationException("A workbook must contain at least one visible worksheet.")
            Dim i = Parent.Sheets.List.IndexOf(Me)
            Parent.Sheets.List.Remove(Me)
            If Parent.ActiveSheetValue Is Me Then Parent.ActiveSheetValue = Parent.Sheets.List(Math.Max(0, i - 1))
        End Sub

        ''' <summary>With neither Before nor After the copy goes into a new workbook.</summary>
        Public Sub Copy(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing)
            Dim target As Workbook
            If Before Is Nothing AndAlso After Is Nothing Then
                target = Parent.Application.Workbooks.NewBook()
            Else
                target = CType(If(Before, After), Worksheet).Parent
            End If
            ' The copy keeps its name even when the target already has a sheet of that name, where
            ' Excel names it like Sheet1 (2). Only values and number formats are copied.
            Dim ws As New Worksheet(target, Name)
            For Each k In Data.Keys
                ws.Data(k) = Data(k)
            Next
            For Each k In Formats.Keys
                ws.Formats(k) = Formats(k)
            Next
            target.Sheets.Insert(ws, Before, After)
            ws.Activate()
        End Sub

        Public Sub PrintOut(Optional ByVal From As Object = Nothing, Optional ByVal [To] As Object = Nothing, Optional ByVal Copies As Object = Nothing)
            UsedRange.PrintOut(From, [To], Copies)
        End Sub

        ''' <summary>Stores a value as Excel takes a typed entry: a leading apostrophe keeps the rest
        ''' as text, numeric text becomes a number unless the cell's format is text (@).</summary>
        Friend Sub Store(ByVal r As Integer, ByVal c As Integer, ByVal v As Object)
            Dim k = Key(r, c)
            If TypeOf v Is String Then
                Dim s = CStr(v)
                Dim d As Double
                If s.StartsWith("'") Then
                    v = s.Substring(1)
                ElseIf s.Trim() <> "" AndAlso ValueAt(Formats, k) <> "@" AndAlso Double.TryParse(s, d) Then
                    v = d
                End If
            End If
            If v Is Nothing OrElse TypeOf v Is String AndAlso CStr(v) = "" Then
                Data.Remove(k)
            Else
                Data(k) = v
            End If
        End Sub
    End Class

    Public Class PageSetup
        Public Property CenterFooter As String = ""
    End Class

    ''' <summary>The pictures placed on a sheet, named as Excel names them.</summary>
    Public Class Shapes
        Inherits List(Of Shape)

        Public Function AddPicture(ByVal Filename As String, ByVal LinkToFile As Object, ByVal SaveWithDocument As Object, ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single) As Shape
            ' Filename is neither read nor checked, while Excel raises an error for a missing
            ' file. A Width or Height of -1 is stored as -1 instead of taking the picture's own
            ' size.
            Add(New Shape With {.Name = "Picture " & (Count + 1), .Left = Left, .Top = Top, .Width = Width, .Height = Height})
            Return Item(Count - 1)
        End Function
    End Class

    Public Class Shape
        Public Property Name As String
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
    End Class

    Public Class Range
        Implements IEnumerable
        Public ReadOnly Property Worksheet As Worksheet
        Friend ReadOnly R1, C1, R2, C2, Mode As Integer

        ''' <summary>Mode 0 is a block of cells, 1 its rows, 2 its columns.</summary>
        Friend Sub New(ByVal ws As Worksheet, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer, Optional ByVal mode As Integer = 0)
            Worksheet = ws
            Me.R1 = r1 : Me.C1 = c1 : Me.R2 = r2 : Me.C2 = c2 : Me.Mode = mode
        End Sub

        Public ReadOnly Property Row As Integer
            Get
                Return R1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return C1
            End Get
        End Property

        ''' <summary>In points, every column standard (48 wide) and every row standard (15 high).</summary>
        Public ReadOnly Property Left As Double
            Get
                Return (C1 - 1) * 48
            End Get
        End Property

        Public ReadOnly Property Top As Double
            Get
                Return (R1 - 1) * 15
            End Get
        End Property

        Public ReadOnly Property Width As Double
            Get
                Return (C2 - C1 + 1) * 48
            End Get
        End Property

        Public ReadOnly Property Height As Double
            Get
                Return (R2 - R1 + 1) * 15
            End Get
        End Property

        Public ReadOnly Property Count As Long
            Get
                Return If(Mode = 1, R2 - R1 + 1, If(Mode = 2, C2 - C1 + 1, CLng(R2 - R1 + 1) * (C2 - C1 + 1)))
            End Get
        End Property

        ''' <summary>Relative to the range's first cell; the column may be a letter. A single index
        ''' counts rows of Rows, columns of Columns, else cells row by row.</summary>
        Default Public ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Range
            Get
                Dim i = CLng(RowIndex)
                If ColumnIndex Is Nothing Then
                    If Mode = 1 Then Return New Range(Worksheet, R1 + i - 1, C1, R1 + i - 1, C2)
                    If Mode = 2 Then Return New Range(Worksheet, R1, C1 + i - 1, R2, C1 + i - 1)
                    Dim w = C2 - C1 + 1
                    Return Item((i - 1) \ w + 1, (i - 1) Mod w + 1)
                End If
                Dim c = If(TypeOf ColumnIndex Is String AndAlso Not IsNumeric(ColumnIndex), ColumnNumber(CStr(ColumnIndex)), CInt(ColumnIndex))
                Return New Range(Worksheet, R1 + i - 1, C1 + c - 1, R1 + i - 1, C1 + c - 1)
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Worksheet, R1, C1, R2, C2)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Worksheet, R1, C1, R2, C2, 1)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Worksheet, R1, C1, R2, C2, 2)
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(Worksheet, R1, 1, R2, MaxCol, 1)
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(Worksheet, 1, C1, MaxRow, C2, 2)
            End Get
        End Property

        ''' <summary>Whether the range's rows are hidden (only rows are hidden here).</summary>
        Public Property Hidden As Object
            Get
                Return Worksheet.HiddenRows.Contains(R1)
            End Get
            Set(ByVal v As Object)
                ' A column range marks its rows here. For example, EntireColumn loops over all
                ' 1048576 rows and hides every one of them, while Excel hides the columns.
                For r = R1 To R2
                    If CBool(v) Then Worksheet.HiddenRows.Add(r) Else Worksheet.HiddenRows.Remove(r)
                Next
            End Set
        End Property

        Public Function Offset(Optional ByVal RowOffset As Integer = 0, Optional ByVal ColumnOffset As Integer = 0) As Range
            Return New Range(Worksheet, R1 + RowOffset, C1 + ColumnOffset, R2 + RowOffset, C2 + ColumnOffset, Mode)
        End Function

        Public Function Resize(Optional ByVal RowSize As Object = Nothing, Optional ByVal ColumnSize As Object = Nothing) As Range
            Return New Range(Worksheet, R1, C1, If(RowSize Is Nothing, R2, R1 + CInt(RowSize) - 1), If(ColumnSize Is Nothing, C2, C1 + CInt(ColumnSize) - 1), Mode)
        End Function

        ''' <summary>One cell's value, or a 1-based two-dimensional array for a block.</summary>
        Public Property Value As Object
            Get
                If R1 = R2 AndAlso C1 = C2 Then Return ValueAt(Worksheet.Data, Key(R1, C1))
                Dim a = Array.CreateInstance(GetType(Object), {R2 - R1 + 1, C2 - C1 + 1}, {1, 1})
                For Each k In StoredKeys()
                    a.SetValue(Worksheet.Data(k), RowOf(k) - R1 + 1, ColOf(k) - C1 + 1)
                Next
                Return a
            End Get
            Set(ByVal v As Object)
                ' A one-dimensional array is stored whole in each cell, while Excel spreads it
                ' along a row. With a two-dimensional array smaller than the range, the extra
                ' cells keep their values, where Excel writes #N/A.
                Dim a = TryCast(v, Array)
                If a IsNot Nothing AndAlso a.Rank = 2 Then
                    For r = 0 To Math.Min(R2 - R1, a.GetLength(0) - 1)
                        For c = 0 To Math.Min(C2 - C1, a.GetLength(1) - 1)
                            Worksheet.Store(R1 + r, C1 + c, a.GetValue(r + a.GetLowerBound(0), c + a.GetLowerBound(1)))
                        Next
                    Next
                Else
                    For r = R1 To R2
                        For c = C1 To C2
                            Worksheet.Store(r, c, v)
                        Next
                    Next
                End If
            End Set
        End Property

        Public Property Value2 As Object
            Get
                Return Value
            End Get
            Set(ByVal v As Object)
                Value = v
            End Set
        End Property

        Public Property NumberFormat As Object
            Get
                Return If(ValueAt(Worksheet.Formats, Key(R1, C1)), "General")
            End Get
            Set(ByVal f As Object)
                For r = R1 To R2
                    For c = C1 To C2
                        Worksheet.Formats(Key(r, c)) = CStr(f)
                    Next
                Next
            End Set
        End Property

        Public ReadOnly Property Validation As Validation
            Get
                Return New Validation With {.Cells = Me}
            End Get
        End Property

        ''' <summary>The first cell's value as its NumberFormat shows it.</summary>
        Public ReadOnly Property Text As String
            Get
                Dim v = ValueAt(Worksheet.Data, Key(R1, C1))
                Dim f = CStr(NumberFormat)
                If v Is Nothing Then Return ""
                If f = "General" OrElse f = "@" OrElse TypeOf v Is String OrElse TypeOf v Is Boolean Then Return CStr(v)
                ' .NET custom format strings stand in for Excel's codes. Once y or d appears,
                ' every m becomes a month, so in yyyy-mm-dd hh:mm the hh:mm part shows the month
                ' where Excel shows minutes.
                Dim dateFormat = f.IndexOfAny({"y"c, "d"c}) >= 0
                If TypeOf v Is Date OrElse dateFormat Then
                    Dim d = If(TypeOf v Is Date, CDate(v), Date.FromOADate(CDbl(v)))
                    Return If(dateFormat, d.ToString(f.Replace("m", "M")), CStr(d))
                End If
                Return CDbl(v).ToString(f)
            End Get
        End Property

        Public ReadOnly Property Address(Optional ByVal RowAbsolute As Object = True, Optional ByVal ColumnAbsolute As Object = True) As String
            Get
                ' RowAbsolute and ColumnAbsolute are ignored, so the result is always absolute,
                ' e.g. $B$3, where Excel gives B3 for False, False.
                Dim a = "$" & ColumnLetters(C1) & "$" & R1
                If R1 = R2 AndAlso C1 = C2 Then Return a
                Return a & ":$" & ColumnLetters(C2) & "$" & R2
            End Get
        End Property

        Public Sub [Select]()
            Worksheet.Activate()
            Worksheet.SelectionValue = New Range(Worksheet, R1, C1, R2, C2)
        End Sub

        Public Sub Activate()
            [Select]()
        End Sub

        Public Sub ClearContents()
            For Each k In StoredKeys()
                Worksheet.Data.Remove(k)
            Next
        End Sub

        ''' <summary>Deletes the cells and moves those below up, or, for whole columns, those to
        ''' the right left.</summary>
        Public Sub Delete(Optional ByVal Shift As Object = Nothing)
            ' Shift is ignored, so the direction comes only from the range's shape; for example,
            ' B2:C3 always moves cells up. Validations and hidden rows don't move, unlike in
            ' Excel.
            Dim left = Mode = 2 OrElse R1 = 1 AndAlso R2 = MaxRow AndAlso Not (C1 = 1 AndAlso C2 = MaxCol)
            Move(Worksheet.Data, left)
            Move(Worksheet.Formats, left)
        End Sub

        Private Sub Move(Of T)(ByVal d As Dictionary(Of Long, T), ByVal left As Boolean)
            Dim moved As New Dictionary(Of Long, T)
            For Each k In d.Keys.ToList()
                Dim r = RowOf(k), c = ColOf(k)
                If left AndAlso c >= C1 AndAlso r >= R1 AndAlso r <= R2 Then
                    If c > C2 Then moved(Key(r, c - (C2 - C1 + 1))) = d(k)
                    d.Remove(k)
                ElseIf Not left AndAlso r >= R1 AndAlso c >= C1 AndAlso c <= C2 Then
                    If r > R2 Then moved(Key(r - (R2 - R1 + 1), c)) = d(k)
                    d.Remove(k)
                End If
            Next
            For Each k In moved.Keys
                d(k) = moved(k)
            Next
        End Sub

        ''' <summary>LookAt 1 matches whole cells, 2 (the default) part of a cell. The search starts
        ''' after the After cell (the first cell when none is given) and goes row by row.</summary>
        Public Function Find(ByVal What As Object, Optional ByVal After As Object = Nothing, Optional ByVal LookIn As Object = Nothing, Optional ByVal LookAt As Object = Nothing,
                             Optional ByVal SearchOrder As Object = Nothing, Optional ByVal SearchDirection As Object = Nothing, Optional ByVal MatchCase As Object = Nothing,
                             Optional ByVal MatchByte As Object = Nothing, Optional ByVal SearchFormat As Object = Nothing) As Range
            ' LookIn, SearchOrder and SearchDirection are ignored. Excel reuses the previous
            ' LookAt when it is omitted, but here an omitted LookAt always means a partial match.
            Worksheet.LastFind = {What, LookAt, MatchCase}
            Dim hits = StoredKeys().Where(Function(k) Matches(Worksheet.Data(k), What, LookAt, MatchCase)).ToList()
            If hits.Count = 0 Then Return Nothing
            Dim start = If(After Is Nothing, Key(R1, C1), Key(CType(After, Range).R1, CType(After, Range).C1))
            Dim k2 = hits.FirstOrDefault(Function(k) k > start)
            If k2 = 0 Then k2 = hits(0)
            Return New Range(Worksheet, RowOf(k2), ColOf(k2), RowOf(k2), ColOf(k2))
        End Function

        Public Function FindNext(Optional ByVal After As Object = Nothing) As Range
            Dim f = Worksheet.LastFind
            Return Find(f(0), After, LookAt:=f(1), MatchCase:=f(2))
        End Function

        ''' <summary>Replaces in every cell of the range; the new text is stored as a typed entry.</summary>
        Public Function Replace(ByVal What As Object, ByVal Replacement As Object, Optional ByVal LookAt As Object = Nothing, Optional ByVal SearchOrder As Object = Nothing,
                                Optional ByVal MatchCase As Object = Nothing, Optional ByVal MatchByte As Object = Nothing, Optional ByVal SearchFormat As Object = Nothing,
                                Optional ByVal ReplaceFormat As Object = Nothing) As Boolean
            If CStr(What) = "" Then Return False
            For Each k In StoredKeys().Where(Function(x) Matches(Worksheet.Data(x), What, LookAt, MatchCase)).ToList()
                Dim s = If(LookAt IsNot Nothing AndAlso CInt(LookAt) = 1, CStr(Replacement),
                           Strings.Replace(CStr(Worksheet.Data(k)), CStr(What), CStr(Replacement), 1, -1, If(MatchCase IsNot Nothing AndAlso CBool(MatchCase), CompareMethod.Binary, CompareMethod.Text)))
                Worksheet.Store(RowOf(k), ColOf(k), s)
            Next
            Return True
        End Function

        Private Shared Function Matches(ByVal v As Object, ByVal What As Object, ByVal LookAt As Object, ByVal MatchCase As Object) As Boolean
            Dim cmp = If(MatchCase IsNot Nothing AndAlso CBool(MatchCase), StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            If LookAt IsNot Nothing AndAlso CInt(LookAt) = 1 Then Return String.Equals(CStr(v), CStr(What), cmp)
            Return CStr(v).IndexOf(CStr(What), cmp) >= 0
        End Function

        ''' <summary>Prints the range: a header line, then its rows that aren't hidden, tab-separated.</summary>
        Public Sub PrintOut(Optional ByVal From As Object = Nothing, Optional ByVal [To] As Object = Nothing, Optional ByVal Copies As Object = Nothing)
            ' From and To, page numbers in Excel, are ignored: the whole range is printed once,
            ' and Copies only appears in this header line.
            Console.WriteLine("PRINT " & Worksheet.Parent.Name & " " & Worksheet.Name & " copies=" & If(Copies Is Nothing, 1, CInt(Copies)))
            For r = R1 To R2
                If Worksheet.HiddenRows.Contains(r) Then Continue For
                Dim cells As New List(Of String)
                For c = C1 To C2
                    cells.Add(New Range(Worksheet, r, c, r, c).Text)
                Next
                Console.WriteLine(String.Join(vbTab, cells))
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim items As New List(Of Range)
            For r = R1 To If(Mode = 2, R1, R2)
                For c = C1 To If(Mode = 1, C1, C2)
                    items.Add(If(Mode = 1, New Range(Worksheet, r, C1, r, C2), If(Mode = 2, New Range(Worksheet, R1, c, R2, c), New Range(Worksheet, r, c, r, c))))
                Next
            Next
            Return items.GetEnumerator()
        End Function

        ''' <summary>The keys of the range's non-empty cells, row by row.</summary>
        Friend Function StoredKeys() As List(Of Long)
            Return Worksheet.Data.Keys.Where(Function(k) RowOf(k) >= R1 AndAlso RowOf(k) <= R2 AndAlso ColOf(k) >= C1 AndAlso ColOf(k) <= C2).OrderBy(Function(k) k).ToList()
        End Function
    End Class

    ''' <summary>Data validation of a range; only its list (Formula1) is kept, per cell.</summary>
    Public Class Validation
        Friend Cells As Range

        Public Sub Add(ByVal Type As Object, Optional ByVal AlertStyle As Object = Nothing, Optional ByVal [Operator] As Object = Nothing, Optional ByVal Formula1 As Object = Nothing, Optional ByVal Formula2 As Object = Nothing)
            ' An existing validation is overwritten here, while Excel raises an error when adding
            ' one where one exists. Type, AlertStyle, Operator and Formula2 are ignored.
            For r = Cells.R1 To Cells.R2
                For c = Cells.C1 To Cells.C2
                    Cells.Worksheet.Validations(Key(r, c)) = CStr(Formula1)
                Next
            Next
        End Sub

        Public Sub Delete()
            For r = Cells.R1 To Cells.R2
                For c = Cells.C1 To Cells.C2
                    Cells.Worksheet.Validations.Remove(Key(r, c))
                Next
            Next
        End Sub

        Public ReadOnly Property Formula1 As String
            Get
                Return ValueAt(Cells.Worksheet.Validations, Key(Cells.R1, Cells.C1))
            End Get
        End Property
    End Class

    Public Class FileDialog
        Public Property DialogType As MsoFileDialogType
        Public Property AllowMultiSelect As Boolean
        Public Property InitialFileName As String = ""
        Public Property InitialView As MsoFileDialogView
        Public Property Title As String = ""
        Public ReadOnly Property Filters As New FileDialogFilters
        Public ReadOnly Property SelectedItems As New FileDialogSelectedItems

        ''' <summary>-1 when the user chose, 0 when cancelled.</summary>
        Public Function Show() As Integer
            SelectedItems.Clear()
            ' Every type but the folder picker opens an open-file dialog, even
            ' msoFileDialogSaveAs, which Excel shows as Save As. InitialView is ignored, and
            ' InitialFileName serves only as the starting folder, so a file name in it is not
            ' applied.
            If DialogType = MsoFileDialogType.msoFileDialogFolderPicker Then
                Using d As New FolderBrowserDialog With {.Description = Title, .SelectedPath = InitialFileName}
                    If d.ShowDialog() = DialogResult.OK Then SelectedItems.Add(d.SelectedPath)
                End Using
            Else
                Using d As New OpenFileDialog With {.Title = Title, .Multiselect = AllowMultiSelect, .InitialDirectory = InitialFileName,
                                                    .Filter = String.Join("|", Filters.Select(Function(f) f.Key & "|" & f.Value.Replace(" ", "")).Concat({"*.*|*.*"}))}
                    ' Excel gives the chosen files with "\" before the name, as FullName does.
                    If d.ShowDialog() = DialogResult.OK Then SelectedItems.AddRange(d.FileNames.Select(Function(f) IO.Path.GetDirectoryName(f) & "\" & IO.Path.GetFileName(f)))
                End Using
            End If
            Return If(SelectedItems.Count > 0, -1, 0)
        End Function
    End Class

    Public Class FileDialogFilters
        Inherits List(Of KeyValuePair(Of String, String))

        Public Overloads Sub Add(ByVal Description As String, ByVal Extensions As String, Optional ByVal Position As Object = Nothing)
            MyBase.Add(New KeyValuePair(Of String, String)(Description, Extensions))
        End Sub
    End Class

    ''' <summary>Items are numbered from 1, as in Office.</summary>
    Public Class FileDialogSelectedItems
        Inherits List(Of String)

        Default Public Overloads ReadOnly Property Item(ByVal Index As Integer) As String
            Get
                Return MyBase.Item(Index - 1)
            End Get
        End Property
    End Class

    Friend Module Cells
        Public Function ValueAt(Of T)(ByVal d As Dictionary(Of Long, T), ByVal k As Long) As T
            Dim v As T
            d.TryGetValue(k, v)
            Return v
        End Function

        Public Const MaxRow As Integer = 1048576
        Public Const MaxCol As Integer = 16384

        Public Function Key(ByVal r As Integer, ByVal c As Integer) As Long
            Return CLng(r) * 20000 + c
        End Function

        Public Function RowOf(ByVal k As Long) As Integer
            Return CInt(k \ 20000)
        End Function

        Public Function ColOf(ByVal k As Long) As Integer
            Return CInt(k Mod 20000)
        End Function

        Public Function ColumnNumber(ByVal letters As String) As Integer
            For Each ch In letters.ToUpper()
                ColumnNumber = ColumnNumber * 26 + AscW(ch) - 64
            Next
        End Function

        Public Function ColumnLetters(ByVal c As Integer) As String
            ColumnLetters = ""
            While c > 0
                ColumnLetters = ChrW(65 + (c - 1) Mod 26) & ColumnLetters
                c = (c - 1) \ 26
            End While
        End Function
    End Module
End Namespace
