''' <summary>
''' Builds an Excel workbook of mailing recipients. The constructor creates a clsArrayToExcel
''' instance and adds a workbook with the requested number of worksheets. Each export method then
''' fills one worksheet. An export runs its SQL statement against the database named by
''' AccessDatabase, copies the rows into the shared two-dimensional _arrValues array, and passes a
''' caption row and that array to clsArrayToExcel. The column layout depends on Adressenart, so
''' Adressenart, AccessDatabase and the matching SQL property must be set before exporting. Export
''' failures come back as a False result with the text in ErrorMessage rather than as exceptions.
''' </summary>
Public Class ExportExcel


#Region "Declarations"
    Private _exc As clsArrayToExcel
    ''' <summary>
    ''' Holds the rows of the last query, one array row per record and one array column per
    ''' worksheet column. Each Get method that finds rows ReDims it, so it holds the data of the
    ''' most recent query that returned rows, and the export methods read it right after.
    ''' </summary>
    Private _arrValues(0, 0) As String
    ''' <summary>
    ''' Caption row; data rows are inserted starting one row below, at row 2.
    ''' </summary>
    Private Const _cFirstRow As Integer = 1
    Private Const _cParamID As String = "@ID"
    Private Const _cColumnOrganization As String = "Firma/Organisation"
    Private Const _cColumnPersonInOrganization As String = "Kontaktperson"
    ''' <summary>
    ''' Also used as the field name read from query rows, so both queries must return a column with
    ''' this exact name unless Adressenart is Firma.
    ''' </summary>
    Private Const _cColumnPerson As String = "Person"
    Private Const _cColumnAddress As String = "PLZ/Ort"
    Private Const _cColumnEmail As String = "E-Mail"
    Private Const _cColumnSalutation As String = "Anredeformel"
    Private Const _cColumnReason As String = "Grund"
    Private Const _cErrorSqlCommand As String = "Fehler beim Lesen der SQL-Abfrage"
    ''' <summary>
    ''' Prefix for OleDb errors raised while filling the DataTable; the provider message follows on
    ''' a new line.
    ''' </summary>
    Private Const _cErrorReadRecipients As String = "Fehler beim Lesen der Empfänger"
    ''' <summary>
    ''' Text used for OleDb errors at connection level; the provider's own message is not appended.
    ''' </summary>
    Private Const _cErrorConnection As String = "Fehler beim Aufbau der Verbindung zu Datenbank"
#End Region

#Region "Properties"

    ''' <summary>
    ''' Number of worksheets passed to AddWorkbook. It is only read during construction, so changing
    ''' it afterwards does not change the workbook.
    ''' </summary>
    Private _RequiredWorksheets As Integer
    Public Property RequiredWorksheets() As Integer
        Get
            Return _RequiredWorksheets
        End Get
        Set(ByVal value As Integer)
            _RequiredWorksheets = value
        End Set
    End Property

    Private _SerienbriefID As Integer
    Public Property SerienbriefID() As Integer
        Get
            Return _SerienbriefID
        End Get
        Set(ByVal value As Integer)
            _SerienbriefID = value
        End Set
    End Property

    ''' <summary>
    ''' Turned into a connection string by clsFunctions.GetConnectionString at the start of each Get
    ''' method.
    ''' </summary>
    Private _AccessDatabase As String
    ''' <summary>
    ''' Liefert die zu verwendete Adressdatenbank
    ''' </summary>
    Public WriteOnly Property AccessDatabase() As String
        Set(ByVal value As String)
            _AccessDatabase = value
        End Set
    End Property

    ''' <summary>
    ''' Chooses both the caption set and the array width. It is compared with ToUpper in Select Case
    ''' and case-insensitively with String.Compare. A Nothing value makes an export return False
    ''' once its query has found rows, because ToUpper is then called on it.
    ''' </summary>
    Private _Adressenart As String
    ''' <summary>
    ''' Liefert die zu verwendende Adressenart
    ''' </summary>
    Public Property Adressenart() As String
        Get
            Return _Adressenart
        End Get
        Set(ByVal value As String)
            _Adressenart = value
        End Set
    End Property


    ''' <summary>
    ''' Query for the included recipients. If it is empty, GetRecipients returns 0 and
    ''' ExportRecipients succeeds without writing. Its result must supply Person (except for Firma),
    ''' PLZ_Ort, Firma (except for Privat), Email and Grussformel.
    ''' </summary>
    Private _SQLCommand As String
    ''' <summary>
    ''' Auszuführendes SQL-Kommando
    ''' </summary>
    Public Property SQLCommand() As String
        Get
            Return _SQLCommand
        End Get
        Set(ByVal value As String)
            _SQLCommand = value
        End Set
    End Property


    ''' <summary>
    ''' Query for the excluded recipients. It needs the same fields except Grussformel, plus
    ''' KPSperre and ADRSperre, which are converted with CBool.
    ''' </summary>
    Private _SQLCommandExclusion As String
    ''' <summary>
    ''' Auszuführendes SQL-Kommando: Ausgeschlossene Adressen
    ''' </summary>
    Public Property SQLCommandExclusion() As String
        Get
            Return _SQLCommandExclusion
        End Get
        Set(ByVal value As String)
            _SQLCommandExclusion = value
        End Set
    End Property


    ''' <summary>
    ''' Set only when an export fails. A later successful export does not clear it, so it should be
    ''' read only after a False result.
    ''' </summary>
    Private _ErrorMessage As String
    Public ReadOnly Property ErrorMessage() As String
        Get
            Return _ErrorMessage
        End Get
    End Property
#End Region

#Region "Constructor"

    ''' <summary>
    ''' Klassen-Konstruktor
    ''' </summary>
    ''' <remarks>Hier wird die Instanz von clsArrayToExcel erstellt</remarks>
    Public Sub New()

        ' Default of one worksheet. Each export writes to whatever worksheet index the caller
        ' passes.
        _RequiredWorksheets = 1
        CreateInstance()
    End Sub

    ''' <summary>
    ''' Klassen-Konstruktor mit Workbooks
    ''' </summary>
    ''' <remarks>Mit diesem Konstuktor kann die Anzahl Worksheets übergeben werden.</remarks>
    Public Sub New(ByVal RequiredWorksheets As Integer)

        _RequiredWorksheets = RequiredWorksheets
        CreateInstance()
    End Sub

    ''' <summary>
    ''' Called by both constructors after _RequiredWorksheets is assigned, because AddWorkbook reads
    ''' it. Any failure is rethrown as a plain Exception carrying only the original message, so
    ''' unlike the exports, construction can throw.
    ''' </summary>
    Private Sub CreateInstance()

        Try
            'clsArrayToExcel Instanz bilden
            _exc = New clsArrayToExcel

            'mit dieser Methode wird ein Workbook erstellt.
            With _exc
                .AddWorkbook(_RequiredWorksheets)
            End With
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Berücksichtigte Empfänger nachdem Druckauftrag-ID in Excel abspeichern
    ''' </summary>
    ''' <param name="IndexWorksheet">Index des Worksheets</param>
    Public Function ExportRecipients(ByVal IndexWorksheet As Integer) As Boolean

        ' Caption sets per address type. Their lengths (5, 4, 4) equal the array widths
        ' GetRecipients produces (Columns + 1), so each caption sits above its data column.
        Dim _arrCaption() As String, _
        Adressen_GS_PS() As String = {_cColumnOrganization, _cColumnPersonInOrganization, _cColumnAddress, _cColumnEmail, _cColumnSalutation}, _
        Adressen_FI() As String = {_cColumnOrganization, _cColumnAddress, _cColumnEmail, _cColumnSalutation}, _
        Adressen_PR() As String = {_cColumnPerson, _cColumnAddress, _cColumnEmail, _cColumnSalutation}
        ' Starts True, so zero rows, including an empty SQLCommand, counts as success and leaves
        ' the worksheet unnamed and empty.
        Dim bRet As Boolean = True
        Try
            ' Must run before the insert because it fills _arrValues. Any exception it raises
            ' lands in the Catch below and becomes False plus ErrorMessage.
            If (GetRecipients() > 0) Then
                ' Branches the same way as the width selection in GetRecipients, which keeps
                ' caption count and array width in step.
                Select Case _Adressenart.ToUpper

                    Case pcGeschaeftlich, pcPersoenlich
                        _arrCaption = Adressen_GS_PS

                    Case pcFirma
                        _arrCaption = Adressen_FI

                    Case Else
                        _arrCaption = Adressen_PR
                End Select

                With _exc
                    .RenameWorksheet(IndexWorksheet, "Berücksichtigt")

                    'Legt die Kopfzeile fest / wichtig: Liste comma-separiert übergeben
                    bRet = .InsertCaption(IndexWorksheet, _cFirstRow, _arrCaption)
                    If (bRet = True) Then
                        ' Data goes directly under the caption, at row _cFirstRow + 1 = 2.
                        bRet = .InsertArray(IndexWorksheet, _cFirstRow + 1, _arrValues)
                    End If

                    If (bRet = True) Then
                        ' Column count is the array's second upper bound plus one, e.g. 4 + 1 = 5
                        ' for business or personal addresses. The return value is not assigned, so
                        ' bRet keeps the result of the inserts.
                        .Formatting( _
                                IndexWorksheet, _
                                _cFirstRow, _
                                _arrValues.GetUpperBound(1) + 1 _
                                )
                    End If


                    ' Takes clsArrayToExcel's own message when the caption or data insert reported
                    ' False.
                    If (bRet = False) Then
                        _ErrorMessage = .ErrorMessage
                    End If
                End With
            End If
        Catch ex As Exception
            ' Catches exceptions from GetRecipients, which already carry the German error
            ' prefixes, as well as errors from the worksheet calls.
            bRet = False
            _ErrorMessage = ex.Message
        End Try

        Return bRet

    End Function


    ''' <summary>
    ''' Ausgeschlossene Empfänger und Grund in Excel abspeichern
    ''' </summary>
    Public Function ExportExcludedRecipients(ByVal IndexWorksheet As Integer) As Boolean

        ' Same layouts as in ExportRecipients, with the reason column in the last position instead
        ' of the salutation.
        Dim _arrCaption() As String, _
        Adressen_GS_PS() As String = {_cColumnOrganization, _cColumnPersonInOrganization, _cColumnAddress, _cColumnEmail, _cColumnReason}, _
        Adressen_FI() As String = {_cColumnOrganization, _cColumnAddress, _cColumnEmail, _cColumnReason}, _
        Adressen_PR() As String = {_cColumnPerson, _cColumnAddress, _cColumnEmail, _cColumnReason}
        Dim bRet As Boolean = True

        Try
            ' Fills _arrValues with excluded rows, overwriting any included rows exported before.
            ' The included export must therefore finish before this one runs.
            If (GetExcludedRecipients() > 0) Then
                Select Case _Adressenart.ToUpper

                    Case pcGeschaeftlich, pcPersoenlich
                        _arrCaption = Adressen_GS_PS

                    Case pcFirma
                        _arrCaption = Adressen_FI

                    Case Else
                        _arrCaption = Adressen_PR
                End Select

                With _exc
                    .RenameWorksheet(IndexWorksheet, "Unberücksichtigt")

                    'Legt die Kopfzeile fest / wichtig: Liste comma-separiert übergeben
                    bRet = .InsertCaption(IndexWorksheet, _cFirstRow, _arrCaption)
                    If (bRet = True) Then
                        bRet = .InsertArray(IndexWorksheet, _cFirstRow + 1, _arrValues)
                    End If


                    If (bRet = True) Then
                        ' Here a False from Formatting also fails the export and triggers the
                        ' message copy below.
                        bRet = .Formatting( _
                                IndexWorksheet, _
                                _cFirstRow, _
                                _arrValues.GetUpperBound(1) + 1 _
                                )
                    End If

                    If (bRet = False) Then
                        _ErrorMessage = .ErrorMessage
                    End If
                End With
            End If
        Catch ex As Exception
            bRet = False
            _ErrorMessage = ex.Message
        End Try

        Return bRet
    End Function


    ''' <summary>
    ''' Alle selektierten Empfänger gemäss Seriendruckempfänger
    ''' </summary>
    Private Function GetRecipients() As Integer

        ' Both variables are Integer. Rows keeps its default 0 when SQLCommand is empty, and that
        ' 0 is then returned.
        Dim Rows, _
        Columns As Integer
        Dim dr As DataRow
        Dim dt As DataTable
        Dim strConnectionString As String = clsFunctions.GetConnectionString(_AccessDatabase)

        'Initialisieren
        Columns = 0
        dt = New DataTable


        ' The Using block disposes the connection even when one of the Catch blocks rethrows.
        Using cx As New OleDb.OleDbConnection(strConnectionString)

            Try
                cx.Open()

                'Nur fortfahren wenn SQL-Kommando übergeben wird.
                If (Not (String.IsNullOrEmpty(_SQLCommand))) Then

                    'Adapter zum Ausführen des SQL-Kommando
                    Using da As New OleDb.OleDbDataAdapter(_SQLCommand, cx)
                        Try
                            ' Fill opens no new connection here because cx is already open, and it
                            ' appends every result row to dt.
                            da.Fill(dt)
                            Rows = dt.Rows.Count
                            If (Rows > 0) Then

                                ' Columns is the highest column index, not the count. Example: 10
                                ' business rows give Columns = 4 and _arrValues(9, 4), with
                                ' columns 0 to 4.
                                Select Case _Adressenart.ToUpper
                                    Case pcGeschaeftlich, pcPersoenlich
                                        Columns = 4
                                    Case Else
                                        Columns = 3
                                End Select
                                ReDim _arrValues(dt.Rows.Count - 1, Columns)
                                For i As Integer = 0 To Rows - 1
                                    dr = dt.Rows(i)

                                    'Kontaktperson nur in Grosssendung und Privat (in Firma ist das Herr/Frau Feld nicht ausgefülllt) & nicht bei Fi Filtern.
                                    If (String.Compare(_Adressenart, pcFirma, True) <> 0) Then
                                        ' A DBNull person leaves the cell as Nothing. The same
                                        ' applies to every field guarded below.
                                        If Not (dr(_cColumnPerson) Is (DBNull.Value)) Then

                                            'Bei Privat den Vornamen NAchnamen in erste Spalte
                                            If (String.Compare(_Adressenart, pcPrivat, True) = 0) Then
                                                ' For Privat, column 0 holds the person, because the
                                                ' Firma branch below is skipped for Privat.
                                                _arrValues(i, 0) = dr(_cColumnPerson).ToString
                                            Else
                                                'Bei Firma und GS Vorname Nachname in zweite Spalte
                                                _arrValues(i, 1) = dr(_cColumnPerson).ToString
                                            End If

                                        End If
                                    End If

                                    'Anschrift in drittletzten Spalte
                                    If (Not (dr("PLZ_Ort") Is (DBNull.Value))) Then
                                        ' Indexed from the end. With Columns = 4 the postal
                                        ' code/city goes to column 2, and with Columns = 3 to
                                        ' column 1.
                                        _arrValues(i, Columns - 2) = dr("PLZ_Ort").ToString
                                    End If


                                    'Firma/Organisation nur in Firma und GS in erste Spalte
                                    If (String.Compare(_Adressenart, pcPrivat, True) <> 0) Then
                                        If Not (dr("Firma") Is (DBNull.Value)) Then
                                            ' Company in column 0 for every type except Privat.
                                            _arrValues(i, 0) = dr("Firma").ToString
                                        End If
                                    End If

                                    'E-Mail-Adresse in zweitletzten Spalte
                                    If (Not (dr("Email") Is (DBNull.Value))) Then
                                        ' E-mail in column 3 (Columns 4) or column 2 (Columns 3).
                                        _arrValues(i, Columns - 1) = dr("Email").ToString
                                    End If

                                    'Grussformel in letzten Spalte
                                    'Anredeformel in letzten Spalte
                                    If (Not (dr("Grussformel") Is (DBNull.Value))) Then
                                        ' Salutation always in the highest index, matching the
                                        ' last caption.
                                        _arrValues(i, Columns) = dr("Grussformel").ToString
                                    End If

                                Next
                            End If

                        Catch ex As OleDb.OleDbException

                            ' Read errors get a fixed prefix plus the provider message. The outer
                            ' generic Catch then rethrows that text unchanged, since it is no
                            ' longer an OleDbException.
                            Throw New Exception(_cErrorReadRecipients + Environment.NewLine + ex.Message)

                        Catch ex As Exception
                            Throw New Exception(ex.Message)
                        End Try
                    End Using
                End If
                'Ansonsten tue nichts, da Sql leer

                cx.Close()

            Catch ex As OleDb.OleDbException
                ' Only errors from Open or Close arrive here as OleDbException, because the inner
                ' block already converts its own.
                Throw New Exception(_cErrorConnection + Environment.NewLine)
            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try

        End Using

        ' The caller uses this count only to decide whether to write the worksheet.
        Return Rows

    End Function


    ''' <summary>
    ''' Alle Ausgeschlossenen Empfänger mit Grund ausgeben
    ''' </summary>
    ''' <remarks>Mit automatischem Schliessen wenn Dispose</remarks>
    Private Function GetExcludedRecipients() As Integer

        ' Structured like GetRecipients, but it builds a reason text instead of the salutation.
        Dim Rows, _
        Columns As Integer
        Dim dr As DataRow
        Dim dt As DataTable
        Dim strReason As String


        Dim strConnectionString As String = clsFunctions.GetConnectionString(_AccessDatabase)

        'Initialisieren
        Columns = 0
        dt = New DataTable
        ' strReason is also reset for every row below, so reasons never carry over from one
        ' recipient to the next.
        strReason = String.Empty


        Using cx As New OleDb.OleDbConnection(strConnectionString)

            Try
                cx.Open()

                If (Not (String.IsNullOrEmpty(_SQLCommandExclusion))) Then

                    Using da As New OleDb.OleDbDataAdapter(_SQLCommandExclusion, cx)
                        Try
                            da.Fill(dt)
                            Rows = dt.Rows.Count
                            If (Rows > 0) Then

                                Select Case _Adressenart.ToUpper
                                    Case pcGeschaeftlich, pcPersoenlich
                                        Columns = 4
                                    Case Else
                                        Columns = 3
                                End Select
                                ReDim _arrValues(dt.Rows.Count - 1, Columns)
                                For i As Integer = 0 To Rows - 1
                                    strReason = String.Empty
                                    dr = dt.Rows(i)
                                    'Kontaktperson nur in Grosssendung und Privat (in Firma ist das Herr/Frau Feld nicht ausgefülllt) & nicht bei Fi Filtern.
                                    If (String.Compare(_Adressenart, pcFirma, True) <> 0) Then
                                        ' KPSperre is checked only inside this guard, i.e. only
                                        ' for rows with a person and an address type other than
                                        ' Firma.
                                        If Not (dr(_cColumnPerson) Is (DBNull.Value)) Then
                                            'Bei Privat den Vornamen NAchnamen in erste Spalte
                                            If (String.Compare(_Adressenart, pcPrivat, True) = 0) Then
                                                _arrValues(i, 0) = dr(_cColumnPerson).ToString
                                            Else
                                                'Bei Firma und GS Vorname Nachname in zweite Spalte
                                                _arrValues(i, 1) = dr(_cColumnPerson).ToString
                                            End If

                                            'Vermerke
                                            If (CBool(dr("KPSperre"))) Then
                                                ' Each reason is appended to the accumulated text
                                                ' after it passes through clsFunctions.AddSemicolon.
                                                ' A row can list several reasons, e.g. a blocked
                                                ' contact person together with a missing e-mail
                                                ' address.
                                                strReason = clsFunctions.AddSemicolon(strReason) + "Kontaktperson gesperrt"
                                            End If
                                        End If
                                    End If

                                    'Anschrift in DRITT-letzten Spalte
                                    If (Not (dr("PLZ_Ort") Is (DBNull.Value))) Then
                                        ' Same end-relative position as in GetRecipients: column 2
                                        ' or 1.
                                        _arrValues(i, Columns - 2) = dr("PLZ_Ort").ToString
                                    End If

                                    'Firma/Organisation
                                    If (String.Compare(_Adressenart, pcPrivat, True) <> 0) Then
                                        If Not (dr("Firma") Is (DBNull.Value)) Then
                                            _arrValues(i, 0) = dr("Firma").ToString
                                        End If

                                        'Vermerke: Adresssperre
                                        If (CBool(dr("ADRSperre"))) Then
                                            strReason = clsFunctions.AddSemicolon(strReason) + "Adresse gesperrt"
                                        End If

                                    End If

                                    'EMail-Adresse
                                    If (dr("Email") Is (DBNull.Value)) Then
                                        'Vermerke: kein E-Mail vorhanden
                                        strReason = clsFunctions.AddSemicolon(strReason) + "E-Mail-Adresse fehlt"
                                    Else
                                        'Adressteil
                                        _arrValues(i, Columns - 1) = dr("Email").ToString
                                    End If

                                    'Begründung in letzter Spalte
                                    _arrValues(i, Columns) = strReason
                                Next
                            End If

                        Catch ex As OleDb.OleDbException

                            ' Same message shaping as in GetRecipients: a fixed prefix, then the
                            ' provider text.
                            Throw New Exception(_cErrorReadRecipients + Environment.NewLine + ex.Message)

                        Catch ex As Exception
                            Throw New Exception(ex.Message)
                        End Try
                    End Using

                End If

            Catch ex As OleDb.OleDbException
                ' Only connection-level OleDb errors reach this handler, and their provider
                ' message is dropped.
                Throw New Exception(_cErrorConnection + Environment.NewLine)
            Catch ex As Exception
                Throw New Exception(ex.Message)

            Finally
                ' Closes the connection on success and on failure. The Using block would dispose
                ' it in any case.
                If (cx.State = ConnectionState.Open) Then
                    cx.Close()
                End If
            End Try

        End Using
        ' Zero when SQLCommandExclusion is empty or returns nothing. ExportExcludedRecipients then
        ' skips the worksheet.
        Return Rows


    End Function

#End Region


End Class
