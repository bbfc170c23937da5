' Stand-in for Excel, which is a host program that is not here. The program reaches Excel only
' by late binding (CreateObject("excel.application") / ("excel.sheet")); these classes carry the
' same ProgIds and only the members the program calls. Cells are kept in memory. SaveAs writes a
' real .xlsx (ClosedXML); Workbooks.Open reads .xlsx and .xls (ExcelDataReader). A workbook
' that is only made visible, as Excel would show it, is written as an .xlsx into the folder
' named by the environment variable NNTOOL_EXCEL_DIR (default: the system's temp folder), and
' kept up to date while the program fills it.
Imports System.IO
Imports System.Runtime.InteropServices
Imports ClosedXML.Excel

Namespace ExcelStandIn

    <ProgId("Excel.Application"), ComVisible(True)>
    Public Class Application
        ''' <summary>
        ''' Guards the cells against the writer thread.
        ''' </summary>
        Friend Shared ReadOnly Gate As New Object
        Private Shared ReadOnly Shown As New List(Of Application)
        Private Shared Writer As Threading.Timer
        Private Shared FileCount As Integer

        Private ReadOnly Books As New Workbooks(Me)
        Friend ActiveBook As Workbook
        Private IsVisible As Boolean

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return Books
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return ActiveBook
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return ActiveBook?.ActiveSheet
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return ActiveBook.Sheets
            End Get
        End Property

        Public Property Selection As Range

        ''' <summary>
        ''' Above 11, so the program saves .xlsx.
        ''' </summary>
        Public ReadOnly Property Version As String
            Get
                ' This stub gives a fixed version whatever is installed, while real Excel reports
                ' its own version number.
                Return "16.0"
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return IsVisible
            End Get
            Set(value As Boolean)
                SyncLock Gate
                    IsVisible = value
                    If value AndAlso Not Shown.Contains(Me) Then
                        Shown.Add(Me)
                        If Writer Is Nothing Then
                            ' Excel would show its window; this stub instead starts one shared
                            ' timer that, every 300 ms and again at process exit, writes the
                            ' changed unsaved workbooks of visible applications.
                            Writer = New Threading.Timer(Sub(s) WriteShown(), Nothing, 300, 300)
                            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub(s, e) WriteShown()
                        End If
                    End If
                End SyncLock
                WriteShown()
            End Set
        End Property

        Public Sub Quit()
            WriteShown()
            SyncLock Gate
                Shown.Remove(Me)
            End SyncLock
        End Sub

        ''' <summary>
        ''' Writes every changed workbook of a visible application that was not saved under a name.
        ''' </summary>
        Private Shared Sub WriteShown()
            SyncLock Gate
                For Each App As Application In Shown
                    For Each Book As Workbook In App.Books.List
                        If Book.Dirty And Book.SavedAs Is Nothing Then
                            If Book.ShownFile Is Nothing Then
                                FileCount += 1
                                Dim Folder As String = Environment.GetEnvironmentVariable("NNTOOL_EXCEL_DIR")
                                If String.IsNullOrEmpty(Folder) Then Folder = Path.GetTempPath()
                                Book.ShownFile = Path.Combine(Folder, "Excel_" & Process.GetCurrentProcess().Id & "_" & FileCount & ".xlsx")
                            End If
                            Book.Write(Book.ShownFile)
                        End If
                    Next
                Next
            End SyncLock
        End Sub
    End Class

    ''' <summary>
    ''' CreateObject("excel.sheet"): a workbook with one sheet in an application of its own.
    ''' </summary>
    <ProgId("Excel.Sheet"), ComVisible(True)>
    Public Class Sheet
        Inherits Workbook

        Public Sub New()
            MyBase.New(New Application())
            App.Workbooks.List.Add(Me)
            App.ActiveBook = Me
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly App As Application
        Friend ReadOnly List As New List(Of Workbook)

        Friend Sub New(ByVal App As Application)
            Me.App = App
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Workbook
            Get
                Return List(Index - 1)
            End Get
        End Property

        Public Function Add() As Workbook
            Dim Book As New Workbook(App)
            SyncLock Application.Gate
                List.Add(Book)
                App.ActiveBook = Book
            End SyncLock
            Return Book
        End Function

        ''' <summary>
        ''' Reads every sheet of an .xlsx or .xls file into a new active workbook.
        ''' </summary>
        Public Function Open(ByVal FileName As String) As Workbook
            ' Only cell values are read and the file's formatting and colours are dropped, while
            ' Excel opens the workbook with them.
            Dim Book As New Workbook(App, False)
            Using Stream As FileStream = File.OpenRead(Workbook.LocalPath(FileName))
                Using Reader = ExcelDataReader.ExcelReaderFactory.CreateReader(Stream)
                    Do
                        Dim Sheet As Worksheet = Book.AddSheet(Reader.Name)
                        Dim Row As Integer = 0
                        While Reader.Read()
                            Row += 1
                            For Col As Integer = 0 To Reader.FieldCount - 1
                                If Reader.GetValue(Col) IsNot Nothing Then Sheet.SetValue(Row, Col + 1, Reader.GetValue(Col))
                            Next
                        End While
                    Loop While Reader.NextResult()
                End Using
            End Using
            Book.Dirty = False
            SyncLock Application.Gate
                List.Add(Book)
                App.ActiveBook = Book
            End SyncLock
            Return Book
        End Function
    End Class

    Public Class Workbook
        Protected Friend ReadOnly App As Application
        Friend ReadOnly List As New List(Of Worksheet)
        Friend Active As Worksheet
        Friend Dirty As Boolean
        Friend SavedAs As String
        Friend ShownFile As String

        Friend Sub New(ByVal App As Application, Optional ByVal WithSheet As Boolean = True)
            Me.App = App
            If WithSheet Then AddSheet("Tabelle1")
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return App
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return Active
            End Get
        End Property

        Friend Function AddSheet(ByVal Name As String, Optional ByVal Position As Integer = -1) As Worksheet
            Dim Sheet As New Worksheet(Me, Name)
            SyncLock Application.Gate
                If Position < 0 Then List.Add(Sheet) Else List.Insert(Position, Sheet)
                Active = Sheet
                Dirty = True
            End SyncLock
            Return Sheet
        End Function

        Public Sub SaveAs(ByVal FileName As Object)
            SyncLock Application.Gate
                SavedAs = CStr(FileName)
                Write(SavedAs)
            End SyncLock
        End Sub

        ''' <summary>
        ''' SaveChanges is ignored and nothing is written here, whereas Excel saves the workbook
        ''' when it is True.
        ''' </summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
            SyncLock Application.Gate
                App.Workbooks.List.Remove(Me)
                If App.ActiveBook Is Me Then App.ActiveBook = App.Workbooks.List.LastOrDefault()
            End SyncLock
        End Sub

        ''' <summary>
        ''' The program joins paths with "\"; on this system the separator is "/".
        ''' </summary>
        Friend Shared Function LocalPath(ByVal FileName As String) As String
            Return FileName.Replace("\"c, Path.DirectorySeparatorChar)
        End Function

        Friend Sub Write(ByVal FileName As String)
            Using Book As New XLWorkbook()
                For Each Sheet As Worksheet In List
                    Dim Ws = Book.Worksheets.Add(Sheet.Name)
                    For Each Entry In Sheet.Data
                        Dim Cell = Ws.Cell(Entry.Key.Item1, Entry.Key.Item2)
                        Dim v As Object = Entry.Value.Value
                        If TypeOf v Is String Then
                            Cell.Value = CStr(v)
                        ElseIf TypeOf v Is Boolean Then
                            Cell.Value = CBool(v)
                        ElseIf TypeOf v Is Date Then
                            Cell.Value = CDate(v)
                        ElseIf v IsNot Nothing AndAlso IsNumeric(v) Then
                            Cell.Value = CDbl(v)
                        ElseIf v IsNot Nothing Then
                            Cell.Value = v.ToString()
                        End If
                        If Entry.Value.ColorIndex > 0 Then Cell.Style.Fill.BackgroundColor = XLColor.FromIndex(Entry.Value.ColorIndex + 7)
                        If Entry.Value.Bold Then Cell.Style.Font.Bold = True
                        If Entry.Value.Size > 0 Then Cell.Style.Font.FontSize = Entry.Value.Size
                    Next
                    If Sheet.AutoFit Then Ws.Columns().AdjustToContents()
                Next
                If List.Count = 0 Then Book.Worksheets.Add("Tabelle1")
                Book.SaveAs(LocalPath(FileName))
            End Using
            Dirty = False
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly Book As Workbook

        Friend Sub New(ByVal Book As Workbook)
            Me.Book = Book
        End Sub

        ''' <summary>
        ''' By position (from 1) or by name.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then Return Book.List.First(Function(s) s.Name = CStr(Index))
                Return Book.List(CInt(Index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Book.List.Count
            End Get
        End Property

        ''' <summary>
        ''' A new sheet before the active one, which it then replaces as the active sheet.
        ''' </summary>
        Public Function Add() As Worksheet
            Dim n As Integer = Book.List.Count + 1
            While Book.List.Any(Function(s) s.Name = "Tabelle" & n)
                n += 1
            End While
            ' New sheets are always named Tabelle plus the next free number, while Excel names
            ' them by its language setting.
            Return Book.AddSheet("Tabelle" & n, Math.Max(Book.List.IndexOf(Book.Active), 0))
        End Function
    End Class

    Friend Class Cell
        Public Value As Object
        Public ColorIndex As Integer
        Public Bold As Boolean
        Public Size As Double
    End Class

    Public Class Worksheet
        Friend ReadOnly Book As Workbook
        Friend ReadOnly Data As New SortedDictionary(Of Tuple(Of Integer, Integer), Cell)
        Friend AutoFit As Boolean
        Private SheetName As String

        Friend Sub New(ByVal Book As Workbook, ByVal Name As String)
            Me.Book = Book
            SheetName = Name
        End Sub

        Public Property Name As String
            Get
                Return SheetName
            End Get
            Set(value As String)
                SyncLock Application.Gate
                    SheetName = value
                    Book.Dirty = True
                End SyncLock
            End Set
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return Book.App
            End Get
        End Property

        Friend Function GetCell(ByVal Row As Integer, ByVal Col As Integer) As Cell
            Dim Key As Tuple(Of Integer, Integer) = Tuple.Create(Row, Col)
            Dim c As Cell = Nothing
            If Not Data.TryGetValue(Key, c) Then
                c = New Cell
                Data(Key) = c
            End If
            Book.Dirty = True
            Return c
        End Function

        Friend Sub SetValue(ByVal Row As Integer, ByVal Col As Integer, ByVal Value As Object)
            SyncLock Application.Gate
                GetCell(Row, Col).Value = Value
            End SyncLock
        End Sub

        Friend Function GetValue(ByVal Row As Integer, ByVal Col As Integer) As Object
            Dim c As Cell = Nothing
            If Data.TryGetValue(Tuple.Create(Row, Col), c) Then Return c.Value
            Return Nothing
        End Function

        ''' <summary>
        ''' Cells(r, c) is one cell, Cells alone the whole sheet; Cells(r, c) = v sets its value.
        ''' </summary>
        Public Property Cells(Optional ByVal Row As Object = Nothing, Optional ByVal Column As Object = Nothing) As Object
            Get
                If Row Is Nothing Then Return New Range(Me, 1, 1, 1048576, 16384)
                Return New Range(Me, CInt(Row), CInt(Column), CInt(Row), CInt(Column))
            End Get
            Set(value As Object)
                If TypeOf value Is Range Then value = CType(value, Range).Value
                SetValue(CInt(Row), CInt(Column), value)
            End Set
        End Property

        ''' <summary>
        ''' An address such as "A1" or "A1:Z2".
        ''' </summary>
        Public ReadOnly Property Range(ByVal Address As String) As Range
            Get
                Dim Parts() As String = Address.Split(":"c)
                Dim a = Parse(Parts(0)), b = Parse(Parts(Parts.Length - 1))
                Return New Range(Me, a.Item1, a.Item2, b.Item1, b.Item2)
            End Get
        End Property

        Private Shared Function Parse(ByVal Ref As String) As Tuple(Of Integer, Integer)
            Dim Col As Integer = 0, i As Integer = 0
            Ref = Ref.Replace("$", "").ToUpperInvariant()
            While i < Ref.Length AndAlso Char.IsLetter(Ref(i))
                Col = Col * 26 + (AscW(Ref(i)) - AscW("A"c) + 1)
                i += 1
            End While
            Return Tuple.Create(CInt(Ref.Substring(i)), Col)
        End Function

        ''' <summary>
        ''' From the first to the last row and column that hold a value.
        ''' </summary>
        Public ReadOnly Property UsedRange As Range
            Get
                SyncLock Application.Gate
                    Dim Keys = Data.Where(Function(e) e.Value.Value IsNot Nothing).Select(Function(e) e.Key).ToList()
                    If Keys.Count = 0 Then Return New Range(Me, 1, 1, 1, 1)
                    Return New Range(Me, Keys.Min(Function(k) k.Item1), Keys.Min(Function(k) k.Item2), Keys.Max(Function(k) k.Item1), Keys.Max(Function(k) k.Item2))
                End SyncLock
            End Get
        End Property

        Public Sub Activate()
            SyncLock Application.Gate
                Book.Active = Me
                Book.App.ActiveBook = Book
            End SyncLock
        End Sub

        Public Sub [Select]()
            Activate()
        End Sub
    End Class

    Public Class Range
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly R1, C1, R2, C2 As Integer

        Friend Sub New(ByVal Sheet As Worksheet, ByVal R1 As Integer, ByVal C1 As Integer, ByVal R2 As Integer, ByVal C2 As Integer)
            Me.Sheet = Sheet
            Me.R1 = R1 : Me.C1 = C1 : Me.R2 = R2 : Me.C2 = C2
        End Sub

        ''' <summary>
        ''' The value of the first cell; setting it fills every cell of the range.
        ''' </summary>
        Public Property Value As Object
            Get
                ' For a range of several cells this stub gives only the first cell's value, while
                ' Excel returns a two-dimensional array.
                Return Sheet.GetValue(R1, C1)
            End Get
            Set(v As Object)
                ForEachCell(Sub(c) c.Value = v)
            End Set
        End Property

        Public ReadOnly Property Text As String
            Get
                ' This gives the raw value as a string, while Excel's Text gives the cell as
                ' displayed, with its number format.
                Return CStr(Value)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        ''' <summary>
        ''' Cells(r, c) counts from the range's first cell.
        ''' </summary>
        Public ReadOnly Property Cells(ByVal Row As Object, ByVal Column As Object) As Range
            Get
                Return New Range(Sheet, R1 + CInt(Row) - 1, C1 + CInt(Column) - 1, R1 + CInt(Row) - 1, C1 + CInt(Column) - 1)
            End Get
        End Property

        Public ReadOnly Property Rows As Lines
            Get
                Return New Lines(Me, R2 - R1 + 1)
            End Get
        End Property

        Public ReadOnly Property Columns As Lines
            Get
                Return New Lines(Me, C2 - C1 + 1)
            End Get
        End Property

        Public Sub [Select]()
            Sheet.Activate()
            Sheet.Application.Selection = Me
        End Sub

        Public Sub Activate()
            Sheet.Activate()
        End Sub

        Friend Sub ForEachCell(ByVal Action As Action(Of Cell))
            SyncLock Application.Gate
                For r As Integer = R1 To R2
                    For c As Integer = C1 To C2
                        Action(Sheet.GetCell(r, c))
                    Next
                Next
            End SyncLock
        End Sub
    End Class

    Public Class Lines
        Private ReadOnly Owner As Range

        Friend Sub New(ByVal Owner As Range, ByVal Count As Integer)
            Me.Owner = Owner
            Me.Count = Count
        End Sub

        Public ReadOnly Property Count As Integer

        ''' <summary>
        ''' Column widths follow the contents when the workbook is written.
        ''' </summary>
        Public Sub AutoFit()
            SyncLock Application.Gate
                ' Rows.AutoFit and Columns.AutoFit both end up widening every column of the sheet,
                ' while Excel fits only the lines of the range, and for rows it fits their
                ' heights.
                Owner.Sheet.AutoFit = True
                Owner.Sheet.Book.Dirty = True
            End SyncLock
        End Sub
    End Class

    Public Class Interior
        Private ReadOnly Owner As Range

        Friend Sub New(ByVal Owner As Range)
            Me.Owner = Owner
        End Sub

        ''' <summary>
        ''' Excel's palette index (1 to 56).
        ''' </summary>
        Public Property ColorIndex As Object
            Get
                ' Reading this creates the cell and marks the workbook changed, so the next write
                ' includes it; reading in Excel changes nothing.
                Return Owner.Sheet.GetCell(Owner.R1, Owner.C1).ColorIndex
            End Get
            Set(value As Object)
                Owner.ForEachCell(Sub(c) c.ColorIndex = CInt(value))
            End Set
        End Property
    End Class

    Public Class Font
        Private ReadOnly Owner As Range

        Friend Sub New(ByVal Owner As Range)
            Me.Owner = Owner
        End Sub

        Public Property Bold As Object
            Get
                Return Owner.Sheet.GetCell(Owner.R1, Owner.C1).Bold
            End Get
            Set(value As Object)
                Owner.ForEachCell(Sub(c) c.Bold = CBool(value))
            End Set
        End Property

        Public Property Size As Object
            Get
                Return Owner.Sheet.GetCell(Owner.R1, Owner.C1).Size
            End Get
            Set(value As Object)
                Owner.ForEachCell(Sub(c) c.Size = CDbl(value))
            End Set
        End Property
    End Class

End Namespace
