' Runs a step-by-step wizard that sends one prepared Outlook mail to each chosen row of a
' recipient list, which it reads from a database file through OleDb. Next does the work for the
' page being left. Leaving page 1 checks the file, records it in the recently used list and loads
' the stored data sources. Leaving page 2 loads the recipients, checks their addresses and binds
' the grid. Leaving page 3 requires at least one selected row and fills the summary. Every step
' shares one recipient DataTable, and its SendEmail, Duplicate and ErrorInRow columns hold the
' state of each row for the grid, the counters, the filters and clsSendEmail. Finish sends through
' clsSendEmail, whose ItemSend event drives the progress display, and then builds a report mail
' from the counts and times collected on the way.
#Region "Imports"

Imports Microsoft.Office.Interop
Imports System.IO

#End Region

''' <summary>
''' Mail has to be assigned before the form loads, because Load reads its HTML body to decide
''' PersonalSalutation and leaves it False when Mail is Nothing.
''' </summary>
Public Class frmSerienmail

#Region "Constants"

    ' Wizard Pages
    Private Const _cButton As String = "b_"
    ''' <summary>
    ''' Pages are found by name: button "b_" plus the page number inside tlb_sample, and panel "p_"
    ''' plus the number inside p_container, so page 3 uses b_3 and p_3.
    ''' </summary>
    Private Const _cPanel As String = "p_"

    Private Const _cRegKeyDatabase As String = "Datenbank"
    ''' <summary>
    ''' GetRecentUsedFiles reads the numbered registry values from "Datenbank1" to "Datenbank5" over
    ''' this inclusive range.
    ''' </summary>
    Private Const _cFirstIndex As Integer = 1
    Private Const _cLastIndex As Integer = 5
    ''' <summary>
    ''' tc_table must show this tab for CheckDatasource to accept the selection in lboDatasources.
    ''' </summary>
    Private Const _cIndexDatasource As Integer = 0
    ''' <summary>
    ''' Mailing type stored in SbMailingart: GetDatasources lists only data sources with this code,
    ''' and new data sources are created with it.
    ''' </summary>
    Private Const _cCodeEmail As String = "SE"
    ''' <summary>
    ''' Key column of the data-source table: it is the list's ValueMember, and it becomes the
    ''' DataTable primary key so that DeleteFromDataTable can call Rows.Find.
    ''' </summary>
    Private Const _cPrimaryKeySb As String = "SbID"

    ' Fehlermeldungen
    Private Const _cNoAccessFile As String = "Wählen Sie bitte zunächst eine AddressKit-Datenbank aus."
    ''' <summary>
    ''' The % is replaced by the typed path through _cErrorPlaceholder in CheckFile.
    ''' </summary>
    Private Const _cErrorAccessFile As String = "Die AddressKit-Datenbank % existiert nicht."
    Private Const _cErrorPlaceholder As String = "%"
    Private Const _cErrorNoRecords As String = "Es wurden keine Datensätze gefunden."
    Private Const _cErrorNoDatasource As String = "Wählen Sie bitte eine Datenquelle aus."
    Private Const _cErrorNoRecordSelected As String = "Markieren Sie zunächst einen Datensatz."
    Private Const _cErrorNoEmailAddress As String = "Der markierte Datensatz hat keine E-Mail-Adresse."
    Private Const _cErrorNoEmailColumn As String = "In der Datenquelle fehlt die Spalte Email."
    Private Const _cErrorNoSalutationColumn As String = "In der Datenquelle fehlt die Spalte Grussformel."
    Private Const _cErrorNoSelectedRecords As String = "Es wurden keine Empfänger ausgewählt."
    Private Const _cErrorVersand As String = "Folgende Fehler sind aufgetreten:"
    Private Const _cErrorRecordSelectedNotOK As String = "Der ausgewählte Datensatz ist fehlerhaft."
    Private Const _cErrorRecordSelectedNotForSend As String = "Der ausgewählte Datensatz ist vom Versand ausgeschlossen."
    ''' <summary>
    ''' The OleDb exception text is appended after this prefix.
    ''' </summary>
    Private Const _cErrorConnection As String = "Fehler beim Aufbau der Verbindung zur Datenbank: "

    Private Const _cTestmailOK As String = "Die Test-E-Mail wurde versandt."

    Private Const _cVersand As String = "Versenden von Serien-E-Mails"
    Private Const _cTestrun As String = "Prüflauf: "

    Private Const _cTesting As String = "&Prüfen"
    Private Const _cSending As String = "&Versenden"

    Private Const _cRegExNumber As String = "\d+"
    ''' <summary>
    ''' SendEmail, Duplicate and ErrorInRow are constant columns added to the recipient query. Code
    ''' here writes -1 for true and 0 for false in them, and the row filters test IN (1, -1). Email
    ''' and Grussformel must come from the data source itself.
    ''' </summary>
    Private Const _cColumnVersenden As String = "SendEmail"
    Private Const _cEmailColumn As String = "Email"
    Private Const _cColumnDuplikat As String = "Duplicate"
    Private Const _cColumnError As String = "ErrorInRow"
    Private Const _cColumnNameID As String = "ID"
    Private Const _cColumnNameSalutation As String = "Grussformel"

    Private Const _cRegistryDatabase As String = "Datenbank"
    ''' <summary>
    ''' The recently used list of database paths holds at most this many entries.
    ''' </summary>
    Private Const _cMaxEntriesRegistry As Integer = 5
    ''' <summary>
    ''' OpenFileDialog filter: one description, then two wildcard patterns separated by a semicolon.
    ''' </summary>
    Private Const _cFilterAccessFiles As String = "AddressKit-Datenbanken|AddressKit_*db.accdb;adr_*db.mdb"

    Private Const _cVon As String = " von "
    Private Const _cDatensatz As String = "Datensatz "
    Private Const _cDatenbank As String = "Datenbank: "
    Private Const _cStartVersand As String = "Versand gestartet: "
    Private Const _cStartTestrun As String = "Prüflauf gestartet: "
    Private Const _cEndVersand As String = "Versand beendet: "
    Private Const _cEndTestrun As String = "Prüflauf beendet: "

    Private Const _cAnzahlOK As String = "Anzahl versandter E-Mails: "
    Private Const _cAnzahlNichtOK As String = "Anzahl nicht versandter E-Mails: "
    Private Const _cAnzahlOKTestrun As String = "Anzahl fehlerfreier E-Mails: "
    Private Const _cAnzahlNichtOKTestrun As String = "Anzahl fehlerhafter E-Mails: "
    Private Const _cAskForSending As String = "Möchten Sie nun tatsächlich die E-Mails versenden?"
    Private Const _cMessageOutlookOffline As String = "Outlook ist offline geschaltet."
    Private Const _cMessageOutlookOnline As String = "Outlook ist online."
    Private Const _cMessagePersonalSalutation As String = "Persönliche Anrede der Empfänger."
    ''' <summary>
    ''' GetStartMessage replaces % with the placeholder text pcAnredeformel.
    ''' </summary>
    Private Const _cMessageNoPersonalSalutation As String = "Keine persönliche Anrede der Empfänger, da in der E-Mail-Nachricht der Platzhalter % fehlt."
    Private Const _cNoEntrySelected As String = "Markieren Sie zunächst einen Eintrag in der Liste."
    Private Const _cPercent As String = "%"
    Private Const _cColumnNameSerienbrief As String = "SbBezeichnung"
    ''' <summary>
    ''' In these questions % is replaced by the file path or the data-source name before they are
    ''' shown.
    ''' </summary>
    Private Const _cAskForDeleteEntry As String = "Die Datenbank % existiert nicht.  Möchten Sie den Eintrag aus der Liste löschen?"
    Private Const _cAskForCancelSending As String = "Möchten Sie den Sendevorgang tatsächlich abbrechen?"
    Private Const _cAskForDeleteDatasource As String = "Möchten Sie die Datenquelle % tatsächlich löschen?"
    Private Const _cColumnnameCreated As String = "SbErfassungDatum"
    Private Const _cColumnnameDescription As String = "SbBeschreibung"
    Private Const _cColumnnameSql As String = "SbSQL"
    Private Const _cColumnnameSqlExclusion As String = "SbSQLAusschluss"
    Private Const _cColumnnameAdressenart As String = "SbAdressenart"
#End Region

#Region "Properties"

    Public Property Subject As String
    ''' <summary>
    ''' Mail is the item sent to every recipient. PersonalSalutation is overwritten in Load from the
    ''' mail body, so setting it from outside before Load has no lasting effect.
    ''' </summary>
    Public Property Mail As Outlook.MailItem
    Public Property PersonalSalutation As Boolean

#End Region

#Region "Properties (private)"

    ''' <summary>Number of Pages</summary>
    Private _PageCount As Integer = 0

    ''' <summary>Current Pagenumber in the Wizard</summary>
    ''' <remarks>Initialization starts with 1</remarks>
    Private _PageNumber As Integer = 1

    ''' <summary>Dictionary with all Email addresses</summary>
    ''' <remarks>Key = Emailaddress (unique); Value = Position of the Row in the DataTable</remarks>
    Private _EmailAddresses As Dictionary(Of String, Integer)

    ''' <summary>
    ''' These counters are refreshed by MarkErrorRecords, CountSelectedRecords,
    ''' CheckForDuplicateEmailAddresses and SendEmails, and they are shown on the panels and in the
    ''' report mail.
    ''' </summary>
    Private _CountErrorRecords As Integer
    Private _CountSelectedRecords As Integer
    Private _StartMessage As String
    Private _CountSendMails As Integer
    Private _CountNotSendMails As Integer
    Private _CountDuplicates As Integer
    ''' <summary>
    ''' Sampled when page 3 is left, then reported in the start message and in the report mail.
    ''' </summary>
    Private _IsOutlookOffline As Boolean = False
    ''' <summary>
    ''' Set around the bulk send and printed by GetEndMessage and the report mail.
    ''' </summary>
    Private _StartTime, _EndTime As DateTime
    ''' <summary>
    ''' When True, GetRecipients passes 2 to GetRecords; otherwise it passes 0.
    ''' </summary>
    Private _IsDemoVersion As Boolean
    ''' <summary>
    ''' Guards the combo's SelectedIndexChanged, which fires while FillComboboxSelection binds it,
    ''' before any recipient table exists.
    ''' </summary>
    Private _ComboBoxSelectionInitialized As Boolean = False
    ''' <summary>
    ''' Inclusive, 1-based row range returned by the filter dialog and applied by
    ''' ChangeStatusByRecordNumber.
    ''' </summary>
    Private _FromRecordNumber, _ToRecordNumber As Integer

#End Region

#Region "Properties (private) - Files and Data"

    ''' <summary>Message Text in case of error (returned by Function)</summary>
    Private _ErrorMessage As String
    Private _Datasources As List(Of String)
    Private _dtRecipients As DataTable
    Private _dtViews As DataTable
    ''' <summary>
    ''' Declared WithEvents so that ItemSend from the bulk send reaches _send_ItemSend.
    ''' SendTestEmail uses a local instance, so test sends do not touch this field.
    ''' </summary>
    Private WithEvents _send As clsSendEmail
    ''' <summary>
    ''' Name of the data source chosen on page 2; it is Nothing until CheckDatasource finds a
    ''' selection.
    ''' </summary>
    Private _Datasource As String = Nothing
    ''' <summary>
    ''' 0 means that no data source is chosen. CheckDatasource resets it before reading the list,
    ''' and page 2's Next refuses to go on while it is 0.
    ''' </summary>
    Private _SerienbriefID As Integer
    ''' <summary>
    ''' Path of the database file that every query opens. Page 1's Next sets it from tboDatabase.
    ''' </summary>
    Private _AccessDatabase As String = Nothing
    ''' <summary>Location of the folder in which the AccessDatabase resides</summary>
    Private _DirectoryAccessFile As String
#End Region

#Region "Methods - UI"

    ''' <summary>
    ''' Marks the current step and shows its panel, then enables the navigation buttons by position.
    ''' The first page allows only Next, the last page allows Previous and Finish, and pages in
    ''' between allow Next and Previous.
    ''' </summary>
    Private Sub UpdateUI()

        For Each _control As Control In tlb_sample.Controls

            ' The third character of a name is the page digit, so "b_3" gives "3". Controls whose
            ' third character is not a digit keep their color, and every control in tlb_sample
            ' needs a name at least three characters long.
            Dim index As String = _control.Name.Substring(2, 1)
            Dim i As Integer = 0

            If Integer.TryParse(index, i) Then
                _control.BackColor = Color.White
            End If

        Next

        ' Looking the button and the panel up by name requires a b_N and a p_N for each page
        ' number N up to _PageCount.
        tlb_sample.Controls(_cButton & _PageNumber.ToString).BackColor = Color.LightBlue
        p_container.Controls(_cPanel & _PageNumber.ToString).BringToFront()

        ' With only one page this first branch applies, so Finish stays disabled.
        If _PageNumber = 1 Then
            b_next.Enabled = True
            b_previous.Enabled = False
            b_finish.Enabled = False

        ElseIf _PageNumber = _PageCount Then
            b_next.Enabled = False
            b_previous.Enabled = True
            b_finish.Enabled = True
        Else
            b_next.Enabled = True
            b_previous.Enabled = True
            b_finish.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Binds the five record filters. ValueMember is the enum, and the change handler casts
    ''' SelectedItem back to clsRecordSelection to read it.
    ''' </summary>
    Private Sub FillComboboxSelection()

        Dim _selections As List(Of clsRecordSelection) = New List(Of clsRecordSelection)

        ' Must not change the order of those entries
        _selections.Add(New clsRecordSelection("alle Datensätze", clsRecordSelection.enSelectionRecord.All))
        _selections.Add(New clsRecordSelection("einbezogene Datensätze", clsRecordSelection.enSelectionRecord.Selected))
        _selections.Add(New clsRecordSelection("ausgeschlossene Datensätze", clsRecordSelection.enSelectionRecord.NonSelected))
        _selections.Add(New clsRecordSelection("nur Duplikate", clsRecordSelection.enSelectionRecord.Duplicate))
        _selections.Add(New clsRecordSelection("nur fehlerhafte Datensätze", clsRecordSelection.enSelectionRecord.Incorrect))

        With cboSelection
            .DataSource = _selections
            .DisplayMember = "SelectionName"
            .ValueMember = "SelectionOption"
            ' Setting index 0 raises SelectedIndexChanged while the flag below is still False, so
            ' the grid is not rebound before any recipients exist.
            .SelectedIndex = 0
        End With

        _ComboBoxSelectionInitialized = True

    End Sub

    ''' <summary>
    ''' An entry of the recently used list can be deleted only while the list has entries.
    ''' </summary>
    Private Sub PreparePanelDatabase()
        With Me
            .btnDeleteRegistryKey.Enabled = .lboMRU.Items.Count > 0
        End With
    End Sub

    ''' <summary>
    ''' Delete, info and export all act on the selected data source, so all three follow whether the
    ''' list has any entries.
    ''' </summary>
    Private Sub PreparePanelDatasource()

        Dim _count As Integer

        With Me
            _count = .lboDatasources.Items.Count

            .btnDeleteDatasource.Enabled = _count > 0
            .btnInfoDatasource.Enabled = _count > 0
            .btnExport.Enabled = _count > 0
        End With

    End Sub

    ''' <summary>
    ''' Copies the file, the data source and the counts onto the summary page. GetStartMessage reads
    ''' _IsOutlookOffline, which page 3's Next sets just before calling this.
    ''' </summary>
    Private Sub PrepareLastPanel()

        With Me
            .tboFilename.Text = tboDatabase.Text
            .tboDatasource.Text = _Datasource
            ' The total counts every loaded row; the selected count counts only rows whose
            ' SendEmail is 1 or -1.
            .tboCountRecords.Text = _dtRecipients.Rows.Count.ToString
            .tboSelected.Text = _CountSelectedRecords.ToString
            .tboHinweise.Text = GetStartMessage()
        End With

    End Sub

    ''' <summary>
    ''' The bar's maximum is the number of rows marked for sending, and _send_ItemSend moves Value
    ''' to the counter it receives.
    ''' </summary>
    Private Sub PrepareProgressBar()

        With Me.tspSend
            .Visible = True
            .Maximum = _CountSelectedRecords
        End With

    End Sub

    ''' <summary>
    ''' Rebinds the grid to the whole recipient table and replaces the SendEmail column with a
    ''' checkbox column. It freezes the leftmost columns and hides every column missing from the
    ''' list below. All columns except SendEmail become read-only.
    ''' </summary>
    Private Sub PrepareDatagridRecipients()

        ' Names of the visible columns, compared case-insensitively. Any other column, including
        ' ID, Duplicate and ErrorInRow, is hidden.
        Dim _columnNames() As String = {"Firma", "Kontaktperson", "Person", "Ort", "ADROrt",
                                        _cEmailColumn, _cColumnNameSalutation, _cColumnVersenden}
        ' Set True at the start of each column, and set False when the name is on the list, so
        ' True means that the column is hidden.
        Dim _found As Boolean = False

        With dgvRecipients
            .Columns.Clear()

            ' Clearing DataSource first makes the next assignment generate the columns again from
            ' the current _dtRecipients.
            .DataSource = Nothing

            ' Muss für SetReadOnly geschehen
            .DataSource = _dtRecipients
        End With

        ' Has to run after binding, because it removes the generated SendEmail column by name
        ' before adding its own.
        AddCheckboxColumn(dgvRecipients)

        With dgvRecipients

            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False

            ' After AddCheckboxColumn this name refers to the checkbox column, which is shown
            ' first through DisplayIndex 0.
            .Columns(_cColumnVersenden).Frozen = True
            .Columns(_cColumnDuplikat).Visible = False
            .Columns(_cColumnError).Visible = False
            ' Positions 2 and 3 follow the column order that the binding generated from the data
            ' source's query, so which columns stay frozen depends on that SQL.
            .Columns(2).Frozen = True
            .Columns(3).Frozen = True
            .Columns(3).DividerWidth = 2

            .Columns(_cColumnVersenden).Width = 70
            .Columns(_cColumnVersenden).HeaderText = "Versand?"

            For Each col As DataGridViewColumn In .Columns

                _found = True
                For i As Integer = _columnNames.GetLowerBound(0) To _columnNames.GetUpperBound(0)
                    If String.Compare(col.Name, _columnNames(i), True) = 0 Then
                        _found = False
                        Exit For
                    End If
                Next

                If _found Then
                    col.Visible = False
                End If

                ' The column setting is a default for cells. CellEnter then unlocks or locks the
                ' SendEmail cell of each row, depending on its error flag.
                If String.Compare(col.Name, _cColumnVersenden, True) <> 0 Then
                    col.ReadOnly = True
                End If
            Next

        End With

    End Sub

    ''' <summary>
    ''' Add Checkboxes to the Datagridview
    ''' </summary>
    Private Sub AddCheckboxColumn(ByRef dgv As DataGridView)

        ' Replaces the generated SendEmail column with a two-state checkbox column that is bound
        ' to the same data column under the same name.
        Dim _cbColumn As DataGridViewCheckBoxColumn

        With dgv
            ' Removing the generated column frees its name, so the new column can use it in Name
            ' and keep all lookups by _cColumnVersenden working.
            .Columns.Remove(_cColumnVersenden)
        End With

        _cbColumn = New DataGridViewCheckBoxColumn

        With _cbColumn
            .ThreeState = False
            .ValueType = GetType(Boolean)   ' Ursache für CellContentClicked
            ' Cells hold 0 for unchecked and -1 for checked, the same values that
            ' MarkErrorRecords, ChangeStatusVersenden and the IN (1, -1) row filters use.
            .FalseValue = 0
            .TrueValue = -1
            .DataPropertyName = _cColumnVersenden
            .HeaderText = _cColumnVersenden
            .Name = _cColumnVersenden
            ' DisplayIndex 0 shows the checkbox column leftmost even though it was added last to
            ' the collection.
            .DisplayIndex = 0
        End With

        With dgv
            .Columns.Add(_cbColumn)
        End With

    End Sub

    ''' <summary>
    ''' Shows the four counts of the recipients page, and enables the test e-mail only when the grid
    ''' has rows.
    ''' </summary>
    Private Sub PreparePanelRecipients()
        With Me
            .tboCountRecords2.Text = _dtRecipients.Rows.Count.ToString
            .tboSelected2.Text = _CountSelectedRecords.ToString
            .tboErrorRecords.Text = _CountErrorRecords.ToString
            .tboDuplicates.Text = _CountDuplicates.ToString
            .btnTestEmail.Enabled = .dgvRecipients.RowCount > 0
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds lboMRU from every registry value whose name starts with "Datenbank", in the order
    ''' GetRegistryValues returns them. Any exception is swallowed, which leaves the list as far as
    ''' it was filled.
    ''' </summary>
    Public Sub GetRegistryKeys()

        Dim _listRegistryKeys() As String
        Dim _MRU As clsRegistry
        Dim i As Integer

        Try

            _MRU = New clsRegistry
            lboMRU.Items.Clear()

            With _MRU
                _listRegistryKeys = .GetRegistryValues

                If _listRegistryKeys.Length > 0 Then
                    For i = _listRegistryKeys.GetLowerBound(0) To _listRegistryKeys.GetUpperBound(0)
                        ' The value name picks the entry and GetRegistryValue supplies the path
                        ' shown in the list.
                        If _listRegistryKeys(i).ToString.StartsWith(_cRegistryDatabase) Then
                            lboMRU.Items.Add(.GetRegistryValue(_listRegistryKeys(i)))
                        End If
                    Next
                End If
            End With

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Treats the selected list item as a DataRowView of _dtViews and copies its fields into the
    ''' info dialog. A null SbErfassungDatum makes CDate throw, and the Catch shows that message
    ''' instead of the dialog.
    ''' </summary>
    Private Sub ShowInfoDatasource()

        Dim _dataviewRow As DataRowView
        Dim _frmInfo As frmInfoDatasource

        Try
            _dataviewRow = DirectCast(lboDatasources.SelectedItem, DataRowView)

            _frmInfo = New frmInfoDatasource

            With _frmInfo
                .SerienbriefID = CInt(lboDatasources.SelectedValue)
                .Database = _AccessDatabase
                .Datasource = _dataviewRow.Item(_cColumnNameSerienbrief).ToString
                .DatasourceCreated = CDate(_dataviewRow.Item(_cColumnnameCreated))
                .Description = _dataviewRow.Item(_cColumnnameDescription).ToString
                .SQLCommand = _dataviewRow.Item(_cColumnnameSql).ToString
                .SQLCommandExclusion = _dataviewRow.Item(_cColumnnameSqlExclusion).ToString

                ' The dialog is disposed only after ShowDialog returns, because it is shown
                ' modally.
                .ShowDialog()
                .Dispose()
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the range to all rows first, then lets the filter dialog narrow it. With fewer than two
    ''' rows the dialog is skipped and a notice is shown.
    ''' </summary>
    Private Sub GetRecordNumbers()

        Dim _selection As frmFilterRecords

        _FromRecordNumber = 1
        _ToRecordNumber = _dtRecipients.Rows.Count

        If _ToRecordNumber > 1 Then
            _selection = New frmFilterRecords

            With _selection
                .Database = _AccessDatabase
                .Datasource = _Datasource
                .CountRecords = _ToRecordNumber

                If .ShowDialog = DialogResult.OK Then
                    _FromRecordNumber = .FromRecordNumber
                    _ToRecordNumber = .ToRecordNumber

                    ' Only OK rewrites SendEmail for the range. After Cancel the flags stay as
                    ' they were, although the range fields already hold 1 up to the row count.
                    ChangeStatusByRecordNumber()
                End If

                .Dispose()
            End With
        Else
            MessageBox.Show("Das Filtern ist nicht notwendig, da nur 1 Datenstz existiert.", "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Opens the output dialog for the selected data source. The result is False only when the
    ''' dialog ends with Cancel. An exception shows a message and leaves the result True.
    ''' </summary>
    Private Function ExportExcel() As Boolean

        Dim _dataviewRow As DataRowView
        Dim _frmAusgabe As frmAusgabe
        Dim _result As Boolean = True

        Try
            _dataviewRow = DirectCast(lboDatasources.SelectedItem, DataRowView)

            _frmAusgabe = New frmAusgabe

            With _frmAusgabe
                .Database = _AccessDatabase
                .SerienbriefID = CInt(lboDatasources.SelectedValue)
                .Datasource = _dataviewRow.Item(_cColumnNameSerienbrief).ToString
                .Adressenart = _dataviewRow.Item(_cColumnnameAdressenart).ToString
                .SQLCommand = _dataviewRow.Item(_cColumnnameSql).ToString
                .SQLCommandExclusion = _dataviewRow.Item(_cColumnnameSqlExclusion).ToString

                If .ShowDialog() = DialogResult.Cancel Then
                    _result = False
                End If
            End With

            _frmAusgabe.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return _result

    End Function

#End Region

#Region "Methods (File and Data)"

    ''' <summary>
    ''' Adds the typed path as the newest recently used entry through clsMru, capped at five
    ''' entries. Exceptions are swallowed, so this always returns True.
    ''' </summary>
    Private Function WriteRegistryKey() As Boolean

        Dim _result As Boolean = True
        Dim _mru As clsMru

        Try
            _ErrorMessage = String.Empty
            _mru = New clsMru

            With _mru
                .MaxEntries = _cMaxEntriesRegistry
                .Term = _cRegistryDatabase
                .KeyValue = tboDatabase.Text ' Value
                .AddEntry()
            End With

        Catch ex As Exception
        End Try

        Return _result

    End Function

    ''' <summary>
    ''' Passes the 1-based position of the selected list entry to clsMru, so the third entry gives
    ''' 3. Exceptions are swallowed, so this always returns True.
    ''' </summary>
    Private Function DeleteRegistryKey() As Boolean

        Dim _result As Boolean = True
        Dim _mru As clsMru

        Try
            _mru = New clsMru

            With _mru
                .MaxEntries = _cMaxEntriesRegistry
                .Term = _cRegistryDatabase
                .DeleteEntry(lboMRU.SelectedIndex + 1)
            End With

        Catch ex As Exception
        End Try

        Return _result

    End Function

    ''' <summary>
    ''' Reads Datenbank1 to Datenbank5 in order and stops at the first empty value, so an empty
    ''' Datenbank2 hides Datenbank3 to Datenbank5.
    ''' </summary>
    Private Sub GetRecentUsedFiles()

        Dim _filename As String
        Dim _mru As clsRegistry
        Dim i As Integer

        Try
            _mru = New clsRegistry

            For i = _cFirstIndex To _cLastIndex
                With _mru
                    _filename = .GetRegistryValue(_cRegistryDatabase & i.ToString)

                    If _filename.Length > 0 Then
                        lboMRU.Items.Add(_filename)
                    Else
                        Exit For
                    End If
                End With
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Check whether the file exists
    ''' </summary>
    Private Function CheckFile() As Boolean

        ' Returns True only for a non-empty path that File.Exists confirms. Otherwise
        ' _ErrorMessage tells apart an empty box and a missing file, and page 1's Next shows it.
        Dim _result As Boolean = False

        Try
            _ErrorMessage = String.Empty
            With Me
                If .tboDatabase.TextLength > 0 Then
                    If File.Exists(.tboDatabase.Text) Then
                        _result = True
                    Else
                        _ErrorMessage = _cErrorAccessFile.Replace(_cErrorPlaceholder, tboDatabase.Text)
                    End If
                Else
                    _ErrorMessage = _cNoAccessFile
                End If
            End With

        Catch ex As Exception
            _ErrorMessage = ex.Message
        End Try

        Return _result

    End Function

    ''' <summary>
    ''' Loads every data source of mailing type SE into _dtViews, sorted by name. It returns False
    ''' and sets _ErrorMessage when opening or filling fails, and OleDb errors get the connection
    ''' prefix.
    ''' </summary>
    Private Function GetDatasources() As Boolean

        Dim _result As Boolean = True
        Dim _da As OleDb.OleDbDataAdapter

        Dim _connectionstring As String = clsFunctions.GetConnectionString(_AccessDatabase)
        Dim _sqlViews As String = "SELECT SbID, SbMailingart, SbAdressenart, SbBezeichnung, SbBeschreibung, SbSQL, SbSQLAusschluss, SbDDE, SbErfassungDatum " & _
            " FROM TSerienbrief " & _
            " WHERE SbMailingart='" & _cCodeEmail & "' " & _
            " ORDER BY SbBezeichnung"

        Using _connection As New OleDb.OleDbConnection(_connectionstring)
            Try
                _connection.Open()

                _da = New OleDb.OleDbDataAdapter(_sqlViews, _connection)

                _dtViews = New DataTable("Abfragen")  ' sehr wichtig, wenn die Columnnamen nicht eindeutig angegeben werden
                _da.Fill(_dtViews)

                ' SbID becomes the primary key so that DeleteFromDataTable can remove a row with
                ' Rows.Find.
                _dtViews.PrimaryKey = New DataColumn() {_dtViews.Columns(_cPrimaryKeySb)}

            Catch ex As OleDb.OleDbException
                _result = False
                _ErrorMessage = _cErrorConnection & ex.Message

            Catch ex As Exception
                _result = False
                _ErrorMessage = ex.Message

            Finally
                ' Runs on success and on both error paths; the Using block then disposes the
                ' connection.
                If _connection.State = ConnectionState.Open Then
                    _connection.Close()
                End If
            End Try

        End Using

        Return _result

    End Function

    ''' <summary>
    ''' Reads SbAdressenart and SbSQL for the data source named in _Datasource, then runs that SQL
    ''' with two constant columns inserted before FROM to fill _dtRecipients. A missing row, a null
    ''' value or a stored SQL without "FROM " makes it return False.
    ''' </summary>
    Private Function GetRecipientsByDatasourceName(ByVal Datasource As String) As Boolean

        Dim _result As Boolean = True
        Dim _da As OleDb.OleDbDataAdapter
        ' Built from pcConnectionStringAccess plus the path and a closing semicolon, while
        ' GetDatasources uses clsFunctions.GetConnectionString.
        Dim _connectionstring As String = pcConnectionStringAccess & _AccessDatabase & ";"
        Dim _reader As OleDb.OleDbDataReader
        Dim _columnnames() As String = {"Firma", "Kontaktperson", "Person", "Ort", "ADROrt", _cEmailColumn, _cColumnNameSalutation, _cColumnVersenden}
        Dim _found As Boolean = False
        Dim _CodeMailingart As String = Nothing
        Dim _posFrom As Integer = -1
        Dim _posWhere As Integer = -1
        Dim _sqlOut As System.Text.StringBuilder

        Dim _sqlQueryDatasource As String = "SELECT SbAdressenart, SbSQL " & _
            "FROM TSerienbrief " & _
            "WHERE SbBezeichnung=@Bezeichnung"

        Using _connection As New OleDb.OleDbConnection(_connectionstring)
            Try
                _connection.Open()

                Using _cmdDatasource As New OleDb.OleDbCommand(_sqlQueryDatasource, _connection)
                    Try

                        ' get Mailingart , sql of the dataview
                        _cmdDatasource.Parameters.AddWithValue("@Bezeichnung", _Datasource)
                        _reader = _cmdDatasource.ExecuteReader

                        ' When several rows share the name, each Read overwrites the values, so
                        ' the last row wins. A null in either column sets the result to False but
                        ' does not stop the loop.
                        If _reader.HasRows Then
                            Do While _reader.Read
                                ' get the Mailingart (Adressenart)
                                If Not _reader.IsDBNull(0) Then
                                    _CodeMailingart = _reader.GetString(0)
                                Else
                                    _result = False
                                End If

                                ' get the sql (SQL-Befehl)
                                If Not _reader.IsDBNull(1) Then
                                    _sqlQueryDatasource = _reader.GetString(1)
                                Else
                                    _result = False
                                End If
                            Loop
                        Else
                            _result = False
                        End If

                        _reader.Close()

                    Catch ex As OleDb.OleDbException
                        _result = False
                        _ErrorMessage = ex.Message

                    Catch ex As Exception
                        _result = False
                        _ErrorMessage = ex.Message

                    End Try
                End Using

                ' übernehme SQL-Befehl und ergänze weitere Columnnamen für die Aktion Versenden
                If _result Then
                    _sqlOut = New System.Text.StringBuilder

                    ' The search is case-sensitive and needs "FROM " with a trailing space.
                    ' Example: "SELECT Name, Email FROM T" finds 19 and becomes "SELECT Name,
                    ' Email , TRUE AS SendEmail, FALSE AS Duplicate FROM T".
                    _posFrom = _sqlQueryDatasource.IndexOf("FROM ")

                    ' A FROM at position 0 leaves no select list to extend, so only positions
                    ' above 0 are accepted.
                    If _posFrom > 0 Then
                        _sqlOut.Append(_sqlQueryDatasource.Substring(0, _posFrom))
                        _sqlOut.Append(", TRUE AS SendEmail")
                        _sqlOut.Append(", FALSE AS Duplicate")
                        _sqlOut.Append(Space(1) & _sqlQueryDatasource.Substring(_posFrom))
                    Else
                        _result = False
                    End If

                    _da = New OleDb.OleDbDataAdapter(_sqlOut.ToString, _connection)

                    Try
                        _dtRecipients = New DataTable

                        _da.Fill(_dtRecipients)
                    Catch ex As OleDb.OleDbException
                        _result = False
                        _ErrorMessage = ex.Message
                    Catch ex As Exception
                        _result = False
                        _ErrorMessage = ex.Message
                    End Try

                Else
                    _result = False
                End If

            Catch ex As OleDb.OleDbException
                _result = False
                _ErrorMessage = _cErrorConnection & ex.Message

            Catch ex As Exception
                _result = False
                _ErrorMessage = ex.Message

            Finally
                If _connection.State = ConnectionState.Open Then
                    _connection.Close()
                End If
            End Try

        End Using

        Return _result

    End Function

    ''' <summary>
    ''' Fills _dtRecipients through clsDatasource for the given ID, with three constant columns
    ''' appended to the query. A table that is Nothing or has no rows counts as failure, with the
    ''' no-records message.
    ''' </summary>
    Private Function GetRecipients(ByVal SerienbriefID As Integer) As Boolean

        Dim _result As Boolean = True
        Dim _datasource As clsDatasource
        Dim _demoRows As Integer = 0

        Try
            _ErrorMessage = String.Empty

            If _IsDemoVersion Then _demoRows = 2

            _datasource = New clsDatasource(_AccessDatabase)

            With _datasource
                .SerienbriefID = SerienbriefID
                ' SendEmail starts True on every row, Duplicate and ErrorInRow start False. Page
                ' 2's Next then runs MarkErrorRecords and CheckForDuplicateEmailAddresses to
                ' change them.
                .AdditionalColumns = ", True AS SendEmail, False AS Duplicate, False AS ErrorInRow"
                _dtRecipients = .GetRecords(_demoRows)

                If _dtRecipients Is Nothing OrElse _dtRecipients.Rows.Count = 0 Then
                    _ErrorMessage = _cErrorNoRecords
                    _result = False
                End If

            End With

        Catch ex As Exception
            _result = False
            _ErrorMessage = ex.Message
        End Try

        Return _result

    End Function

    ''' <summary>
    ''' Clears the choice, then reads it back only when the data-source tab is active and a list
    ''' entry is selected. Otherwise _SerienbriefID stays 0, which page 2's Next reports as no data
    ''' source.
    ''' </summary>
    Private Sub CheckDatasource()

        Dim _dataviewRow As DataRowView

        _Datasource = Nothing
        _SerienbriefID = 0

        With Me
            If .tc_table.SelectedIndex = _cIndexDatasource AndAlso .lboDatasources.SelectedIndex >= 0 Then
                ' SelectedValue is SbID, because SelectViewsFromTable sets it as ValueMember.
                _SerienbriefID = CType(.lboDatasources.SelectedValue, Integer)
                _dataviewRow = DirectCast(.lboDatasources.SelectedItem, DataRowView)
                _Datasource = _dataviewRow.Item(_cColumnNameSerienbrief).ToString
            End If
        End With

    End Sub

    ''' <summary>
    ''' Matches column names case-insensitively, so "email" finds "Email". Returns False when no
    ''' recipient table is loaded.
    ''' </summary>
    Private Function ExistsColumn(ByVal ColumnName As String) As Boolean

        Dim _result As Boolean = False

        If _dtRecipients IsNot Nothing Then
            For _iCol As Integer = 0 To _dtRecipients.Columns.Count - 1
                If String.Compare(_dtRecipients.Columns(_iCol).ColumnName, ColumnName, True) = 0 Then
                    _result = True
                    Exit For
                End If
            Next
        End If

        Return _result

    End Function

    ''' <summary>
    ''' Binds lboDatasources to a new unfiltered view over _dtViews. The list shows SbBezeichnung,
    ''' and SelectedValue gives SbID.
    ''' </summary>
    Private Sub SelectViewsFromTable()

        Dim _dataview As DataView

        With Me
            _dataview = New DataView

            With _dataview
                ' no need to define the SQL Select
                .Table = _dtViews
            End With

            With .lboDatasources
                .DisplayMember = _cColumnNameSerienbrief
                .ValueMember = _cPrimaryKeySb
                .DataSource = _dataview
            End With

        End With

    End Sub

    ''' <summary>
    ''' Marks every row whose address fails clsFunctions.IsValidEMailAddress: ErrorInRow becomes -1,
    ''' SendEmail becomes 0, and the row is counted. Example: 10 rows with 2 invalid addresses give
    ''' 2 errors and leave 8 rows selected.
    ''' </summary>
    Private Sub MarkErrorRecords()

        Dim _datarow As DataRow

        _CountErrorRecords = 0

        If Not String.IsNullOrEmpty(_cEmailColumn) Then
            For i As Integer = 0 To _dtRecipients.Rows.Count - 1

                _datarow = _dtRecipients.Rows(i)

                ' A null Email becomes an empty string through ToString before it is validated.
                If Not clsFunctions.IsValidEMailAddress(_datarow.Item(_cEmailColumn).ToString) Then
                    _datarow.Item(_cColumnError) = -1     ' True
                    _datarow.Item(_cColumnVersenden) = 0  ' False
                    _CountErrorRecords += 1
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Check, if there exist any duplicate Email-Addresses in the Datasource
    ''' </summary>
    Private Sub CheckForDuplicateEmailAddresses()

        Dim _found As Boolean = False
        Dim _email As String
        Dim _row As DataRow

        _EmailAddresses = New Dictionary(Of String, Integer)
        _CountDuplicates = 0

        Try

            With _dtRecipients

                For i As Integer = 0 To .Rows.Count - 1

                    ' Null addresses also become "", so several rows without an address are
                    ' flagged as duplicates of one another.
                    _email = .Rows(i).Item(_cEmailColumn).ToString.ToLower

                    If _EmailAddresses.ContainsKey(_email) Then
                        _found = True
                        _row = .Rows(_EmailAddresses(_email))
                        ' The first row counts once, when its first repeat marks it. An address
                        ' found twice gives 2, and one found three times gives 3.
                        If Not CBool(_row.Item(_cColumnDuplikat)) Then _CountDuplicates += 1
                        ' Duplicates are only flagged for the yellow grid color and the filter.
                        ' Their SendEmail is left unchanged, so every copy can still be sent.
                        _row.Item(_cColumnDuplikat) = True
                        _CountDuplicates += 1
                        .Rows(i).Item(_cColumnDuplikat) = True
                    Else
                        _EmailAddresses.Add(_email, i)
                    End If
                Next

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Counts rows whose SendEmail is 1 or -1 through a filtered DataView, so rows holding 0 or
    ''' null are left out. Any exception sets the count to 0.
    ''' </summary>
    Private Sub CountSelectedRecords()

        Dim _dataview As DataView

        Try
            _dataview = New DataView
            ' The table gets a name here, and ChangeDatasourceOfComboBoxSelection names it the
            ' same way before it builds its own filtered view.
            _dtRecipients.TableName = "Recipients"

            With _dataview
                .Table = _dtRecipients
                .RowFilter = _cColumnVersenden & " IN (1, -1) "
            End With

            _CountSelectedRecords = _dataview.Count

        Catch ex As Exception
            _CountSelectedRecords = 0
        End Try

    End Sub

    ''' <summary>
    ''' Disables the step buttons after the current page, so later pages can only be reached again
    ''' through Next, which enables each button as its page is reached. Example: on page 2 of 4, b_3
    ''' and b_4 are disabled.
    ''' </summary>
    Private Sub DisableButtonsInLeftPanel()

        If _PageNumber > 0 Then
            For i As Integer = _PageNumber + 1 To _PageCount
                tlb_sample.Controls(_cButton & i.ToString).Enabled = False
            Next
        End If

    End Sub

    ''' <summary>
    ''' Deletes the TSerienbrief row with this SbID through ExecuteSQL. Returns True when at least
    ''' one row was affected.
    ''' </summary>
    Private Function DeleteDatasource(ByVal SbID As Integer) As Boolean

        Dim _result As Boolean = True
        Dim _numRows As Integer

        Dim _sqlcommand As String = "DELETE FROM TSerienbrief " & _
            "WHERE SbID= " & SbID.ToString

        _numRows = AddressKit.ExecuteSQL(_AccessDatabase, _sqlcommand)
        If _numRows > 0 Then
            _result = True
        Else
            _result = False
        End If

        Return _result

    End Function


    ''' <summary>
    ''' Removes the row from _dtViews by its primary key, so the bound list drops it without a
    ''' reload, then refreshes the buttons that depend on the list.
    ''' </summary>
    Private Sub DeleteFromDataTable(ByVal sbID As Integer)

        Dim _dr As DataRow

        With Me
            _dr = _dtViews.Rows.Find(sbID)
            If _dr IsNot Nothing Then
                _dtViews.Rows.Remove(_dr)
                PreparePanelDatasource()
            End If
        End With

    End Sub
#End Region

#Region "Methods (Send)"

    ''' <summary>
    ''' Versandstatus aller fehlerfreien Datensätze setzen
    ''' </summary>
    Private Sub ChangeStatusVersenden(ByVal Status As Integer)

        ' Sets SendEmail to Status on every row without error, and to 0 on error rows, so
        ' selecting all cannot include invalid addresses again. The buttons pass -1 to select all
        ' and 0 to exclude all.
        Dim _dr As DataRow

        Try

            With _dtRecipients
                For Each _dr In _dtRecipients.Rows

                    ' ErrorInRow holds -1 or False, and the implicit conversion to Boolean takes
                    ' -1 as True.
                    If _dr.Item(_cColumnError) Then
                        _dr.Item(_cColumnVersenden) = 0
                    Else
                        _dr.Item(_cColumnVersenden) = Status
                    End If

                Next
            End With

            ' Repaints the grid so the checkboxes show the new values at once.
            dgvRecipients.Refresh()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Walks the rows in table order with a 1-based counter and selects only error-free rows inside
    ''' the inclusive range; every other row is cleared. Example: range 3 to 5 over 6 rows, with row
    ''' 4 in error, selects rows 3 and 5.
    ''' </summary>
    Private Sub ChangeStatusByRecordNumber()

        Dim _i As Integer
        Dim _dr As DataRow

        Try

            With _dtRecipients
                For Each _dr In _dtRecipients.Rows

                    _i += 1

                    If _dr.Item(_cColumnError) Then
                        _dr.Item(_cColumnVersenden) = False
                    Else

                        If _i >= _FromRecordNumber AndAlso _i <= _ToRecordNumber Then
                            _dr.Item(_cColumnVersenden) = True
                        Else
                            _dr.Item(_cColumnVersenden) = False
                        End If
                    End If
                Next
            End With

            dgvRecipients.Refresh()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>Versand der E-Mails</summary>
    ''' <returns>True, falls kein Fehler auftrat, sonst False</returns>
    Private Function SendEmails() As Boolean

        ' Sets the global sending flags and shows the start message, then hands the mail, the
        ' column names and the whole recipient table to a new clsSendEmail. After Send(False) it
        ' copies the counts and any error text, and the Finally always clears pSendingEmails and
        ' hides the progress bar.
        Dim _result As Boolean = True

        ' While pSendingEmails is True, Cancel asks instead of closing. pIsSendingCancelled is
        ' reset so that an earlier cancel does not stop this run.
        Definitions.pSendingEmails = True
        Definitions.pIsSendingCancelled = False

        _ErrorMessage = Nothing
        _CountSendMails = 0

        Try
            _StartTime = Now
            _StartMessage = GetStartMessage()
            tboHinweise.Text = _StartMessage

            PrepareProgressBar()

            ' Assigning the WithEvents field connects ItemSend to _send_ItemSend for this run.
            _send = New clsSendEmail

            With _send
                .olMail = _Mail
                .EmailColumn = _cEmailColumn
                .PersonalSalutation = _PersonalSalutation
                .SalutationColumn = _cColumnNameSalutation
                .IDcolumn = _cColumnNameID

                .Recipients = _dtRecipients
                .CopyInSendObjects = chkCopy.Checked
                .TestRun = False
                ' The form waits here until Send returns, and _send_ItemSend keeps the window
                ' responsive in the meantime.
                .Send(False)

                _CountSendMails = .CountSendmails
                _CountNotSendMails = .CountErrors

                If Not String.IsNullOrEmpty(.ErrorMessage) Then
                    _result = False
                    _ErrorMessage = .ErrorMessage
                End If

                _EndTime = Now

                ' GetEndMessage appends to the current text, which by now holds the start message
                ' and the last progress line.
                tboHinweise.Text = GetEndMessage()
            End With

        Catch ex As Exception
            _ErrorMessage = ex.Message
            _result = False
        Finally
            Definitions.pSendingEmails = False
            tspSend.Visible = False
        End Try

        Return _result

    End Function

    ''' <summary>Versand einer Test-E-Mail, um zu sehen, ob die Anrede des Empfängers stimmt.</summary>
    Public Function SendTestEmail(ByVal ID As Integer) As Boolean

        ' Sends the mail once, for the recipient row with the given ID, through Send(True), and
        ' shows any error itself. The local _ErrorMessage and _send hide the fields, so the bulk
        ' counters, the form's error text and the ItemSend handler are not touched.
        Dim _result As Boolean = True
        Dim _ErrorMessage As String = Nothing
        Dim _send As clsSendEmail

        Try

            _send = New clsSendEmail

            With _send
                .olMail = _Mail
                .EmailColumn = _cEmailColumn
                .IDcolumn = _cColumnNameID
                .PersonalSalutation = _PersonalSalutation
                .SalutationColumn = _cColumnNameSalutation
                ' RowID tells clsSendEmail which ID value to use, read from the ID column that
                ' IDcolumn names.
                .RowID = ID
                .Recipients = _dtRecipients
                .CopyInSendObjects = chkCopy.Checked
                .TestRun = False
                .Send(True)

                If Not String.IsNullOrEmpty(.ErrorMessage) Then
                    _result = False
                    _ErrorMessage = .ErrorMessage
                End If

            End With

        Catch ex As Exception
            _result = False
            _ErrorMessage = ex.Message
        Finally
            If Not String.IsNullOrEmpty(_ErrorMessage) Then
                MessageBox.Show(_ErrorMessage, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

        Return _result

    End Function

    ''' <summary>Statusmeldung vor Versand</summary>
    Private Function GetStartMessage() As String

        ' The first line depends on PersonalSalutation: without it, the message names the missing
        ' placeholder. The second line reports whether Outlook is offline. Example: "Persönliche
        ' Anrede der Empfänger." followed by "Outlook ist online.".
        Dim _result As System.Text.StringBuilder

        _result = New System.Text.StringBuilder

        With Me
            If Not _PersonalSalutation Then
                _result.AppendLine(_cMessageNoPersonalSalutation.Replace(_cPercent, pcAnredeformel))
            Else
                _result.AppendLine(_cMessagePersonalSalutation)
            End If

            If _IsOutlookOffline Then
                _result.Append(_cMessageOutlookOffline)
            Else
                _result.Append(_cMessageOutlookOnline)
            End If
        End With

        Return _result.ToString

    End Function

    ''' <summary>Statusmeldung nach Versand</summary>
    Private Function GetEndMessage() As String

        ' Appends "Versand beendet: " and the end time below whatever tboHinweise shows at that
        ' moment.
        Dim _result As String

        With Me
            _result = .tboHinweise.Text & Environment.NewLine & _cEndVersand & _EndTime.ToString
        End With

        Return _result

    End Function

    Private Function GetMessageTextForNewMail() As String

        ' Builds the plain-text report: subject, Outlook state, copy option, database, data
        ' source, start and end time, then the selected, blocked, sent and unsent counts. The
        ' error text comes last, only when one was collected. The subject is read straight from
        ' Mail.
        Dim _result As System.Text.StringBuilder

        _result = New System.Text.StringBuilder
        _result.Append("Betreff: " & _Mail.Subject.ToString)
        _result.AppendLine()

        If _IsOutlookOffline Then
            _result.AppendLine("Status Outlook: Offline")
        Else
            _result.AppendLine("Status Outlook: Online")
        End If

        If chkCopy.Checked Then
            _result.AppendLine("Kopie in Ordner Gesendete Objekte: ja")
        Else
            _result.AppendLine("Kopie in Ordner Gesendete Objekte: Nein")
        End If

        _result.AppendLine()

        _result.AppendLine("AddressKit-Datenbank: " & _AccessDatabase)

        _result.AppendLine("Datenquelle: " & _Datasource)
        _result.AppendLine()

        _result.AppendLine(_cStartVersand & _StartTime.ToString)
        _result.AppendLine(_cEndVersand & _EndTime.ToString)
        _result.AppendLine()

        _result.AppendLine("Anzahl ausgewählter Datensätze: " & _CountSelectedRecords.ToString)
        _result.AppendLine("Anzahl gesperrter Datensätze: " & _CountErrorRecords.ToString)

        _result.AppendLine(_cAnzahlOK & _CountSendMails.ToString)
        _result.AppendLine(_cAnzahlNichtOK & _CountNotSendMails.ToString)

        ' _ErrorMessage here is the form field that SendEmails fills from clsSendEmail or from its
        ' own Catch.
        If Not String.IsNullOrEmpty(_ErrorMessage) Then
            _result.AppendLine()
            _result.AppendLine(_cErrorVersand)
            _result.AppendLine(_ErrorMessage)
        End If

        Return _result.ToString

    End Function

    ''' <summary>Versand der E-Mail erstellen und senden.</summary>
    Public Sub CreateNewEmail()

        ' Creates the report mail through clsNewMail, addressed to the address that
        ' GetEmailAddress returns, with a fixed subject and the report as body. Errors are shown,
        ' not raised.
        Dim _newMail As clsNewMail

        Try

            _newMail = New clsNewMail
            _newMail.Email = AddressKit.GetEmailAddress()
            _newMail.Subject = _cVersand
            _newMail.BodyText = GetMessageTextForNewMail()

            _newMail.CreateNewMail(False)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region "Methods (other)"

    ''' <summary>
    ''' Is it possible to use a personal salutation for the addresses ?
    ''' </summary>
    Private Function GetPersonalSalutation() As Boolean

        ' True only when Mail is set and its HTML body contains pcAnredeformel, compared without
        ' case under the current culture.
        Dim _result As Boolean = False

        If _Mail IsNot Nothing AndAlso _Mail.HTMLBody.IndexOf(pcAnredeformel, StringComparison.CurrentCultureIgnoreCase) >= 0 Then
            _result = True
        End If

        Return _result

    End Function

    ''' <summary>
    ''' Change the content of the dataview depending of the selected option in the combobox
    ''' </summary>
    Private Sub ChangeDatasourceOfComboBoxSelection(ByVal SelectedOption As clsRecordSelection.enSelectionRecord)

        ' "All" binds the table itself, and every other option binds a new view over the same
        ' table with a row filter, so the grid keeps the same columns. The filters test IN (1, -1)
        ' because code here writes -1 for true.
        Dim _newDataview As DataView
        Dim _rowfilter As String = Nothing
        Dim _dgv As DataGridView

        ' change content of Datagridview
        _dgv = dgvRecipients

        If SelectedOption = clsRecordSelection.enSelectionRecord.All Then
            _dgv.DataSource = _dtRecipients
        Else

            ' can not use dataview.table.Findrows
            _dtRecipients.TableName = "Recipients"
            _newDataview = New DataView

            Select Case SelectedOption

                Case clsRecordSelection.enSelectionRecord.Selected
                    _rowfilter = "SendEmail IN (1, -1) "

                Case clsRecordSelection.enSelectionRecord.Duplicate
                    _rowfilter = "Duplicate IN (1, -1) "

                Case clsRecordSelection.enSelectionRecord.NonSelected
                    ' Unselected rows include those with a null SendEmail, as well as 0.
                    _rowfilter = "SendEmail IS NULL OR SendEmail = 0 "

                Case clsRecordSelection.enSelectionRecord.Incorrect
                    _rowfilter = "ErrorInRow IN (1, -1) "

            End Select

            With _newDataview
                .Table = _dtRecipients
                .RowFilter = _rowfilter
            End With

            _dgv.DataSource = _newDataview

        End If

    End Sub

#End Region

#Region "Events (Form)"

    ''' <summary>
    ''' Fills the filter combo and counts the pages, then loads the recently used list and decides
    ''' the personal salutation from Mail. Any exception is shown in a message box.
    ''' </summary>
    Private Sub frmSerienmail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            With Me
                .Text = "AddressKit"
            End With

            FillComboboxSelection()

            p_container.Controls("p_1").BringToFront() ' for designing purposes

            ' Every Panel directly inside p_container counts as a page, so another panel placed
            ' there changes _PageCount and with it which page enables Finish.
            For Each _control As Control In p_container.Controls
                If TypeOf (_control) Is Panel Then
                    _PageCount += 1
                End If
            Next

            GetRegistryKeys()
            PreparePanelDatabase()

            _PersonalSalutation = GetPersonalSalutation()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region "Events (Buttons)"

    ''' <summary>
    ''' Jumps to the clicked step, whose digit after "b_" becomes the page number, then disables the
    ''' step buttons after it.
    ''' </summary>
    Private Sub b_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_1.Click, b_2.Click, b_3.Click, b_4.Click

        _PageNumber = _
            Integer.Parse(CType(sender, Control).Name.Substring(2, 1))
        UpdateUI()
        DisableButtonsInLeftPanel()

    End Sub

    ''' <summary>
    ''' Dialog canceln
    ''' </summary>
    Private Sub b_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_cancel.Click
        ' While a send runs, Cancel never closes the form. On Yes it sets pIsSendingCancelled and
        ' clears pSendingEmails, so the next click of Cancel closes the form.
        Dim _result As Boolean = True

        If Definitions.pSendingEmails Then
            _result = False

            If clsFunctions.AskUser(_cAskForCancelSending) = Windows.Forms.DialogResult.Yes Then
                Definitions.pIsSendingCancelled = True
                Definitions.pSendingEmails = False
            End If

            _result = False
        End If

        If _result Then
            Me.Close()
        End If
    End Sub

    Private Sub b_previous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_previous.Click
        _PageNumber -= 1
        UpdateUI()
        ' As with the step buttons, later steps are reached again only through Next.
        DisableButtonsInLeftPanel()
    End Sub

    Private Sub b_next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_next.Click

        ' Runs the checks and loading for the page being left. Only on success does the page
        ' number advance, the next step button become enabled and the UI update. On failure
        ' _ErrorMessage is shown, so every failing branch has to set it first.
        Dim _result As Boolean = False

        Select Case _PageNumber
            Case 1
                If CheckFile() Then
                    ' The file that was checked, typed or picked, is the one that is read.
                    _AccessDatabase = tboDatabase.Text
                    ' Records the path in the recently used list and rebuilds the list, so the new
                    ' entry appears at once.
                    WriteRegistryKey()
                    GetRegistryKeys()
                    PreparePanelDatabase()
                    tslDatabase.Text = _cDatenbank & _AccessDatabase

                    If GetDatasources() Then
                        SelectViewsFromTable()
                        PreparePanelDatasource()
                        _result = True
                    Else
                        _result = False
                    End If
                Else
                    _result = False
                End If

            Case 2
                CheckDatasource()

                If _SerienbriefID > 0 Then
                    If GetRecipients(_SerienbriefID) Then
                        If ExistsColumn(_cEmailColumn) Then
                            If ExistsColumn(_cColumnNameSalutation) Then

                                ' Order matters here: marking errors sets SendEmail to 0 before
                                ' the count, and both flag columns are set before the grid binds,
                                ' so CellPainting colors the rows correctly.
                                MarkErrorRecords()
                                CheckForDuplicateEmailAddresses()

                                CountSelectedRecords()
                                PrepareDatagridRecipients()
                                PreparePanelRecipients()
                                _result = True
                            Else
                                _ErrorMessage = _cErrorNoSalutationColumn
                                _result = False
                            End If
                        Else
                            _ErrorMessage = _cErrorNoEmailColumn
                            _result = False
                        End If
                    Else
                        _result = False
                    End If
                Else
                    _ErrorMessage = _cErrorNoDatasource
                    _result = False
                End If

            Case 3
                ' Sampled here so the summary page and the report show Outlook's state at this
                ' point.
                _IsOutlookOffline = clsFunctions.IsOutlookOffline()
                ' Counted again because the user may have changed checkboxes on the recipients
                ' page.
                CountSelectedRecords()

                If _CountSelectedRecords > 0 Then
                    PrepareLastPanel()
                    _result = True
                Else
                    _ErrorMessage = _cErrorNoSelectedRecords
                End If

            Case 4
                _result = True

            Case Else
                _result = True
        End Select

        If _result Then
            _PageNumber += 1
            ' Past the last page the number grows but the UI does not change.
            If _PageNumber <= _PageCount Then
                tlb_sample.Controls(_cButton & _PageNumber.ToString).Enabled = True
                UpdateUI()
            End If
        Else
            MessageBox.Show(_ErrorMessage, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Dialog schliessen, Ablauf aktivieren
    ''' </summary>
    Private Sub b_finish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_finish.Click

        ' Asks once more, then sends, builds the report mail and sets DialogResult to OK, which
        ' closes the modal form. Answering No leaves the form open on the last page. The report
        ' mail is created after sending even when errors occurred, and it lists them.
        Dim _cancel As Boolean = False

        If clsFunctions.AskUser(_cAskForSending) = Windows.Forms.DialogResult.No Then
            _cancel = True
        End If

        Try
            If Not _cancel Then
                SendEmails()
                CreateNewEmail()
                DialogResult = Windows.Forms.DialogResult.OK
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the text box and _AccessDatabase together. Page 1's Next sets _AccessDatabase from the
    ''' text box again in any case.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ofdDatabase.Filter = _cFilterAccessFiles
        If ofdDatabase.ShowDialog = Windows.Forms.DialogResult.OK Then
            With Me
                .tboDatabase.Text = .ofdDatabase.FileName
                _DirectoryAccessFile = Path.GetDirectoryName(.ofdDatabase.FileName)
                _AccessDatabase = .ofdDatabase.FileName
            End With
        End If
    End Sub

    ''' <summary>
    ''' After the dialog returns OK, data sources are reloaded from the file and the list is
    ''' rebound, so the new entry appears.
    ''' </summary>
    Private Sub btnNewDatasource_Click(sender As System.Object, e As System.EventArgs) Handles btnNewDatasource.Click

        Dim _frmDatenquelle As frmDatenquelleNeu

        _frmDatenquelle = New frmDatenquelleNeu

        With _frmDatenquelle
            .AccessDatabase = _AccessDatabase
            .Mailingart = _cCodeEmail
            If .ShowDialog = DialogResult.OK Then

                If GetDatasources() Then
                    SelectViewsFromTable()
                    PreparePanelDatasource()
                End If

            End If
        End With

        _frmDatenquelle.Dispose()

    End Sub

    ''' <summary>
    ''' Without a selection it shows a notice instead of the info dialog.
    ''' </summary>
    Private Sub btnInfoDatasource_Click(sender As System.Object, e As System.EventArgs) Handles btnInfoDatasource.Click
        With lboDatasources

            If .SelectedIndex >= 0 Then
                ShowInfoDatasource()
            Else
                MessageBox.Show(_cNoEntrySelected, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        End With
    End Sub

    ''' <summary>
    ''' .Text is the name shown in the list and goes into the question at %. The list row is removed
    ''' only when the database delete affected a row.
    ''' </summary>
    Private Sub btnDeleteDatasource_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteDatasource.Click

        Dim _sbID As Integer

        With lboDatasources
            If .SelectedIndex >= 0 Then

                If clsFunctions.AskUser(_cAskForDeleteDatasource.Replace(_cPercent, .Text)) = Windows.Forms.DialogResult.Yes Then
                    _sbID = CInt(.SelectedValue)

                    If DeleteDatasource(_sbID) Then
                        DeleteFromDataTable(_sbID)
                    End If

                End If
            Else
                MessageBox.Show(_cNoEntrySelected, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Without a selected data source the click does nothing.
    ''' </summary>
    Private Sub btnExport_Click(sender As System.Object, e As System.EventArgs) Handles btnExport.Click

        With lboDatasources

            If .SelectedIndex >= 0 Then
                ExportExcel()
            End If

        End With

    End Sub
    ''' <summary>
    ''' After a delete, the path box is cleared and the list is rebuilt from the registry. The
    ''' delete button state is refreshed either way.
    ''' </summary>
    Private Sub btnDeleteRegistryKey_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteRegistryKey.Click
        With lboMRU

            If .SelectedIndex >= 0 Then

                If DeleteRegistryKey() Then
                    Me.tboDatabase.Text = String.Empty
                    GetRegistryKeys()
                End If

                PreparePanelDatabase()
            Else
                MessageBox.Show(_cNoEntrySelected, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        End With

    End Sub

    ''' <summary>
    ''' The count is set to 0 directly, because every row now holds SendEmail 0.
    ''' </summary>
    Private Sub btnExcludeAll_Click(sender As System.Object, e As System.EventArgs) Handles btnExcludeAll.Click
        ChangeStatusVersenden(0)
        _CountSelectedRecords = 0
        Me.tboSelected2.Text = _CountSelectedRecords.ToString
    End Sub

    ''' <summary>
    ''' Counted again rather than taken from the row total, because error rows stay excluded.
    ''' </summary>
    Private Sub btnSelectAll_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectAll.Click
        ChangeStatusVersenden(-1)
        CountSelectedRecords()
        Me.tboSelected2.Text = _CountSelectedRecords.ToString
    End Sub

    ''' <summary>
    ''' Counts after the dialog, since an OK result has rewritten SendEmail for the chosen range.
    ''' </summary>
    Private Sub btnFilter_Click(sender As System.Object, e As System.EventArgs) Handles btnFilter.Click
        GetRecordNumbers()
        CountSelectedRecords()
        Me.tboSelected2.Text = _CountSelectedRecords.ToString
    End Sub

    ''' <summary>
    ''' Checks the current grid row in order: it must be free of errors, marked for sending and have
    ''' an address. Only then is a test sent for its ID. The single message in Finally shows every
    ''' result text, success included.
    ''' </summary>
    Private Sub btnTestEmail_Click(sender As System.Object, e As System.EventArgs) Handles btnTestEmail.Click

        Dim _ErrorMessage As String = Nothing
        Dim _dr As DataRowView

        Try
            With dgvRecipients

                ' With an empty grid nothing happens and no message is shown.
                If .RowCount > 0 Then

                    If .CurrentRow IsNot Nothing Then
                        ' DataBoundItem is a DataRowView whether the grid is bound to the table or
                        ' to a filtered view.
                        _dr = DirectCast(.CurrentRow.DataBoundItem, DataRowView)

                        If Not CBool(_dr.Item(_cColumnError)) Then
                            ' DBNull is tested first, because CBool on DBNull would throw.
                            If _dr.Item(_cColumnVersenden) IsNot DBNull.Value AndAlso CBool(_dr.Item(_cColumnVersenden)) Then
                                If _dr.Item(_cEmailColumn) IsNot DBNull.Value Then
                                    If SendTestEmail(CInt(_dr.Item(_cColumnNameID))) Then
                                        _ErrorMessage = _cTestmailOK
                                    End If
                                Else
                                    _ErrorMessage = _cErrorNoEmailAddress
                                End If
                            Else
                                _ErrorMessage = _cErrorRecordSelectedNotForSend
                            End If
                        Else
                            _ErrorMessage = _cErrorRecordSelectedNotOK
                        End If
                    Else
                        _ErrorMessage = _cErrorNoRecordSelected
                    End If
                End If
            End With

        Catch ex As Exception
            _ErrorMessage = ex.Message
        Finally
            If Not String.IsNullOrEmpty(_ErrorMessage) Then
                MessageBox.Show(_ErrorMessage, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Try

    End Sub

#End Region

#Region "Events (other)"

    ''' <summary>
    ''' A selected entry becomes the current database when the file exists. Otherwise the user is
    ''' offered to delete the entry. The &gt;= 0 check ignores events without a selection.
    ''' </summary>
    Private Sub lboMRU_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lboMRU.SelectedIndexChanged
        With Me
            If .lboMRU.SelectedIndex >= 0 Then
                _AccessDatabase = .lboMRU.Items(.lboMRU.SelectedIndex).ToString
                If File.Exists(_AccessDatabase) Then
                    .tboDatabase.Text = _AccessDatabase
                Else
                    If clsFunctions.AskUser(_cAskForDeleteEntry.Replace(_cPercent, _AccessDatabase)) = Windows.Forms.DialogResult.Yes Then
                        If DeleteRegistryKey() Then
                            Me.tboDatabase.Text = String.Empty
                            GetRegistryKeys()
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Rebinds the grid for the chosen filter, but only after FillComboboxSelection has finished.
    ''' </summary>
    Private Sub cboSelection_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboSelection.SelectedIndexChanged

        Dim _selection As clsRecordSelection

        If _ComboBoxSelectionInitialized Then
            With cboSelection
                If .SelectedIndex >= 0 Then
                    _selection = DirectCast(.SelectedItem, clsRecordSelection)
                    ChangeDatasourceOfComboBoxSelection(_selection.SelectionOption)
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Duplicate rows turn yellow and error rows orange-red. Because error is tested second, a row
    ''' that is both shows orange-red. Header rows, with index -1, are skipped. Both flag columns
    ''' are hidden but still present in the grid.
    ''' </summary>
    Private Sub dgvRecipients_CellPainting(sender As Object, e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvRecipients.CellPainting
        If e.RowIndex >= 0 Then

            If dgvRecipients.Rows(e.RowIndex).Cells(_cColumnDuplikat).Value Then
                e.CellStyle.BackColor = Color.Yellow
            End If

            If dgvRecipients.Rows(e.RowIndex).Cells(_cColumnError).Value Then
                e.CellStyle.BackColor = Color.OrangeRed
            End If

        End If
    End Sub

    ''' <summary>
    ''' When the SendEmail cell of an error row is entered, it is locked so its checkbox cannot be
    ''' ticked. Any exception is ignored.
    ''' </summary>
    Private Sub dgvRecipients_CellEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRecipients.CellEnter
        Try
            Dim _col As Int32
            Dim _dr As DataRowView

            _col = dgvRecipients.Columns(_cColumnVersenden).Index
            _dr = DirectCast(dgvRecipients.Rows(e.RowIndex).DataBoundItem, DataRowView)

            If e.ColumnIndex = _col Then
                If _dr.Item(_cColumnError) Then
                    dgvRecipients.CurrentCell.ReadOnly = True
                Else
                    dgvRecipients.CurrentCell.ReadOnly = False
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Second guard for error rows: if the SendEmail value stored in the row is true when the cell
    ''' is validated, a message appears and e.Cancel keeps the focus in the cell.
    ''' </summary>
    Private Sub dgvRecipients_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvRecipients.CellValidating

        Dim _dr As DataRowView
        Dim _colNo As Integer
        Dim _error As String = String.Empty

        Try

            _colNo = dgvRecipients.Columns(_cColumnVersenden).Index
            _dr = DirectCast(dgvRecipients.Rows(e.RowIndex).DataBoundItem, DataRowView)

            If _dr IsNot Nothing Then
                If e.ColumnIndex = _colNo Then
                    If _dr.Item(_cColumnError) Then
                        If _dr.Item(_cColumnVersenden) Then
                            _error = "Die aktuelle Zeile weist einen Fehler auf und kann deshalb nicht berücksichtigt werden."
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            _error = ex.Message
        Finally
            If _error.Length > 0 Then
                MessageBox.Show(_error, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the selected count in tboSelected2 current as the user moves between rows after
    ''' changing checkboxes. Any exception is ignored.
    ''' </summary>
    Private Sub dgvRecipients_RowEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRecipients.RowEnter
        Try
            CountSelectedRecords()
            With tboSelected2
                .Text = _CountSelectedRecords.ToString
            End With
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Events (Send)"

    ''' <summary>Anzeige der versendeten Datensätze</summary>
    Private Sub _send_ItemSend(ByVal EmailAddress As String, ByVal Counter As Integer, ByVal Count As Integer) Handles _send.ItemSend

        ' Replaces the notice text with the start message plus "Datensatz n von m" and moves the
        ' progress bar to n. Example: Counter 3 and Count 10 show "Datensatz 3 von 10".
        With Me.tboHinweise
            .Text = _StartMessage & Environment.NewLine & _cDatensatz & Counter.ToString & _cVon & Count.ToString
        End With

        With Me.tspSend
            .Value = Counter
        End With

        ' DoEvents lets the form repaint and handle clicks such as Cancel while the send runs on
        ' the UI thread.
        Application.DoEvents()

    End Sub

#End Region

End Class
