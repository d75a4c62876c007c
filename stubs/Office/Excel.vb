' Stand-in for Microsoft.Office.Interop.Excel: workbooks, sheets and cell values. Each sheet is
' written as a tab-separated text file "<workbook> - <sheet>.tsv" into the folder that the setting
' EXCEL_FOLDER names, every time its cells or its name change.
Imports System.Text

Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Public Property Visible As Boolean
        Public Property SheetsInNewWorkbook As Integer = 3
        Public ReadOnly Property Workbooks As Workbooks

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub
    End Class

    Public Class Workbooks
        Private Shared _counter As Integer
        Private ReadOnly _app As Application

        Friend Sub New(ByVal app As Application)
            _app = app
        End Sub

        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            Return New Workbook("Mappe" & Threading.Interlocked.Increment(_counter), _app.SheetsInNewWorkbook)
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Name As String
        Public ReadOnly Property Worksheets As Sheets

        Friend Sub New(ByVal name As String, ByVal sheetCount As Integer)
            Me.Name = name
            Worksheets = New Sheets(Me, sheetCount)
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly _sheets As New List(Of Worksheet)

        Friend Sub New(ByVal book As Workbook, ByVal count As Integer)
            For i As Integer = 1 To count
                _sheets.Add(New Worksheet(book, "Tabelle" & i))
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _sheets.Count
            End Get
        End Property

        ''' <summary>Sheets count from 1, as in Excel.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                Return _sheets(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly _book As Workbook
        Private _name As String
        Friend ReadOnly Values As New Dictionary(Of Tuple(Of Integer, Integer), Object)

        Friend Sub New(ByVal book As Workbook, ByVal name As String)
            _book = book
            _name = name
            Cells = New Range(Me, 1, 1, 1048576, 16384)
        End Sub

        Public ReadOnly Property Cells As Range

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                ' Length and forbidden characters are checked, but not whether another sheet of
                ' the book already has the name, which Excel refuses.
                If String.IsNullOrEmpty(value) OrElse value.Length > 31 OrElse value.IndexOfAny("[]:*?/\".ToCharArray()) >= 0 Then
                    Throw New ArgumentException("Ungültiger Name für ein Tabellenblatt: " & value)
                End If
                If File.Exists(FileName) Then File.Delete(FileName)
                _name = value
                If Values.Count > 0 Then Save()
            End Set
        End Property

        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                ' Only Range arguments are accepted; an address string such as "A1", which Excel
                ' allows, fails this cast.
                Dim a As Range = CType(Cell1, Range)
                Dim b As Range = If(Cell2 Is Nothing, a, CType(Cell2, Range))
                Return New Range(Me, Math.Min(a.Row, b.Row), Math.Min(a.Column, b.Column),
                                 Math.Max(a.LastRow, b.LastRow), Math.Max(a.LastColumn, b.LastColumn))
            End Get
        End Property

        Private ReadOnly Property FileName As String
            Get
                Dim folder As String = Environment.GetEnvironmentVariable("EXCEL_FOLDER")
                If String.IsNullOrEmpty(folder) Then folder = Path.Combine(Path.GetTempPath(), "excel")
                Return Path.Combine(folder, _book.Name & " - " & _name & ".tsv")
            End Get
        End Property

        ''' <summary>Writes the used cells, row by row, tab between the columns.</summary>
        Friend Sub Save()
            Dim lastRow As Integer = Values.Keys.Max(Function(k) k.Item1)
            Dim lastCol As Integer = Values.Keys.Max(Function(k) k.Item2)
            Dim text As New StringBuilder
            For r As Integer = 1 To lastRow
                Dim cells As New List(Of String)
                For c As Integer = 1 To lastCol
                    Dim v As Object = Nothing
                    Values.TryGetValue(Tuple.Create(r, c), v)
                    cells.Add(If(v Is Nothing OrElse TypeOf v Is DBNull, "", Convert.ToString(v).Replace(vbTab, " ").Replace(vbCr, " ").Replace(vbLf, " ")))
                Next
                text.AppendLine(String.Join(vbTab, cells))
            Next
            Directory.CreateDirectory(Path.GetDirectoryName(FileName))
            File.WriteAllText(FileName, text.ToString(), Encoding.UTF8)
        End Sub
    End Class

    Public Class Font
        Public Property Bold As Object = False
    End Class

    Public Class Range
        Private ReadOnly _sheet As Worksheet

        Friend Sub New(ByVal sheet As Worksheet, ByVal row As Integer, ByVal column As Integer, ByVal lastRow As Integer, ByVal lastColumn As Integer)
            _sheet = sheet
            Me.Row = row
            Me.Column = column
            Me.LastRow = lastRow
            Me.LastColumn = lastColumn
        End Sub

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Friend ReadOnly Property LastRow As Integer
        Friend ReadOnly Property LastColumn As Integer
        Public ReadOnly Property Font As New Font

        ''' <summary>One cell, counted from the range's top left corner.</summary>
        Public ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Object
            Get
                Dim r As Integer = Row + CInt(RowIndex) - 1
                ' Without a column index the number counts down the first column, whereas Excel
                ' counts a single index across the range's columns and then on to the next row.
                Dim c As Integer = Column + CInt(If(ColumnIndex, 1)) - 1
                Return New Range(_sheet, r, c, r, c)
            End Get
        End Property

        ''' <summary>A single value, or an array: one dimension fills a row, two fill rows and columns.</summary>
        Public Property Value(Optional ByVal RangeValueDataType As Object = Nothing) As Object
            Get
                ' Only the top left cell is read, while Excel returns a two-dimensional array for
                ' a range of several cells.
                Dim v As Object = Nothing
                _sheet.Values.TryGetValue(Tuple.Create(Row, Column), v)
                Return v
            End Get
            Set(ByVal v As Object)
                Dim values As Array = TryCast(v, Array)
                For r As Integer = Row To LastRow
                    For c As Integer = Column To LastColumn
                        Dim cell As Object = v
                        If values IsNot Nothing AndAlso values.Rank = 1 Then
                            ' Cells past the end of the array get Nothing, where Excel writes
                            ' #N/A.
                            cell = If(c - Column < values.Length, values.GetValue(values.GetLowerBound(0) + c - Column), Nothing)
                        ElseIf values IsNot Nothing Then
                            Dim i As Integer = values.GetLowerBound(0) + r - Row
                            Dim j As Integer = values.GetLowerBound(1) + c - Column
                            cell = If(i <= values.GetUpperBound(0) AndAlso j <= values.GetUpperBound(1), values.GetValue(i, j), Nothing)
                        End If
                        _sheet.Values(Tuple.Create(r, c)) = cell
                    Next
                Next
                _sheet.Save()
            End Set
        End Property

        ''' <summary>The block of filled cells around this range's first cell.</summary>
        Public ReadOnly Property CurrentRegion As Range
            Get
                ' The region grows only along this cell's column and row, and a cell written with
                ' Nothing counts as filled; Excel takes the whole block bounded by empty rows and
                ' columns.
                Dim filled As Func(Of Integer, Integer, Boolean) =
                    Function(r, c) _sheet.Values.ContainsKey(Tuple.Create(r, c))
                Dim top As Integer = Row, left As Integer = Column, bottom As Integer = Row, right As Integer = Column
                While top > 1 AndAlso filled(top - 1, left) : top -= 1 : End While
                While left > 1 AndAlso filled(top, left - 1) : left -= 1 : End While
                While filled(bottom + 1, left) : bottom += 1 : End While
                While filled(top, right + 1) : right += 1 : End While
                Return New Range(_sheet, top, left, bottom, right)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return Me
            End Get
        End Property

        ''' <summary>Column widths do not show in a text file: nothing to do.</summary>
        Public Function AutoFit() As Object
            Return True
        End Function
    End Class

End Namespace
