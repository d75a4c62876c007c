' Loads recipient records for one SerienbriefID from an Access database through OLE DB. GetRecords
' first has GetSqlStringOfView read the stored SQL text of that ID from TSerienbrief. BuildSql
' then splices AdditionalColumns in front of its FROM clause, and the result is run against
' Filename. An integer ID column numbered from 1 is added afterwards and becomes the primary key.
' Failures before the query land in ErrorMessage and leave Recipients unchanged, while failures
' during the query are thrown.
Imports System.Data.OleDb
Imports System.Text

Public Class clsDatasource

    Private Const _cCodeWorksheet As String = "$"
    Private Const _cErrorMessageRead As String = "Fehler beim Lesen: "
    Private Const _cErrorConnectionString As String = "Die Verbindungszeichenfolge konnte nicht zusammengestellt werden."
    Private Const _cErrorNoSqlStringForView As String = "Die SQL-Abfrage für die ausgewählte Datenquelle existiert nicht."
    Private Const _cSelect As String = "SELECT "
    Private Const _cSelectDistinctRow As String = "SELECT DISTINCTROW "
    Private Const _cAllColumns As String = " * "
    Private Const _cFrom As String = " FROM "
    Private Const _cWhere As String = " WHERE "
    Private Const _cBracketOpen As String = "["
    Private Const _cBracketClose As String = "]"
    Private Const _cTop As String = " TOP "
    ''' <summary>
    ''' Name of the column GetRecords appends and makes the key; if the query already returns a
    ''' column of this name, the Add fails and GetRecords rethrows.
    ''' </summary>
    Private Const _cColumnNameID As String = "ID"

    ''' <summary>
    ''' Reads the stored SQL text; its AccessDatabase is set to Filename on every lookup.
    ''' </summary>
    Private _Sql As clsSql

    'Properties

    Private _Filename As String
    Private _Datasource As String
    Private _SerienbriefID As Integer
    Private _Filter As String
    Private _dtRecipients As DataTable

    ''' <summary>
    ''' Inserted verbatim before FROM, so it must bring its own leading comma, as in ", City".
    ''' </summary>
    Private _AdditionalColumns As String
    Private _ErrorMessage As String

    Public Property Filename() As String
        Get
            Filename = _Filename
        End Get
        Set(ByVal value As String)
            _Filename = value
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

    Public Property SerienbriefID() As Integer
        Get
            SerienbriefID = _SerienbriefID
        End Get
        Set(ByVal value As Integer)
            _SerienbriefID = value
        End Set
    End Property

    Public Property Filter() As String
        Get
            Filter = _Filter
        End Get
        Set(ByVal value As String)
            _Filter = value
        End Set
    End Property

    Public ReadOnly Property Recipients() As DataTable
        Get
            Recipients = _dtRecipients
        End Get
    End Property

    Public Property AdditionalColumns As String
        Get
            AdditionalColumns = _AdditionalColumns
        End Get
        Set(ByVal value As String)
            _AdditionalColumns = value
        End Set

    End Property

    Public ReadOnly Property ErrorMessage() As String
        Get
            ErrorMessage = _ErrorMessage
        End Get
    End Property

    'Methods

    Public Sub New()

        _Sql = New clsSql

    End Sub

    Public Sub New(ByVal Filename As String)

        _Filename = Filename
        _Sql = New clsSql

    End Sub

    Public Function GetRecords(Optional ByVal MaxRecords As Integer = 0) As DataTable

        Dim strConnectionString As String
        Dim strSql As String
        Dim strSqlString As String

        Dim daDataAdapter As New OleDbDataAdapter

        strSqlString = GetSqlStringOfView()

        If Not String.IsNullOrEmpty(strSqlString) Then

            strConnectionString = clsFunctions.GetConnectionString(Filename)
            strSql = BuildSql(strSqlString, MaxRecords)

            If Not String.IsNullOrEmpty(strConnectionString) AndAlso _
                Not String.IsNullOrEmpty(strSql) Then


                ' The old table is replaced before the query runs, so after a thrown error
                ' Recipients holds the new, empty or partly filled table.
                _dtRecipients = New DataTable


                Try
                    Using cn As New OleDbConnection(strConnectionString)

                        cn.Open()

                        'Datatable füllen
                        Using cmd As New OleDbCommand(strSql, cn)

                            With cmd
                                .CommandType = CommandType.Text
                            End With

                            daDataAdapter.SelectCommand = cmd

                            ' Fill builds the columns from the result set. The ID column is then
                            ' added, numbered, and only after that made the key, because a key
                            ' needs a unique value in every row.
                            daDataAdapter.Fill(_dtRecipients)

                            AddDataColumnForPrimaryKey()
                            FillDataColumnPrimaryKey()

                            With _dtRecipients
                                .PrimaryKey = New DataColumn() {.Columns(_cColumnNameID)}

                            End With

                        End Using 'cmd

                        cn.Close()

                    End Using 'cn
                Catch ex As OleDbException
                    ' Provider errors get the read-error prefix; any other exception, such as the
                    ' duplicate ID column, is rethrown with its message only.
                    Throw New Exception(_cErrorMessageRead & System.Environment.NewLine & ex.Message)
                Catch ex As Exception
                    Throw New Exception(ex.Message)
                End Try

            Else

                ' Reached when Filename is empty or BuildSql found no " FROM ", and no query runs.
                _ErrorMessage = _cErrorConnectionString

            End If

        Else

            _ErrorMessage = _cErrorNoSqlStringForView

        End If

        ' Nothing if no call has reached the query yet, or the table of an earlier call when this
        ' one stopped before the query.
        GetRecords = _dtRecipients

    End Function

    Private Sub AddDataColumnForPrimaryKey()

        'Add new column for the columen with the primary key to the DataTable
        With _dtRecipients.Columns.Add(_cColumnNameID, GetType(Integer))

            ' Rows added to the table later get generated values; the rows Fill already loaded are
            ' numbered by FillDataColumnPrimaryKey.
            .AutoIncrement = True
            .AutoIncrementSeed = 1
            .AutoIncrementStep = 1

        End With

    End Sub

    Private Sub FillDataColumnPrimaryKey()

        Dim datRow As DataRow

        If _dtRecipients.Rows.Count > 0 Then

            For i As Integer = 0 To _dtRecipients.Rows.Count - 1

                datRow = _dtRecipients.Rows(i)
                ' Rows are numbered by position, so three rows get IDs 1, 2 and 3.
                datRow(_cColumnNameID) = i + 1

            Next

        End If

    End Sub

    Private Function BuildSql(ByVal SQLView As String, ByVal MaxRecords As Integer) As String

        Dim stb As New StringBuilder
        Dim strSQL As String
        Dim Pos As Integer

        strSQL = SQLView.Trim


        'Columns
        Pos = strSQL.IndexOf(_cFrom)

        If Pos > 0 Then

            stb.Append(strSQL.Substring(0, Pos))
            stb.Append(_AdditionalColumns)
            stb.Append(Space(1) & strSQL.Substring(Pos))

        End If

        Return stb.ToString

    End Function

    Private Function GetSqlStringOfView() As String

        Dim strSql As String
        Dim strSqlView As String = Nothing

        ' The ID is an Integer, so only digits and a sign enter the query text.
        strSql = "SELECT SbSQL FROM TSerienbrief WHERE SbID=" & _SerienbriefID.ToString

        With _Sql
            .AccessDatabase = Filename
            Try
                If .GetSingleValue(strSql, clsSql.enValueType.StringValue) Then

                    strSqlView = .SingleStringValue
                    ' Line breaks become spaces so that a FROM starting a new line in the stored
                    ' text still matches " FROM " in BuildSql.
                    strSqlView = strSqlView.Replace(vbCrLf, Space(1))

                Else
                    ' On a False result or an exception, the message is taken from the clsSql
                    ' object and Nothing is returned, which GetRecords treats as a missing query.
                    _ErrorMessage = .ErrorMessage
                End If
            Catch ex As Exception
                _ErrorMessage = .ErrorMessage
            End Try

        End With

        Return strSqlView

    End Function

End Class
