' Stand-in for Excel (Microsoft.Office.Interop.Excel), which these machines lack: the members
' RoadWorks calls, doing the real work on sparse in-memory sheets. Workbook files are read and
' written as XML Spreadsheet 2003 (SpreadsheetML), whatever their extension.
Imports System.Globalization
Imports System.Windows.Forms

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlPasteType
        xlPasteValues = -4163
    End Enum

    Public Enum XlPasteSpecialOperation
        xlPasteSpecialOperationNone = -4142
    End Enum

    Public Enum XlDirection
        xlUp = -4162
    End Enum

    Public Enum XlFileFormat
        xlOpenXMLWorkbook = 51
    End Enum

    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks(Me)
        Public ReadOnly Property WorksheetFunction As New WorksheetFunction
        Public Property ScreenUpdating As Boolean = True
        Public Property DisplayAlerts As Boolean = True
        ''' <summary>The cells of the last Copy, until CutCopyMode is set to False.</summary>
        Friend Clipboard As CellBlock

        Public Property CutCopyMode As Object
            Get
                ' True while cells are copied, otherwise False; Excel answers xlCopy or xlCut
                ' (numbers) instead of True.
                Return Clipboard IsNot Nothing
            End Get
            Set(value As Object)
                If Not CBool(value) Then Clipboard = Nothing
            End Set
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return Workbooks.List.LastOrDefault()
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return ActiveWorkbook.Worksheets
            End Get
        End Property

        ''' <summary>Asks for a file to open; False when cancelled.</summary>
        Public Overridable Function GetOpenFilename(Optional FileFilter As Object = Nothing, Optional FilterIndex As Object = Nothing, Optional Title As Object = Nothing) As Object
            ' FilterIndex is ignored in this stub; in Excel it chooses which filter is shown
            ' first.
            Using dialog As New OpenFileDialog With {.Filter = DialogFilter(FileFilter), .Title = CStr(Title)}
                If dialog.ShowDialog() = DialogResult.OK Then Return dialog.FileName
            End Using
            Return False
        End Function

        ''' <summary>Asks for a file name to save under; False when cancelled.</summary>
        Public Overridable Function GetSaveAsFilename(Optional InitialFilename As Object = Nothing, Optional FileFilter As Object = Nothing, Optional FilterIndex As Object = Nothing, Optional Title As Object = Nothing) As Object
            ' FilterIndex is ignored here too, where Excel uses it to pick the starting filter.
            Using dialog As New SaveFileDialog With {.Filter = DialogFilter(FileFilter), .Title = CStr(Title), .FileName = CStr(InitialFilename), .OverwritePrompt = False}
                If dialog.ShowDialog() = DialogResult.OK Then Return dialog.FileName
            End Using
            Return False
        End Function

        ''' <summary>Excel's "description,*.a;*.b,description,*.c" as a WinForms filter.</summary>
        Private Shared Function DialogFilter(filter As Object) As String
            If filter Is Nothing OrElse CStr(filter) = "" Then Return "All files (*.*)|*.*"
            Return String.Join("|", CStr(filter).Split(","c).Select(Function(part) part.Trim().TrimEnd(";"c)))
        End Function
    End Class

    Public Class Workbooks
        Private ReadOnly App As Application
        Friend ReadOnly List As New List(Of Workbook)

        Friend Sub New(app As Application)
            Me.App = app
        End Sub

        Public Function Open(Filename As String) As Workbook
            Dim book = SpreadsheetXml.Read(Filename, App)
            List.Add(book)
            Return book
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly App As Application
        Public ReadOnly Property Worksheets As Sheets
        Friend ActiveSheet As Worksheet

        Friend Sub New(app As Application)
            Me.App = app
            Worksheets = New Sheets(Me, New List(Of Worksheet))
        End Sub

        Public Sub SaveAs(Filename As Object, Optional FileFormat As Object = Nothing)
            ' FileFormat is ignored, so even xlOpenXMLWorkbook produces XML Spreadsheet 2003,
            ' where Excel would write an .xlsx package.
            SpreadsheetXml.Write(Me, CStr(Filename))
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            ' SaveChanges is ignored and nothing is saved or asked. Excel saves when it is True
            ' and, when it is omitted, asks about unsaved changes.
            App.Workbooks.List.Remove(Me)
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly Book As Workbook
        Friend ReadOnly Items As List(Of Worksheet)

        Friend Sub New(book As Workbook, items As List(Of Worksheet))
            Me.Book = book
            Me.Items = items
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>A sheet by 1-based index or by name, or the sheets named in an array.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                If TypeOf Index Is String() Then
                    Return New Sheets(Book, CType(Index, String()).Select(Function(name) ByName(name)).ToList())
                ElseIf TypeOf Index Is String Then
                    Return ByName(CStr(Index))
                End If
                Return Items(CInt(Index) - 1)
            End Get
        End Property

        Private Function ByName(name As String) As Worksheet
            Dim sheet = Items.FirstOrDefault(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
            ' A missing name throws ArgumentException here, where Excel raises a COMException.
            If sheet Is Nothing Then Throw New ArgumentException("No sheet named " & name)
            Return sheet
        End Function

        ''' <summary>Copies these sheets into a new workbook, which becomes the active one.</summary>
        Public Sub Copy()
            Dim book As New Workbook(Me.Book.App)
            For Each sheet In Items
                book.Worksheets.Items.Add(sheet.CopyTo(book))
            Next
            book.ActiveSheet = book.Worksheets.Items(0)
            Me.Book.App.Workbooks.List.Add(book)
        End Sub
    End Class

    ''' <summary>A cell's value and comment.</summary>
    Friend Class CellData
        Public Value As Object
        Public Comment As String

        Public Function Clone() As CellData
            Return CType(MemberwiseClone(), CellData)
        End Function
    End Class

    ''' <summary>Copied cells: offsets from the block's top-left corner, and its size.</summary>
    Friend Class CellBlock
        Public Rows, Columns As Integer
        Public ReadOnly Cells As New Dictionary(Of Long, CellData)
    End Class

    Public Class Worksheet
        Public Const RowCount As Integer = 1048576
        Public Const ColumnCount As Integer = 16384
        Public Property Name As String
        Friend ReadOnly Book As Workbook
        ''' <summary>Only the cells that hold something, keyed by Key(row, column).</summary>
        Friend ReadOnly Data As New Dictionary(Of Long, CellData)
        Friend ReadOnly HiddenRows As New HashSet(Of Integer)
        Friend Selection As Range

        Friend Sub New(book As Workbook, name As String)
            Me.Book = book
            Me.Name = name
        End Sub

        Friend Shared Function Key(row As Integer, column As Integer) As Long
            Return CLng(row) * (ColumnCount + 1) + column
        End Function

        Friend Shared Function RowOf(key As Long) As Integer
            Return CInt(key \ (ColumnCount + 1))
        End Function

        Friend Shared Function ColumnOf(key As Long) As Integer
            Return CInt(key Mod (ColumnCount + 1))
        End Function

        Friend Function CopyTo(book As Workbook) As Worksheet
            Dim copy As New Worksheet(book, Name)
            For Each pair In Data
                copy.Data(pair.Key) = pair.Value.Clone()
            Next
            copy.HiddenRows.UnionWith(HiddenRows)
            Return copy
        End Function

        Public Function Range(Cell1 As Object) As Range
            Return New Range(Me, CStr(Cell1))
        End Function

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, RowCount, ColumnCount)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, RowCount, ColumnCount) With {.IsRows = True}
            End Get
        End Property

        Public Sub Activate()
            Book.ActiveSheet = Me
        End Sub

        ''' <summary>Pastes the copied cells into the selection.</summary>
        Public Sub Paste()
            Selection.PasteFrom(Book.App.Clipboard, False)
        End Sub
    End Class

    Public Class Comment
        Private ReadOnly Content As String

        Friend Sub New(content As String)
            Me.Content = content
        End Sub

        Public Function Text() As String
            Return Content
        End Function
    End Class

    Public Class Range
        Private ReadOnly Sheet As Worksheet
        Private ReadOnly R1, C1, R2, C2 As Integer
        Friend IsRows As Boolean

        Friend Sub New(sheet As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            Me.Sheet = sheet
            Me.R1 = r1 : Me.C1 = c1 : Me.R2 = r2 : Me.C2 = c2
        End Sub

        ''' <summary>An address such as "A5", "A8:S1048576" or "8:8".</summary>
        Friend Sub New(sheet As Worksheet, address As String)
            Me.Sheet = sheet
            Dim parts = address.ToUpperInvariant().Split(":"c)
            ParseCell(parts(0), R1, C1, 1, 1)
            ParseCell(parts(parts.Length - 1), R2, C2, Worksheet.RowCount, Worksheet.ColumnCount)
        End Sub

        ''' <summary>"B12" gives row 12, column 2; a part that lacks the row or the column spans it.</summary>
        Private Shared Sub ParseCell(text As String, ByRef row As Integer, ByRef column As Integer, rowIfNone As Integer, columnIfNone As Integer)
            Dim letters = New String(text.TakeWhile(Function(ch) Char.IsLetter(ch)).ToArray())
            If letters = "" Then
                column = columnIfNone
            Else
                column = letters.Aggregate(0, Function(sum, ch) sum * 26 + (AscW(ch) - AscW("A"c) + 1))
            End If
            If letters.Length = text.Length Then row = rowIfNone Else row = Integer.Parse(text.Substring(letters.Length), CultureInfo.InvariantCulture)
            If row < 1 Or row > Worksheet.RowCount Or column < 1 Or column > Worksheet.ColumnCount Then Throw New ArgumentException("Bad cell address " & text)
        End Sub

        Default Public ReadOnly Property Item(RowIndex As Object) As Range
            Get
                Return New Range(Sheet, CStr(RowIndex)) With {.IsRows = IsRows}
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return R1
            End Get
        End Property

        ''' <summary>The number of rows of a Rows range, else of cells.</summary>
        Public ReadOnly Property Count As Long
            Get
                If IsRows Then Return R2 - R1 + 1
                Return CLng(R2 - R1 + 1) * (C2 - C1 + 1)
            End Get
        End Property

        Private Function Cell() As CellData
            Dim data As CellData = Nothing
            Sheet.Data.TryGetValue(Worksheet.Key(R1, C1), data)
            Return data
        End Function

        ''' <summary>Cells of this range that hold something (the sheet is sparse).</summary>
        Private Function UsedKeys() As List(Of Long)
            Return Sheet.Data.Keys.Where(Function(k) Contains(Worksheet.RowOf(k), Worksheet.ColumnOf(k))).ToList()
        End Function

        Private Function Contains(row As Integer, column As Integer) As Boolean
            Return row >= R1 And row <= R2 And column >= C1 And column <= C2
        End Function

        ''' <summary>The top-left cell's value; setting it fills every cell. Text that reads as a
        ''' number is stored as a number and "" empties the cell, as typing it into Excel does.</summary>
        Public Property Value As Object
            Get
                Dim data = Cell()
                ' Only the top-left cell is read, even for a multi-cell range, where Excel returns
                ' a two-dimensional array.
                Return If(data Is Nothing, Nothing, data.Value)
            End Get
            Set(value As Object)
                value = Stored(value)
                For r = R1 To R2
                    For c = C1 To C2
                        Dim k = Worksheet.Key(r, c)
                        Dim data As CellData = Nothing
                        If Not Sheet.Data.TryGetValue(k, data) Then
                            If value Is Nothing Then Continue For
                            data = New CellData
                            Sheet.Data(k) = data
                        End If
                        data.Value = value
                        If value Is Nothing And data.Comment Is Nothing Then Sheet.Data.Remove(k)
                    Next
                Next
            End Set
        End Property

        Private Shared Function Stored(value As Object) As Object
            Dim number As Double
            If value Is Nothing OrElse TypeOf value Is Boolean Then Return value
            If TypeOf value Is String OrElse TypeOf value Is Char Then
                Dim text = CStr(value)
                If text = "" Then Return Nothing
                If (Char.IsDigit(text.Trim()(0)) Or "+-.".Contains(text.Trim()(0))) AndAlso Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, number) Then Return number
                Return text
            End If
            Return Convert.ToDouble(value, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>The top-left cell as displayed (numbers in General format).</summary>
        Public ReadOnly Property Text As String
            Get
                Dim v = Value
                If TypeOf v Is Double Then Return CDbl(v).ToString("G15", CultureInfo.InvariantCulture)
                If TypeOf v Is Boolean Then Return If(CBool(v), "TRUE", "FALSE")
                Return If(v Is Nothing, "", CStr(v))
            End Get
        End Property

        Public ReadOnly Property Comment As Comment
            Get
                Dim data = Cell()
                If data Is Nothing OrElse data.Comment Is Nothing Then Return Nothing
                Return New Comment(data.Comment)
            End Get
        End Property

        Public Function AddComment(Text As Object) As Comment
            Dim k = Worksheet.Key(R1, C1)
            If Not Sheet.Data.ContainsKey(k) Then Sheet.Data(k) = New CellData
            Sheet.Data(k).Comment = CStr(Text)
            Return Comment
        End Function

        ''' <summary>True when every row of the range is hidden.</summary>
        Public Property Hidden As Object
            Get
                Return Enumerable.Range(R1, R2 - R1 + 1).All(Function(r) Sheet.HiddenRows.Contains(r))
            End Get
            Set(value As Object)
                For r = R1 To R2
                    If CBool(value) Then Sheet.HiddenRows.Add(r) Else Sheet.HiddenRows.Remove(r)
                Next
            End Set
        End Property

        ''' <summary>Empties the values; comments stay.</summary>
        Public Sub ClearContents()
            For Each k In UsedKeys()
                Sheet.Data(k).Value = Nothing
                If Sheet.Data(k).Comment Is Nothing Then Sheet.Data.Remove(k)
            Next
        End Sub

        Public Sub Copy()
            Dim block As New CellBlock With {.Rows = R2 - R1 + 1, .Columns = C2 - C1 + 1}
            For Each k In UsedKeys()
                block.Cells(Worksheet.Key(Worksheet.RowOf(k) - R1, Worksheet.ColumnOf(k) - C1)) = Sheet.Data(k).Clone()
            Next
            Sheet.Book.App.Clipboard = block
        End Sub

        Public Sub PasteSpecial(Optional Paste As XlPasteType = XlPasteType.xlPasteValues, Optional Operation As XlPasteSpecialOperation = XlPasteSpecialOperation.xlPasteSpecialOperationNone)
            ' Paste and Operation are ignored; this always pastes values only, with no arithmetic,
            ' whatever is passed.
            PasteFrom(Sheet.Book.App.Clipboard, True)
        End Sub

        ''' <summary>Pastes a copied block at this range: repeated to fill it when the range is a
        ''' whole multiple of the block, else once at its top-left cell.</summary>
        Friend Sub PasteFrom(block As CellBlock, valuesOnly As Boolean)
            Dim rows = block.Rows, columns = block.Columns
            Dim height = R2 - R1 + 1, width = C2 - C1 + 1
            If height Mod rows = 0 And width Mod columns = 0 Then rows = height : columns = width
            Dim target As New Range(Sheet, R1, C1, R1 + rows - 1, C1 + columns - 1)
            If valuesOnly Then target.ClearContents() Else target.UsedKeys().ForEach(Sub(k) Sheet.Data.Remove(k))
            For Each pair In block.Cells
                Dim r0 = Worksheet.RowOf(pair.Key), c0 = Worksheet.ColumnOf(pair.Key)
                For r = r0 To rows - 1 Step block.Rows
                    For c = c0 To columns - 1 Step block.Columns
                        Dim k = Worksheet.Key(R1 + r, C1 + c)
                        If Not Sheet.Data.ContainsKey(k) Then Sheet.Data(k) = New CellData
                        Sheet.Data(k).Value = pair.Value.Value
                        If Not valuesOnly Then Sheet.Data(k).Comment = pair.Value.Comment
                    Next
                Next
            Next
        End Sub

        Public Sub [Select]()
            If Sheet.Book.ActiveSheet IsNot Sheet Then Throw New InvalidOperationException("Select needs the active sheet")
            Sheet.Selection = Me
        End Sub

        ''' <summary>Ctrl+Up: the top of the filled block above, else the next filled cell above,
        ''' else row 1.</summary>
        Public Function [End](Direction As XlDirection) As Range
            ' Direction is ignored and always treated as xlUp, while Excel also moves down, left
            ' and right.
            Dim filled = Function(r As Integer) Sheet.Data.ContainsKey(Worksheet.Key(r, C1)) AndAlso Sheet.Data(Worksheet.Key(r, C1)).Value IsNot Nothing
            Dim row = R1
            If row > 1 AndAlso filled(row) AndAlso filled(row - 1) Then
                Do While row > 1 AndAlso filled(row - 1)
                    row -= 1
                Loop
            Else
                Dim above = Sheet.Data.Where(Function(p) p.Value.Value IsNot Nothing AndAlso Worksheet.ColumnOf(p.Key) = C1 AndAlso Worksheet.RowOf(p.Key) < row).Select(Function(p) Worksheet.RowOf(p.Key))
                row = If(above.Any(), above.Max(), 1)
            End If
            Return New Range(Sheet, row, C1, row, C1)
        End Function
    End Class

    Public Class WorksheetFunction
        ''' <summary>Formats a number of days with an elapsed-time format such as
        ''' "[h]°mm′ss.00″"; other formats go to VB's Format.</summary>
        Public Function Text(Arg1 As Object, Arg2 As String) As String
            Dim format = Arg2
            If Not format.Contains("[h]") Then Return Microsoft.VisualBasic.Format(Arg1, format)
            Dim decimals = 0
            Dim secondsAt = format.IndexOf("ss.", StringComparison.Ordinal)
            If secondsAt >= 0 Then decimals = format.Skip(secondsAt + 3).TakeWhile(Function(ch) ch = "0"c).Count()
            Dim secondsFormat = "ss" & If(decimals = 0, "", "." & New String("0"c, decimals))
            ' Rounded to the seconds shown first, so that 59.999 carries into the minutes.
            Dim total = Math.Round(CDbl(Arg1) * 86400, decimals, MidpointRounding.AwayFromZero)
            Dim hours = Math.Floor(total / 3600)
            Dim minutes = Math.Floor((total - hours * 3600) / 60)
            Dim seconds = total - hours * 3600 - minutes * 60
            Return format.Replace("[h]", hours.ToString("0", CultureInfo.InvariantCulture)) _
                .Replace("mm", minutes.ToString("00", CultureInfo.InvariantCulture)) _
                .Replace(secondsFormat, seconds.ToString("00" & secondsFormat.Substring(2), CultureInfo.InvariantCulture))
        End Function
    End Class

    ''' <summary>XML Spreadsheet 2003: sheets in order, cell values, comments and hidden rows.</summary>
    Friend Module SpreadsheetXml
        Private ReadOnly ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"

        Function Read(fileName As String, app As Application) As Workbook
            Dim book As New Workbook(app)
            For Each element In XDocument.Load(fileName).Root.Elements(ss + "Worksheet")
                Dim sheet As New Worksheet(book, CStr(element.Attribute(ss + "Name")))
                Dim row = 0
                For Each rowElement In element.Elements(ss + "Table").Elements(ss + "Row")
                    row = If(CType(rowElement.Attribute(ss + "Index"), Integer?), row + 1)
                    If CStr(rowElement.Attribute(ss + "Hidden")) = "1" Then sheet.HiddenRows.Add(row)
                    Dim column = 0
                    For Each cellElement In rowElement.Elements(ss + "Cell")
                        column = If(CType(cellElement.Attribute(ss + "Index"), Integer?), column + 1)
                        Dim data As New CellData
                        Dim dataElement = cellElement.Element(ss + "Data")
                        If dataElement IsNot Nothing Then
                            Select Case CStr(dataElement.Attribute(ss + "Type"))
                                Case "Number" : data.Value = Double.Parse(dataElement.Value, CultureInfo.InvariantCulture)
                                Case "Boolean" : data.Value = dataElement.Value = "1"
                                Case Else : data.Value = dataElement.Value
                            End Select
                        End If
                        If cellElement.Element(ss + "Comment") IsNot Nothing Then data.Comment = cellElement.Element(ss + "Comment").Value
                        If data.Value IsNot Nothing Or data.Comment IsNot Nothing Then sheet.Data(Worksheet.Key(row, column)) = data
                        column += CInt(If(CType(cellElement.Attribute(ss + "MergeAcross"), Integer?), 0))
                    Next
                Next
                book.Worksheets.Items.Add(sheet)
            Next
            If book.Worksheets.Count = 0 Then Throw New IO.InvalidDataException(fileName & " holds no worksheet")
            book.ActiveSheet = book.Worksheets.Items(0)
            Return book
        End Function

        Sub Write(book As Workbook, fileName As String)
            Dim root As New XElement(ss + "Workbook", New XAttribute("xmlns", ss.NamespaceName), New XAttribute(XNamespace.Xmlns + "ss", ss.NamespaceName))
            For Each sheet In book.Worksheets.Items
                Dim table As New XElement(ss + "Table")
                Dim cellsByRow = sheet.Data.OrderBy(Function(p) p.Key).ToLookup(Function(p) Worksheet.RowOf(p.Key))
                For Each row In cellsByRow.Select(Function(g) g.Key).Union(sheet.HiddenRows).OrderBy(Function(r) r)
                    Dim rowElement As New XElement(ss + "Row", New XAttribute(ss + "Index", row))
                    If sheet.HiddenRows.Contains(row) Then rowElement.Add(New XAttribute(ss + "Hidden", 1))
                    For Each pair In cellsByRow(row)
                        Dim cellElement As New XElement(ss + "Cell", New XAttribute(ss + "Index", Worksheet.ColumnOf(pair.Key)))
                        Dim v = pair.Value.Value
                        If TypeOf v Is Double Then
                            cellElement.Add(New XElement(ss + "Data", New XAttribute(ss + "Type", "Number"), CDbl(v).ToString("R", CultureInfo.InvariantCulture)))
                        ElseIf TypeOf v Is Boolean Then
                            cellElement.Add(New XElement(ss + "Data", New XAttribute(ss + "Type", "Boolean"), If(CBool(v), "1", "0")))
                        ElseIf v IsNot Nothing Then
                            cellElement.Add(New XElement(ss + "Data", New XAttribute(ss + "Type", "String"), CStr(v)))
                        End If
                        If pair.Value.Comment IsNot Nothing Then cellElement.Add(New XElement(ss + "Comment", New XElement(ss + "Data", pair.Value.Comment)))
                        rowElement.Add(cellElement)
                    Next
                    table.Add(rowElement)
                Next
                root.Add(New XElement(ss + "Worksheet", New XAttribute(ss + "Name", sheet.Name), table))
            Next
            Dim document As New XDocument(New XDeclaration("1.0", "utf-8", Nothing), New XProcessingInstruction("mso-application", "progid=""Excel.Sheet"""), root)
            document.Save(fileName)
        End Sub
    End Module
End Namespace
