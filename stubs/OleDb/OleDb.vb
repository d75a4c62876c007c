' Stand-in for the Access database engine behind System.Data.OleDb, whose Mono version throws
' NotImplementedException. The members that the add-in calls hand the work to SQLite through
' Mono.Data.Sqlite; the file after "Data Source=" is a SQLite file, and AccessSql translates the
' Access SQL that the add-in sends. It is compiled into the add-in on builds outside Windows, as
' Visual Basic calls a type of the same name in two referenced assemblies ambiguous.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbException
        Inherits Exception

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public NotInheritable Class OleDbConnection
        Implements IDisposable

        Private _sqlite As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Property ConnectionString As String

        Public ReadOnly Property State As ConnectionState
            Get
                If _sqlite Is Nothing Then Return ConnectionState.Closed
                Return _sqlite.State
            End Get
        End Property

        Public Sub Open()
            ' Only Data Source is read. Provider and every other key are ignored, while the public
            ' OleDbConnection rejects a connection string without a Provider.
            Dim m As Match = Regex.Match(If(ConnectionString, ""), "Data Source\s*=\s*([^;]*)", RegexOptions.IgnoreCase)
            Dim file As String = m.Groups(1).Value.Trim()
            If Not m.Success OrElse Not IO.File.Exists(file) Then
                Throw New OleDbException("Die Datei '" & file & "' konnte nicht gefunden werden.", Nothing)
            End If
            _sqlite = New SqliteConnection("Data Source=" & file & ";Version=3;FailIfMissing=True")
            AccessSql.Run(Sub() _sqlite.Open())
        End Sub

        Public Sub Close()
            If _sqlite IsNot Nothing Then _sqlite.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If _sqlite IsNot Nothing Then _sqlite.Dispose()
            _sqlite = Nothing
        End Sub

        Friend ReadOnly Property Sqlite As SqliteConnection
            Get
                If State <> ConnectionState.Open Then Throw New InvalidOperationException("Die Verbindung ist nicht geöffnet.")
                Return _sqlite
            End Get
        End Property
    End Class

    Public NotInheritable Class OleDbParameter
        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub

        Public Property ParameterName As String
        Public Property Value As Object
    End Class

    Public NotInheritable Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim p As New OleDbParameter(parameterName, value)
            Add(p)
            Return p
        End Function

        Public Overloads Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType, ByVal size As Integer) As OleDbParameter
            ' Type and size are dropped, and the value starts as Nothing and is bound later as
            ' DBNull. The public collection keeps type and size on the new parameter.
            Return AddWithValue(parameterName, Nothing)
        End Function
    End Class

    Public NotInheritable Class OleDbCommand
        Implements IDisposable

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        ''' <summary>
        ''' Never read: the text runs as SQL whatever the type, while the public command takes the
        ''' text of a StoredProcedure command as the name of a stored query.
        ''' </summary>
        Public Property CommandType As CommandType = CommandType.Text
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        ''' <summary>The SQLite command with the translated text and the parameters bound by position.</summary>
        Friend Function ToSqlite() As SqliteCommand
            Dim cmd As New SqliteCommand(AccessSql.Translate(CommandText), Connection.Sqlite)
            For Each p As OleDbParameter In Parameters
                Dim v As Object = If(p.Value, DBNull.Value)
                If TypeOf v Is Boolean Then v = If(CBool(v), -1, 0)
                cmd.Parameters.Add(New SqliteParameter With {.Value = v})
            Next
            Return cmd
        End Function

        Public Function ExecuteScalar() As Object
            Using cmd As SqliteCommand = ToSqlite()
                Return AccessSql.Run(Function() cmd.ExecuteScalar())
            End Using
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = ToSqlite()
                Return AccessSql.Run(Function() cmd.ExecuteNonQuery())
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Dim cmd As SqliteCommand = ToSqlite()
            Return New OleDbDataReader(AccessSql.Run(Function() cmd.ExecuteReader()))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public NotInheritable Class OleDbDataReader
        Implements IDisposable

        Private ReadOnly _reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            _reader = reader
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return _reader.HasRows
            End Get
        End Property

        Public Function Read() As Boolean
            Return _reader.Read()
        End Function

        Public Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return _reader.IsDBNull(ordinal)
        End Function

        Public Function GetString(ByVal ordinal As Integer) As String
            ' Any column value is turned into text, while the public reader throws
            ' InvalidCastException when the column does not hold a string.
            Return Convert.ToString(_reader.GetValue(ordinal))
        End Function

        Public Sub Close()
            _reader.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _reader.Dispose()
        End Sub
    End Class

    Public NotInheritable Class OleDbDataAdapter
        Implements IDisposable

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Property SelectCommand As OleDbCommand

        ''' <summary>
        ''' Adds the rows to the table. A column takes the type that all its values share (whole
        ''' numbers that fit as Integer, as Access gives them), else String.
        ''' </summary>
        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Dim rows As New List(Of Object())
            Dim names As New List(Of String)
            Using cmd As SqliteCommand = SelectCommand.ToSqlite()
                Using reader As SqliteDataReader = AccessSql.Run(Function() cmd.ExecuteReader())
                    For i As Integer = 0 To reader.FieldCount - 1
                        names.Add(reader.GetName(i))
                    Next
                    While AccessSql.Run(Function() reader.Read())
                        Dim values(reader.FieldCount - 1) As Object
                        reader.GetValues(values)
                        rows.Add(values)
                    End While
                End Using
            End Using
            Dim columns As New List(Of DataColumn)
            For i As Integer = 0 To names.Count - 1
                Dim index As Integer = i
                Dim name As String = names(i)
                If dataTable.Columns.Contains(name) Then
                    columns.Add(dataTable.Columns(name))
                    Continue For
                End If
                ' Types come from the values, not from the table schema as with the public
                ' adapter. With no rows, or only nulls, types is empty and the column becomes
                ' String; values 3 and 7, both Long, give Long, which the next line narrows to
                ' Integer.
                Dim types = rows.Select(Function(r) r(index)).Where(Function(v) v IsNot Nothing AndAlso Not TypeOf v Is DBNull).Select(Function(v) v.GetType()).Distinct().ToList()
                Dim type As Type = If(types.Count = 1, types(0), GetType(String))
                If type Is GetType(Long) AndAlso rows.All(Function(r) Not TypeOf r(index) Is Long OrElse (CLng(r(index)) >= Integer.MinValue AndAlso CLng(r(index)) <= Integer.MaxValue)) Then type = GetType(Integer)
                columns.Add(dataTable.Columns.Add(name, type))
            Next
            For Each values In rows
                Dim row As DataRow = dataTable.NewRow()
                For i As Integer = 0 To columns.Count - 1
                    Dim v As Object = values(i)
                    row(columns(i)) = If(v Is Nothing OrElse TypeOf v Is DBNull, DBNull.Value, Convert.ChangeType(v, columns(i).DataType))
                Next
                dataTable.Rows.Add(row)
            Next
            Return rows.Count
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
