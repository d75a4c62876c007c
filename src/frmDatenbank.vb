' Lets the user choose an AddressKit Access database file and saves its path in the registry under
' a fixed value name. On load, GetDatabase reads the stored path into the text box through
' PrepareForm. The browse button fills the same box from a file dialog. OK runs CheckEingaben,
' writes the text box value with CreateRegistryKey, and only then exposes it through
' AccessDatabase.
Imports System.IO

Public Class frmDatenbank
    ''' <summary>
    ''' Registry value name used both to read the stored path on load and to write it on OK.
    ''' </summary>
    Private Const _cKeyDatenbank As String = "Datenbank1"
    ''' <summary>
    ''' Only files whose names end in _db.mdb or _db.accdb are offered in the file dialog.
    ''' </summary>
    Private Const _cFilterDatabases As String = "AddressKit-Datenbanken (*_db.mdb;*_db.accdb)|*_db.mdb;*_db.accdb"
    Private _Fehlermeldung As String
    ''' <summary>
    ''' Stays Nothing until a file is picked, so the first browse starts in the program's own
    ''' folder.
    ''' </summary>
    Private _DirectoryDatabase As String = Nothing
    Private _AccessDatabase As String

#Region "Properties"

    ''' <summary>
    ''' The caller should read this after DialogResult.OK, because only btnOK_Click sets it from the
    ''' checked text box value.
    ''' </summary>
    Public ReadOnly Property AccessDatabase() As String
        Get
            Return (_AccessDatabase)
        End Get
    End Property

#End Region

    Private Sub frmDatenbank_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The caret is moved to the start only when a stored path was actually filled in.
        If GetDatabase() Then
            With Me.tboAccessDatabase
                .SelectionLength = 0
                .SelectionStart = 0
            End With
        End If
    End Sub

    Private Sub btnAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbbrechen.Click
        With Me
            .DialogResult = DialogResult.Cancel
            .Close()
        End With
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Me.CheckEingaben() Then
            ' If the registry write returns False, the dialog stays open and AccessDatabase is
            ' left unchanged.
            If CreateRegistryKey(_cKeyDatenbank, Me.tboAccessDatabase.Text) Then
                With Me
                    _AccessDatabase = Me.tboAccessDatabase.Text
                    .DialogResult = DialogResult.OK
                    .Close()
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each problem is added as a new line, so an empty message means the input passed.
    ''' </summary>
    Private Function CheckEingaben() As Boolean
        Dim Result As Boolean
        Dim message As String
        Dim name As String
        Dim fiSource As FileInfo

        message = Nothing
        name = Nothing
        Result = False
        With Me
            'get AccessDatabase name
            If .tboAccessDatabase.Text.Length = 0 Then
                message = message & vbCrLf & "- die AddressKit-Datenbank fehlt"
                If String.IsNullOrEmpty(name) Then
                    name = .tboAccessDatabase.Name
                End If
            Else
                ' FileInfo throws on a malformed path, so its error text becomes a message line
                ' instead of escaping the dialog.
                Try
                    fiSource = New System.IO.FileInfo(.tboAccessDatabase.Text)
                    If Not fiSource.Exists Then
                        message = message & vbCrLf & "- die AddressKit-Datenbank nicht existiert"
                        If String.IsNullOrEmpty(name) Then
                            name = .tboAccessDatabase.Name
                        End If
                    End If
                    fiSource = Nothing
                Catch e As Exception
                    message = message & vbCrLf & "- " & e.Message
                    If String.IsNullOrEmpty(name) Then
                        name = .tboAccessDatabase.Name
                    End If
                End Try
            End If
        End With

        If Not String.IsNullOrEmpty(message) Then
            message = "Die Konfiguration kann nicht gespeichert werden, weil" & vbCrLf & message
            MessageBox.Show(message, "Konfiguration", MessageBoxButtons.OK)
        Else
            Result = True
        End If
        Return (Result)
    End Function

    Private Sub btnDatabaseAccess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatabaseAccess.Click
        Dim documentpath As String

        With Me.ofdDatenbank
            documentpath = System.IO.Path.GetDirectoryName( _
                                           System.Reflection.Assembly.GetExecutingAssembly.CodeBase)
            .FileName = Nothing
            If Not String.IsNullOrEmpty(_DirectoryDatabase) Then
                .InitialDirectory = _DirectoryDatabase
            Else
                .InitialDirectory = documentpath.Substring(6)
            End If
            .Filter = _cFilterDatabases
        End With

        If ofdDatenbank.ShowDialog() = DialogResult.OK Then
            With Me
                _AccessDatabase = Me.ofdDatenbank.FileName
                ' Remembers the chosen folder so the next browse opens there.
                _DirectoryDatabase = System.IO.Path.GetDirectoryName(Me.ofdDatenbank.FileName)
                Me.PrepareForm()
            End With
        End If
    End Sub

    Private Function GetDatabase() As Boolean
        Dim result As Boolean = True

        Try
            _AccessDatabase = GetRegistryValue(_cKeyDatenbank)
            ' An empty stored value leaves the text box blank and returns False.
            If _AccessDatabase.Length > 0 Then
                Me.PrepareForm()
            Else
                result = False
            End If

        Catch ex As Exception
            result = False
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return (result)
    End Function

    Private Sub PrepareForm()
        With Me
            .tboAccessDatabase.Text = _AccessDatabase
        End With
    End Sub

End Class
