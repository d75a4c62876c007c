' Runs single SQL statements against an Access database file through OleDb. Setting AccessDatabase
' builds the connection string. GetSingleValue executes a SELECT and stores one scalar in the
' typed property chosen by enValueType, and ExecuteSQL runs an INSERT, UPDATE or DELETE and
' returns the number of affected rows. Each call opens and closes its own connection, so no
' connection is kept between calls. Failures while opening or executing are caught: they set
' ErrorMessage and are reported as False or -1.
Imports System.Data.OleDb

Public Class clsSql

#Region "Constants"
    ''' <summary>
    ''' Marks where the database path goes in _cErrorConnection.
    ''' </summary>
    Private Const _cPercent As String = "%"
    Private Const _cSemicolon As String = ";"
    ''' <summary>
    ''' ExecuteSQL returns this when opening or executing fails; rejected input returns 0 instead.
    ''' </summary>
    Private Const _cErrorCode As Integer = -1

    ''' <summary>
    ''' The trailing space means the keyword must be followed by a space, so "SELECT*" or a line
    ''' break after the keyword is rejected.
    ''' </summary>
    Private Const _cSelect As String = "SELECT "
    Private Const _cInsert As String = "INSERT "
    Private Const _cUpdate As String = "UPDATE "
    Private Const _cDelete As String = "DELETE "

    Private Const _cErrorConnection As String = "Fehler beim Aufbau einer Verbindung zur Datenbank %"
    Private Const _cErrorMissingConnectionString As String = "Es wurde keine Verbindungszeichenfolge angegeben."
    Private Const _cErrorMissingSQLString As String = "Es wurde kein SQL-Befehl angegeben."
    Private Const _cErrorNoSelectCommand As String = "Es wurde kein SELECT-Befehl angegeben."
    Private Const _cErrorNoActionQuery As String = "Es wurde keine Aktionsabfrage angegeben."
#End Region

#Region "Enums"
    Public Enum enValueType
        IntegerValue
        DateValue
        StringValue
    End Enum
#End Region

#Region "Variables"
    ''' <summary>
    ''' Stays empty until AccessDatabase is set to a non-empty path, and both methods refuse to run
    ''' while it is empty.
    ''' </summary>
    Private _ConnectionStringAccess As String
    Private _AccessDatabase As String
    Private _SQL As String
    Private _SingleStringValue As String
    Private _SingleDateValue As Date
    Private _SingleIntegerValue As Integer
    Private _ErrorMessage As String
#End Region

#Region "Properties"
    Property AccessDatabase() As String
        Get
            Return _AccessDatabase
        End Get
        Set(ByVal value As String)
            _AccessDatabase = value
            ' Setting an empty path keeps the previous connection string, so the earlier database
            ' stays in use.
            BuildConnectionString()
        End Set
    End Property

    Property SQL() As String
        Get
            Return _SQL
        End Get
        Set(ByVal value As String)
            _SQL = value
        End Set
    End Property

    ReadOnly Property SingleStringValue() As String
        Get
            Return _SingleStringValue
        End Get
    End Property

    ReadOnly Property SingleDateValue() As Date
        Get
            Return _SingleDateValue
        End Get
    End Property

    ReadOnly Property SingleIntegerValue() As Integer
        Get
            Return _SingleIntegerValue
        End Get
    End Property

    ''' <summary>
    ''' Holds the last failure message. Successful calls leave it unchanged, so read it only after a
    ''' failed result.
    ''' </summary>
    ReadOnly Property ErrorMessage() As String
        Get
            Return _ErrorMessage
        End Get
    End Property
#End Region

#Region "Create/Destroy"
    Public Sub New()

    End Sub
#End Region

#Region "Functions"
    Private Sub BuildConnectionString()
        If Not String.IsNullOrEmpty(_AccessDatabase) Then
            ' For the path kunden.accdb, the provider prefix is followed by "Data
            ' Source=kunden.accdb;".
            _ConnectionStringAccess = pcConnectionStringAccess & _AccessDatabase & _cSemicolon
        End If
    End Sub

    Public Function GetSingleValue(ByVal SQL As String, ByVal ValueType As enValueType) As Boolean
        Dim lOK As Boolean = True
        ' All three results are cleared first, so a failed call leaves Nothing, 0 and
        ' Date.MinValue rather than an earlier value.
        _SingleStringValue = Nothing
        _SingleIntegerValue = 0
        _SingleDateValue = Nothing

        If Not String.IsNullOrEmpty(_ConnectionStringAccess) Then
            If Not String.IsNullOrEmpty(SQL) Then
                ' Leading whitespace is trimmed and the comparison ignores case, so "  select x
                ' from t" is accepted.
                If SQL.Trim.StartsWith(_cSelect, StringComparison.CurrentCultureIgnoreCase) Then
                    Using lCN As New OleDbConnection(_ConnectionStringAccess)
                        Try
                            lCN.Open()

                            Using lCmd As New OleDbCommand(SQL, lCN)
                                Try
                                    Select Case ValueType
                                        Case enValueType.StringValue
                                            ' ExecuteScalar returns the first column of the first
                                            ' row. With no rows it returns Nothing, ToString then
                                            ' throws, and the Catch below turns that into False.
                                            _SingleStringValue = lCmd.ExecuteScalar.ToString
                                        Case enValueType.IntegerValue
                                            ' With no rows, CType turns Nothing into 0 and the
                                            ' call still returns True. A DBNull value throws
                                            ' instead and gives False.
                                            _SingleIntegerValue = CType(lCmd.ExecuteScalar, Int32)
                                        Case enValueType.DateValue
                                            _SingleDateValue = CType(lCmd.ExecuteScalar(), Date)
                                        ' Reached only by values cast from outside the enum; these
                                        ' are read as strings.
                                        Case Else
                                            _SingleStringValue = lCmd.ExecuteScalar.ToString
                                    End Select
                                Catch ex As OleDbException
                                    lOK = False
                                    _ErrorMessage = ex.Message
                                Catch ex As Exception
                                    lOK = False
                                    _ErrorMessage = ex.Message
                                End Try
                            End Using

                            lCN.Close()
                        Catch ex As OleDbException
                            lOK = False
                            ' For the path kunden.accdb, the first line reads "Fehler beim Aufbau
                            ' einer Verbindung zur Datenbank kunden.accdb".
                            _ErrorMessage = _cErrorConnection.Replace(_cPercent, _AccessDatabase) & Environment.NewLine _
                                & ex.Message
                        Catch ex As Exception
                            lOK = False
                            _ErrorMessage = ex.Message
                        Finally
                            ' Closes the connection if an exception left it open; Using then
                            ' disposes of it.
                            If lCN.State = ConnectionState.Open Then lCN.Close()
                        End Try
                    End Using
                Else
                    lOK = False
                    _ErrorMessage = _cErrorNoSelectCommand
                End If
            Else
                lOK = False
                _ErrorMessage = _cErrorMissingSQLString
            End If
        Else
            lOK = False
            _ErrorMessage = _cErrorMissingConnectionString
        End If

        Return lOK
    End Function

    ''' <summary>
    ''' Returns the number of affected rows, or -1 when opening or executing fails. Rejected input
    ''' returns 0, the same as a statement that changed no rows.
    ''' </summary>
    Public Function ExecuteSQL(ByVal strSQL As String) As Integer
        Dim lNumberOfAffectedRows As Integer = 0

        If Not String.IsNullOrEmpty(_ConnectionStringAccess) Then
            If Not String.IsNullOrEmpty(strSQL) Then
                ' Only statements that start with INSERT, UPDATE or DELETE followed by a space
                ' pass, so a SELECT is rejected here.
                If strSQL.Trim.StartsWith(_cInsert, StringComparison.CurrentCultureIgnoreCase) OrElse strSQL.Trim.StartsWith(_cUpdate, StringComparison.CurrentCultureIgnoreCase) OrElse strSQL.Trim.StartsWith(_cDelete, StringComparison.CurrentCultureIgnoreCase) Then
                    Using lCN As New OleDbConnection(_ConnectionStringAccess)
                        Try
                            lCN.Open()

                            Using lCmd As New OleDbCommand(strSQL, lCN)
                                Try
                                    lNumberOfAffectedRows = lCmd.ExecuteNonQuery
                                Catch ex As OleDbException
                                    ' The -1 overwrites any count, and ErrorMessage keeps the
                                    ' provider's message without the connection prefix.
                                    lNumberOfAffectedRows = _cErrorCode
                                    _ErrorMessage = ex.Message
                                Catch ex As Exception
                                    lNumberOfAffectedRows = _cErrorCode
                                    _ErrorMessage = ex.Message
                                End Try
                            End Using

                            lCN.Close()
                        Catch ex As OleDbException
                            lNumberOfAffectedRows = _cErrorCode
                            _ErrorMessage = _cErrorConnection.Replace(_cPercent, _AccessDatabase) & Environment.NewLine _
                                & ex.Message
                        Catch ex As Exception
                            lNumberOfAffectedRows = _cErrorCode
                            _ErrorMessage = ex.Message
                        Finally
                            If lCN.State = ConnectionState.Open Then lCN.Close()
                        End Try
                    End Using
                Else
                    _ErrorMessage = _cErrorNoActionQuery
                End If
            Else
                _ErrorMessage = _cErrorMissingSQLString
            End If
        Else
            _ErrorMessage = _cErrorMissingConnectionString
        End If

        Return lNumberOfAffectedRows
    End Function
#End Region

End Class
