''' <summary>
''' Dialog that shows details of one data source. The caller sets the database, name, description,
''' creation time and the main and exclusion SQL queries through the properties before the form
''' loads. On Load it runs each query wrapped in a row count against that database, then copies the
''' stored values and both counts into the text boxes. Values set after Load are not shown. The OK
''' button closes the dialog with DialogResult.OK.
''' </summary>
Public Class frmInfoDatasource

#Region "Internal Fields"
    ''' <summary>
    ''' Both counts start at zero and stay zero when their query is empty, the lookup fails or an
    ''' exception occurs.
    ''' </summary>
    Private _CountRecords As Integer
    Private _CountRecordsExclusion As Integer
    Private _SerienbriefID As Integer
    Private _Database As String
    Private _Datasource As String
    Private _Description As String
    Private _DatasourceCreated As DateTime
    Private _SQLCommand As String
    Private _SQLCommandExclusion As String
#End Region

#Region "Properties (Public Writeonly)"
    Public WriteOnly Property SerienbriefID() As Integer
        Set(ByVal value As Integer)
            _SerienbriefID = value
        End Set
    End Property
#End Region

#Region "Properties (Public)"
    Public Property Database() As String
        Get
            Database = _Database
        End Get
        Set(ByVal value As String)
            _Database = value
        End Set
    End Property

    Public Property Datasource() As String
        Get
            Datasource = _Datasource
        End Get
        Set(ByVal value As String)
            _Datasource = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Description = _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property

    Public Property DatasourceCreated() As DateTime
        Get
            DatasourceCreated = _DatasourceCreated
        End Get
        Set(ByVal value As DateTime)
            _DatasourceCreated = value
        End Set
    End Property

    Public Property SQLCommand() As String
        Get
            SQLCommand = _SQLCommand
        End Get
        Set(ByVal value As String)
            _SQLCommand = value
        End Set
    End Property

    Public Property SQLCommandExclusion() As String
        Get
            SQLCommandExclusion = _SQLCommandExclusion
        End Get
        Set(ByVal value As String)
            _SQLCommandExclusion = value
        End Set
    End Property
#End Region

#Region "Private Methods"
    Private Sub GetDatasourceInformation()
        Try
            Dim SQL As New clsSql
            Dim SQLCommand As String

            With SQL
                ' The database must be set before Load, because both counts are read from it here.
                .AccessDatabase = _Database

                If Not String.IsNullOrEmpty(_SQLCommand) Then
                    ' The query becomes a derived table, so "SELECT a FROM t" turns into "SELECT
                    ' COUNT(*) AS Anzahl FROM (SELECT a FROM t)"; the stored command must
                    ' therefore be a SELECT that can stand as a subquery.
                    SQLCommand = "SELECT COUNT(*) AS Anzahl FROM (%)".Replace("%", _SQLCommand)

                    ' The count is taken only when GetSingleValue reports success; otherwise the
                    ' field keeps its earlier value.
                    If .GetSingleValue(SQLCommand, clsSql.enValueType.IntegerValue) = True Then
                        _CountRecords = .SingleIntegerValue
                    End If

                    ' This check sits inside the main-query branch, so the exclusion count is only
                    ' computed when a main query is also set.
                    If Not String.IsNullOrEmpty(_SQLCommandExclusion) Then
                        SQLCommand = "SELECT COUNT(*) AS Anzahl FROM (%)".Replace("%", _SQLCommandExclusion)

                        If .GetSingleValue(SQLCommand, clsSql.enValueType.IntegerValue) = True Then
                            _CountRecordsExclusion = .SingleIntegerValue
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            ' The error is shown here and not passed on, so Load still goes on to PrepareForm with
            ' whatever counts were set.
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub PrepareForm()
        With Me
            .tboDatabase.Text = _Database
            .tboDatasource.Text = _Datasource
            ' An unset creation time shows as DateTime's default value, formatted for the current
            ' culture.
            .tboCreated.Text = _DatasourceCreated.ToString
            .tboCountRecords.Text = _CountRecords.ToString
            .tboCountRecordsExclusion.Text = _CountRecordsExclusion.ToString
            .tboDescription.Text = _Description
        End With
    End Sub
#End Region

#Region "Private Events"
    Private Sub frmInfoDatasource_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Daten zu den Datenquellen holen
            GetDatasourceInformation()

            ' Formular vorbereiten
            PrepareForm()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
#End Region
End Class
