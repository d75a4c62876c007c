' Checks for and deletes rows in the TSerienbrief table of an Access database, matched on
' SbBezeichnung, and validates the tboBisPLZ textbox. ExistsDatenquelle opens its own OleDb
' connection from pcConnectionStringAccess plus mAccessDatabase and counts matching rows.
' DeleteDatenquelle passes a DELETE statement to ExecuteSQL. Database errors are shown in message
' boxes rather than thrown.
Imports System.ComponentModel
Imports System.Data.OleDb

Partial Public Class frmDatenquelleNeu
    Inherits System.Windows.Forms.Form

    Private Function ExistsDatenquelle(ByVal Datenquelle As String) As Boolean
        Dim blnExists As Boolean = False
        Dim strQuery As String
        Dim sqlRecordCount As Integer
        Dim strConnect As String
        Dim sqlCommand As OleDbCommand
        Dim sqlConnection As OleDb.OleDbConnection

        ' The database path is appended to the provider prefix and the connection string is closed
        ' with a semicolon.
        strConnect = pcConnectionStringAccess & mAccessDatabase & ";"

        strQuery = "SELECT COUNT(*) AS Anzahl  " & _
            "FROM TSerienbrief  " & _
            "WHERE SbBezeichnung = ?"

        sqlConnection = New OleDb.OleDbConnection(strConnect)
        Try
            sqlConnection.Open()
            sqlCommand = New OleDbCommand(strQuery, sqlConnection)
            ' OleDb binds "?" parameters by position, and a Nothing name is sent as an empty
            ' string so the parameter always carries a value.
            sqlCommand.Parameters.AddWithValue("?", If(Datenquelle, String.Empty))
            Try
                ' Any count above zero means the name exists, so two duplicate rows still give
                ' True.
                sqlRecordCount = CInt(sqlCommand.ExecuteScalar())
                If sqlRecordCount > 0 Then
                    blnExists = True
                End If
            Catch sqlexception As OleDb.OleDbException
                ' Errors are reported and swallowed, leaving blnExists False, so a caller cannot
                ' tell a read failure from a missing name.
                MessageBox.Show("Fehler beim Lesen der Datenquellen: " & sqlexception.Message, _
                                "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch exception As Exception
                MessageBox.Show(exception.Message, _
                                "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                If Not sqlCommand Is Nothing Then
                    sqlCommand.Dispose()
                End If
            End Try

        Catch sqlexception As OleDb.OleDbException
            MessageBox.Show("Fehler beim Aufbau der Verbindung zur Datenbank: " & sqlexception.Message, _
                            "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch exception As Exception
            MessageBox.Show(exception.Message, _
                            "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success and on failure, closing an open connection before disposing it.
            If sqlConnection.State = ConnectionState.Open Then
                sqlConnection.Close()
            End If
            If Not sqlConnection Is Nothing Then
                sqlConnection.Dispose()
            End If
        End Try

        Return blnExists
    End Function

    Private Function DeleteDatenquelle(ByVal Datenquelle As String) As Boolean
        Dim recordsAffected As Integer
        Dim result As Boolean

        ' Single quotes are doubled so the name stays inside the SQL literal, e.g. Mai's Liste
        ' becomes 'Mai''s Liste'.
        recordsAffected = ExecuteSQL(mAccessDatabase, _
           "DELETE FROM TSerienbrief  " & _
            "WHERE SbBezeichnung='" & Replace(Datenquelle, "'", "''") & "'")
        ' Only a count of at least one deleted row gives True, so a name that is not present
        ' yields False.
        result = recordsAffected > 0
        Return result
    End Function

    Private Sub tboBisPLZ_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles tboBisPLZ.Validating
        ' The shared ValidateTextbox routine decides the check and can cancel the focus change
        ' through e.
        ValidateTextbox(tboBisPLZ, e)
    End Sub
End Class
