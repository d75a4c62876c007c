' Shows how many records a main query and an exclusion query return and exports the chosen sets to
' an Excel workbook. The caller sets the properties before the form loads. On load,
' GetDatasourceInformation counts the records and PrepareForm shows the counts and sets up the
' checkboxes. The export button then calls ExportExcel, which writes each checked set to its own
' worksheet and closes the form on success.
Imports Microsoft.Office.Interop.Excel

Public Class frmAusgabe

#Region " Class variables "
    ''' <summary>
    ''' Both counts are filled on load and stay 0 when a query is empty or its count fails; a 0
    ''' disables the matching checkbox in PrepareForm.
    ''' </summary>
    Private _CountRecords As Integer
    Private _CountRecordsExclusion As Integer
    Private _SerienbriefID As Integer
    Private _Database As String
    Private _Datasource As String
    Private _SQLCommand As String
    Private _SQLCommandExclusion As String
    Private _Adressenart As String
#End Region

#Region " Ereignisprozeduren Steuerelemente "
    Private Sub btnAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbbrechen.Click

        Me.Close()

    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' Write-only; the value is only handed on to the exporter in ExportExcel.
    ''' </summary>
    Public WriteOnly Property SerienbriefID() As Integer
        Set(ByVal value As Integer)

            _SerienbriefID = value

        End Set
    End Property
    Public Property Database() As String
        Get
            Return _Database
        End Get
        Set(ByVal value As String)

            _Database = value

        End Set
    End Property
    Public Property Datasource() As String
        Get
            Return _Datasource
        End Get
        Set(ByVal value As String)

            _Datasource = value

        End Set
    End Property
    Public Property SQLCommand() As String
        Get
            Return _SQLCommand
        End Get
        Set(ByVal value As String)

            _SQLCommand = value

        End Set
    End Property
    Public Property SQLCommandExclusion() As String
        Get
            Return _SQLCommandExclusion
        End Get
        Set(ByVal value As String)

            _SQLCommandExclusion = value

        End Set
    End Property
    Public Property Adressenart() As String
        Get
            Return _Adressenart
        End Get
        Set(ByVal value As String)

            _Adressenart = value

        End Set
    End Property
#End Region

#Region " Private methoden "
    ''' <summary>
    ''' Each stored query is wrapped as a derived table, so "SELECT * FROM X" becomes "SELECT
    ''' COUNT(*) AS Anzahl FROM (SELECT * FROM X)". Errors are shown here and not rethrown, so
    ''' PrepareForm still runs with whatever counts were set.
    ''' </summary>
    Private Sub GetDatasourceInformation()

        Try

            Dim objSql As clsSql = Nothing
            Dim strSql As String

            objSql = New clsSql
            With objSql
                .AccessDatabase = _Database

                ' The exclusion query is counted only inside this branch, so an empty main command
                ' leaves both counts at 0.
                If Not String.IsNullOrEmpty(_SQLCommand) Then
                    strSql = "SELECT COUNT(*) AS Anzahl FROM (%)".Replace("%", _SQLCommand)
                    If .GetSingleValue(strSql, clsSql.enValueType.IntegerValue) Then
                        _CountRecords = .SingleIntegerValue
                    End If

                    If Not String.IsNullOrEmpty(_SQLCommandExclusion) Then
                        strSql = "SELECT COUNT(*) AS Anzahl FROM (%)".Replace("%", _SQLCommandExclusion)
                        If .GetSingleValue(strSql, clsSql.enValueType.IntegerValue) Then
                            _CountRecordsExclusion = .SingleIntegerValue
                        End If
                    End If
                End If

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Must run after GetDatasourceInformation, because it reads the counts that method sets.
    ''' </summary>
    Private Sub PrepareForm()

        With Me

            .tboDatasource.Text = _Datasource

            .tboCountRecords.Text = _CountRecords.ToString
            .tboCountRecordsExclusion.Text = _CountRecordsExclusion.ToString

            ' With no records, the set can't be exported; otherwise it is preselected.
            If _CountRecords = 0 Then
                .chkExport.Checked = False
                .chkExport.Enabled = False
            Else
                .chkExport.Checked = True
                .chkExport.Enabled = True
            End If

            If _CountRecordsExclusion = 0 Then
                .chkExportExclusion.Checked = False
                .chkExportExclusion.Enabled = False
            Else
                .chkExportExclusion.Checked = True
                .chkExportExclusion.Enabled = True
            End If

        End With

    End Sub
    ''' <summary>
    ''' The worksheet numbers passed to the exporter count up from 1 in the order the sets are
    ''' written, so a lone exclusion export goes to sheet 1.
    ''' </summary>
    Private Function ExportExcel() As Boolean

        Try
            Dim blnSuccessful As Boolean = True
            Dim objExportExcel As ExportExcel
            Dim intWorkSheet As Integer
            Dim intWorkSheetCounter As Integer = 1

            ' A second worksheet is reserved only when both counts are positive. With counts 5 and
            ' 0, one sheet is created and the recipients go to sheet 1.
            If _CountRecords > 0 And _CountRecordsExclusion > 0 Then
                intWorkSheetCounter = 2
            End If

            objExportExcel = New ExportExcel(intWorkSheetCounter)

            With objExportExcel
                .AccessDatabase = _Database
                .SerienbriefID = _SerienbriefID
                .Adressenart = _Adressenart
                .SQLCommand = _SQLCommand
                .SQLCommandExclusion = _SQLCommandExclusion

                If chkExport.Checked Then
                    ' intWorkSheet starts at 0, so the first checked set gets sheet 1 and the
                    ' second gets sheet 2.
                    intWorkSheet += 1
                    blnSuccessful = .ExportRecipients(intWorkSheet)
                End If

                ' If the main export fails, the exclusion export is skipped. If the main set was
                ' unchecked, blnSuccessful is still True and the exclusion export runs.
                If Not blnSuccessful Then
                    MessageBox.Show(objExportExcel.ErrorMessage, "AddressKit", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                If chkExportExclusion.Checked Then
                    intWorkSheet += 1
                    blnSuccessful = .ExportExcludedRecipients(intWorkSheet)
                End If
            End With

            ' Returns the result of the last export that ran.
            Return blnSuccessful

        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function
#End Region

#Region " Ereignisprozeduren "
    Private Sub frmAusgabe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            ' The order matters: the counts must be loaded before PrepareForm reads them.
            GetDatasourceInformation()
            PrepareForm()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region " Ereignisprozeduren Steuerelemente "
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click

        Try

            ' The form closes only when the export reports success, so after a failure the user
            ' can change the selection and try again.
            If chkExport.Checked Or chkExportExclusion.Checked Then
                If Me.ExportExcel Then
                    Close()
                End If
            Else
                MessageBox.Show("Die Adressen werden nur in eine Excel-Arbeitsmappe ausgegeben, wenn mindestens eines " & _
                                "der Kontrollkästchen aktiviert worden ist.", "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

        End Try

    End Sub
#End Region

End Class
