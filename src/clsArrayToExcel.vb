''' <summary>
''' Drives a visible Excel instance through COM interop to write tabular data into a new workbook.
''' The constructor starts Excel, and AddWorkbook creates the workbook that every later call works
''' on. InsertCaption, InsertArray, Formatting and RenameWorksheet then address its sheets by a
''' 1-based index that IsIndexWorksheetOK checks first. When these four fail inside their checks or
''' Try blocks, they return False and leave a German message in ErrorMessage instead of throwing. A
''' typical order is AddWorkbook, then InsertCaption on the header row, then InsertArray on the rows
''' below it, and last Formatting, because Formatting fits column widths to the block the data
''' already fills.
''' </summary>
Public Class clsArrayToExcel

    ''' <summary>
    ''' The one Excel instance started in New; AddWorkbook reads and restores its
    ''' SheetsInNewWorkbook setting around each new workbook.
    ''' </summary>
    Private _excApp As Microsoft.Office.Interop.Excel.Application
    ''' <summary>
    ''' Workbook made by the latest AddWorkbook call; it stays Nothing until then, which makes
    ''' IsIndexWorksheetOK reject every index.
    ''' </summary>
    Private _wb As Microsoft.Office.Interop.Excel.Workbook
    ''' <summary>
    ''' Excel's last column (XFD); computed end columns are capped here so a wider array never
    ''' addresses a cell beyond the sheet.
    ''' </summary>
    Private Const _cMaxColumns As Integer = 16384       'Add 16384 as max. number of columns
    Private Const _cFirstColumn As Integer = 1          'Begin with first column

    Private Const _cPercent As String = "%"
    Private Const _cErrorExcelNotStartet As String = "Microsoft Excel konnte nicht gestartet werden."
    Private Const _cErrorTransferData As String = "Fehler beim Übertragen der Daten nach Micosoft Excel:"
    ''' <summary>
    ''' The percent sign is the _cPercent placeholder, replaced by the requested sheet index, so
    ''' index 4 puts 4 in its place.
    ''' </summary>
    Private Const _cErrorNoWorksheet As String = "Das %. Tabellenblatt existiert nicht."
    Private Const _cErrorRenamingWorksheet As String = "Das Tabellenblatt % konnte nicht umbenannt werden."

    ''' <summary>
    ''' Text of the latest failure; InsertCaption clears it at its start.
    ''' </summary>
    Dim _ErrorMessage As String

    Public ReadOnly Property ErrorMessage As String
        Get
            ErrorMessage = _ErrorMessage
        End Get
    End Property

    Public Sub New()

        Try
            ' Any interop failure while creating the instance is replaced by one fixed message, so
            ' the original exception text does not reach the caller.
            _excApp = New Microsoft.Office.Interop.Excel.Application
            With _excApp
                .Visible = True
            End With
        Catch ex As Exception
            Throw New Exception(_cErrorExcelNotStartet)
        End Try

    End Sub

    ''' <summary>
    ''' Each call replaces _wb, so later calls work only on the newest workbook while earlier ones
    ''' stay open in Excel.
    ''' </summary>
    Public Sub AddWorkbook(Optional ByVal CountWorksheets As Integer = 1)

        Dim SheetsInNewWorkbook As Integer

        ' The current setting is saved here and written back right after Workbooks.Add, so the
        ' change affects only this one workbook.
        SheetsInNewWorkbook = _excApp.SheetsInNewWorkbook

        ' With the default argument the workbook gets one sheet; with 3 it gets sheets 1 to 3.
        If CountWorksheets = 0 Then CountWorksheets = 1

        With _excApp

            'Angeforderte Anzahl von neuen Tabellenblättern einstellen
            .SheetsInNewWorkbook = CountWorksheets

            'Mappe mit der angeforderten Anzahl von Tabellenblättern hinzufügen
            _wb = .Workbooks.Add()

            'Eingestellte Anzahl von neuen Tabellenblättern auf _
            'den ursprünglichen Wert einstellen
            .SheetsInNewWorkbook = SheetsInNewWorkbook

        End With

    End Sub

    ''' <summary>
    ''' Writes Headers into a single row starting at column 1. Row 0 is taken as row 1, as in
    ''' InsertArray and Formatting.
    ''' </summary>
    Public Function InsertCaption(ByVal IndexWorksheet As Integer, ByVal FirstRow As Integer, ByRef Headers() As String) As Boolean

        Dim Successful As Boolean = True
        Dim LastColumn As Integer
        Dim ws As Microsoft.Office.Interop.Excel.Worksheet

        ' Cleared first so that a successful call leaves ErrorMessage empty.
        _ErrorMessage = Nothing

        'Prüfen, ob das Tabellenblatt existiert
        If IsIndexWorksheetOK(IndexWorksheet) Then

            ' Headers is zero-based, so the upper bound plus one is the end column: three headers
            ' (0 to 2) fill columns 1 to 3 of the row.
            LastColumn = Headers.GetUpperBound(0) + 1
            ' A longer header array is cut at _cMaxColumns, and Excel then writes only as many
            ' values as the range has cells.
            If LastColumn > _cMaxColumns Then

                LastColumn = _cMaxColumns

            End If

            If FirstRow = 0 Then FirstRow = 1


            Try

                With _wb
                    ws = CType(.Worksheets.Item(IndexWorksheet), Microsoft.Office.Interop.Excel.Worksheet)
                    With ws
                        ' A one-dimensional array assigned to a single-row range fills it left to
                        ' right; Missing.Value stands for the omitted data-type argument of the
                        ' parameterized Value property.
                        .Range(.Cells.Item(FirstRow, _cFirstColumn), .Cells.Item(FirstRow, LastColumn)).Value(System.Reflection.Missing.Value) = Headers
                    End With
                End With

            Catch ex As Exception

                Successful = False
                ' Excel's own message follows the fixed transfer text after a line break.
                _ErrorMessage = _cErrorTransferData & System.Environment.NewLine & ex.Message

            End Try
        Else

            'Tabellenblatt existiert nicht
            Successful = False

            'Fehlermeldung generieren
            _ErrorMessage = _cErrorNoWorksheet.Replace(_cPercent, IndexWorksheet.ToString)

        End If

        Return Successful

    End Function

    ''' <summary>
    ''' Values must be a two-dimensional array with rows in the first dimension and columns in the
    ''' second, read late-bound through Object. Its bounds are read before the Try, so a Nothing or
    ''' one-dimensional argument raises an exception to the caller instead of returning False.
    ''' </summary>
    Public Function InsertArray(ByVal IndexWorksheet As Integer, ByVal FirstRow As Integer, ByVal Values As Object) As Boolean

        Dim Successful As Boolean = True
        Dim LastColumn As Integer
        Dim ws As Microsoft.Office.Interop.Excel.Worksheet

        'Prüfen, ob das Tabellenblatt existiert
        If IsIndexWorksheetOK(IndexWorksheet) Then

            LastColumn = Values.GetUpperBound(1) + 1
            If LastColumn > _cMaxColumns Then

                LastColumn = _cMaxColumns

            End If

            If FirstRow = 0 Then FirstRow = 1

            Try
                With _wb
                    ws = CType(.Worksheets.Item(IndexWorksheet), Microsoft.Office.Interop.Excel.Worksheet)
                    With ws
                        ' For a zero-based array, rows run from FirstRow to FirstRow plus the
                        ' first upper bound, so a (0 To 9, 0 To 3) array at FirstRow 2 fills
                        ' A2:D11.
                        .Range(.Cells.Item(FirstRow, _cFirstColumn), _
                               .Cells.Item(FirstRow + Values.GetUpperBound(0), LastColumn)).Value(System.Reflection.Missing.Value) = _
                               Values
                    End With
                End With


            Catch ex As Exception

                Successful = False
                _ErrorMessage = _cErrorTransferData & System.Environment.NewLine & ex.Message

            End Try

        Else

            'Tabellenblatt existiert nicht
            Successful = False

            'Fehlermeldung generieren
            _ErrorMessage = _cErrorNoWorksheet.Replace(_cPercent, IndexWorksheet.ToString)

        End If

        Return Successful

    End Function

    ''' <summary>
    ''' LastColumn is used as given, without the _cMaxColumns cap; when it equals the header count
    ''' passed to InsertCaption, exactly the caption cells turn bold.
    ''' </summary>
    Public Function Formatting(ByVal IndexWorksheet As Integer, ByVal FirstRow As Integer, ByVal LastColumn As Integer) As Boolean

        Dim Successful As Boolean = True
        Dim rng As Microsoft.Office.Interop.Excel.Range
        Dim ws As Microsoft.Office.Interop.Excel.Worksheet

        'Prüfen, ob das Tabellenblatt existiert
        If IsIndexWorksheetOK(IndexWorksheet) Then

            If FirstRow = 0 Then FirstRow = 1

            ' After bolding, widths are fitted over the CurrentRegion around the first caption
            ' cell, the block of adjacent non-empty cells, so only data already written and
            ' touching the header row affects them.
            Try

                With _wb
                    ws = CType(.Worksheets.Item(IndexWorksheet), Microsoft.Office.Interop.Excel.Worksheet)
                    With ws
                        rng = .Range(.Cells.Item(FirstRow, _cFirstColumn), _
                               .Cells.Item(FirstRow, LastColumn))
                    End With
                End With


                'Fettformatierung der Kopfzeilen
                With rng
                    .Font.Bold = True
                End With

                'Spaltenbreiten
                ws.Cells.Item(FirstRow, _cFirstColumn).CurrentRegion.columns.autofit()

            Catch ex As Exception

                Successful = False
                _ErrorMessage = _cErrorTransferData & System.Environment.NewLine & ex.Message

            End Try

        Else

            'Tabellenblatt existiert nicht
            Successful = False

            'Fehlermeldung generieren
            _ErrorMessage = _cErrorNoWorksheet.Replace(_cPercent, IndexWorksheet.ToString)

        End If

        Return Successful

    End Function

    Public Function RenameWorksheet(ByVal IndexWorksheet As Integer, ByVal NewWorksheetName As String) As Boolean

        Dim Successful As Boolean = True

        If IsIndexWorksheetOK(IndexWorksheet) Then

            ' A failed rename leaves the sheet's old name in place, and that old name is what the
            ' error message shows instead of the percent sign.
            Try

                With _wb
                    ' Excel refuses names it does not accept, such as one another sheet of the
                    ' workbook already uses; that raises here and becomes a False result.
                    .Worksheets(IndexWorksheet).name = NewWorksheetName
                End With

            Catch ex As Exception

                'Umbenennen des Tabellenblatts fehlgeschlagen
                Successful = False

                'Fehlermeldung generieren
                _ErrorMessage = _cErrorRenamingWorksheet.Replace(_cPercent, _wb.Worksheets(IndexWorksheet).name)

            End Try
        Else

            'Tabellenblatt existiert nicht
            Successful = False

            'Fehlermeldung generieren
            _ErrorMessage = _cErrorNoWorksheet.Replace(_cPercent, IndexWorksheet.ToString)

        End If

        Return Successful

    End Function

    ''' <summary>
    ''' Returns False when no workbook was added yet. Sheets count from 1: with 3 sheets, indexes 1
    ''' to 3 pass.
    ''' </summary>
    Private Function IsIndexWorksheetOK(ByVal IndexWorksheet As Integer) As Boolean

        IsIndexWorksheetOK = True

        'Existiert das Tabellenblatt
        If Not _wb Is Nothing Then

            ' Worksheets.Count is the upper limit because every caller looks the sheet up in this
            ' same Worksheets collection.
            If IndexWorksheet < 1 OrElse IndexWorksheet > _wb.Worksheets.Count Then IsIndexWorksheetOK = False

        Else

            IsIndexWorksheetOK = False

        End If

    End Function

End Class
