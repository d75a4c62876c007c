' Supports an Outlook add-in in several ways: it reads and writes settings under a per-user
' registry key, opens the mail-merge and recipient-search dialogs for a mail item, checks the
' database configuration from the registry or from an XML file, runs SQL against an Access file
' through OleDb, rewrites SELECT statements into counting queries, and sends a test copy of a mail
' with its salutation placeholder replaced. IsRegistryOK and CheckXmlFile share the private
' fields: they fill the database paths and mFehlermeldung, so that message only means something
' after one of them has run. CheckXmlFile needs mXmlDatei to be set before it is called. The
' database helpers show errors in a message box and return a default value instead of throwing.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml
Imports Microsoft.Office.Interop

Module AddressKit
    ''' <summary>
    ''' Relative path below HKEY_CURRENT_USER. CreateRegistryKey rebuilds the same path from its two
    ''' parts when it is missing, so those literals must stay in step with this constant.
    ''' </summary>
    Private Const cRegistryKey As String = "Software\IT-Service Telnodex\AddressKit"
    ''' <summary>
    ''' Used as the registry value name in IsRegistryOK and as the XML element name under the Access
    ''' node in CheckXmlFile.
    ''' </summary>
    Private Const mcKeyDatenbank As String = "Datenbank"
    Private Const cDatabaseSqlServer As String = "SqlServer"
    Private Const cDatabaseAccess As String = "Access"
    Private Const cServer As String = "Server"
    Private Const cDatenbank As String = "Datenbank"
    ''' <summary>
    ''' The text of this XML element chooses the branch in CheckXmlFile. Only an exact match with
    ''' cDatabaseAccess selects Access.
    ''' </summary>
    Private Const cDatenbankTyp As String = "Datenbanktyp"
    Private Const cDatenbankKunde As String = "DatenbankKunde"

    ''' <summary>
    ''' Starts as True and is overwritten by CheckXmlFile as soon as the type element is read.
    ''' </summary>
    Private mDatabaseTypeAccess As Boolean = True
    Private mSqlServer As String = ""
    Private mSqlDatabase As String = ""
    Private mXmlDatei As String
    Private mAccessDatabase As String = ""
    Private mAccessDatabaseKunde As String = ""
    ''' <summary>
    ''' Collects the validation messages. When there are several, they are joined with CRLF.
    ''' </summary>
    Private mFehlermeldung As String

    Public Function GetRegistryValue(ByVal key As String) As String
        ' Reads the specified registry key. Note that if the key has spaces in its name, you need to
        ' use square brackets when calling GetSetting.
        ' Returns "" if the key is not found.

        Dim value As String = String.Empty
        Dim regKey As Microsoft.Win32.RegistryKey

        ' A missing key or value reads as "", and a denied read ends in the empty Catch, so
        ' callers only ever receive "".
        Try
            ' Get the key.
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(cRegistryKey)

            If Not regKey Is Nothing Then
                ' GetValue returns the "" default when the value name is absent. ToString turns
                ' non-string values, such as numbers, into text.
                value = (regKey.GetValue(key, "")).ToString
                If value Is Nothing Then value = ""
            Else
                value = ""
            End If

            ' This line runs only when nothing threw. After an exception the opened key is left to
            ' the garbage collector.
            If Not regKey Is Nothing Then regKey.Close()

        Catch ex As Exception
            ' catch read error
        End Try

        Return value
    End Function

    Public Function CreateRegistryKey(ByVal keyName As String, ByVal keyValue As String) As Boolean
        ' Saves the specified key and value. Note that if the key has spaces in its name, you need to
        ' use square brackets when calling GetSetting.
        ' Returns true if successful, false otherwise.

        Dim regKey As Microsoft.Win32.RegistryKey

        ' The result stays False unless every step up to the final assignment succeeds. Each Catch
        ' branch therefore reports failure.
        CreateRegistryKey = False
        Try
            ' Create or retrieve the existing key.
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(cRegistryKey, True)

            ' When the key is absent, the path is built one level at a time: first the company key
            ' under Software if it is missing, then AddressKit below it. CreateSubKey returns a
            ' writable key for SetValue.
            If regKey Is Nothing Then
                ' Return reference to specific key.
                Dim regSoftware As Microsoft.Win32.RegistryKey
                Dim regKeyCompany As Microsoft.Win32.RegistryKey

                ' Software is opened writable because CreateSubKey on it needs write access.
                regSoftware = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
                regKeyCompany = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IT-Service Telnodex", True)
                If regKeyCompany Is Nothing Then
                    regKeyCompany = regSoftware.CreateSubKey("IT-Service Telnodex")
                End If
                regKey = regKeyCompany.CreateSubKey("AddressKit")
                ' Only the intermediate keys are closed here. regKey stays open until the value
                ' has been written.
                regKeyCompany.Close()
                regSoftware.Close()
            End If

            ' Save the passed value.
            regKey.SetValue(keyName, keyValue)
            regKey.Close()

            CreateRegistryKey = True

        Catch ex As System.Security.SecurityException
            ' The user lacks the appropriate permissions to read the Registry key.
            MessageBox.Show(ex.Message, "Konfiguration")
        Catch ex As ArgumentException
            ' The key parameter contains a Null string or a string longer than MaxPath 
            ' (255) characters (MaxPath can be retrieved from Win32 API). The string 
            ' might also contain a backslash just before the terminating Null
            ' character.
            MessageBox.Show(ex.Message, "Konfiguration")
        Catch ex As ObjectDisposedException
            ' The RegistryKey is closed (closed keys cannot be accessed). 
            ' Either the key's SetValue method or DeleteValue method was 
            ' called after the key was closed.
            MessageBox.Show(ex.Message, "Konfiguration")
        Catch ex As UnauthorizedAccessException
            ' The user does not have the necessary registry rights.
            MessageBox.Show(ex.Message, "Konfiguration")
        Catch ex As Exception
            ' Any other exception is shown without a caption.
            MessageBox.Show(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Shows frmSerienmail modally for the given mail. It first hands over the subject and whether
    ''' the text already contains the salutation placeholder.
    ''' </summary>
    Public Sub SerienEmail(ByRef olMail As Outlook.MailItem)
        ' Einfachen Seriendruck durchführen

        Dim frmSerienmail As frmSerienmail

        Try
            frmSerienmail = New frmSerienmail

            With frmSerienmail
                .Mail = olMail
                ' Betreffzeile übertragen
                If olMail.Subject IsNot Nothing Then
                    .Subject = olMail.Subject
                End If

                ' Body prüfen, ob Anredeformel gesetzt ist, wenn HTML als Format gewählt wurde
                If Not olMail.Body Is Nothing Then
                    ' For HTML mails the HTML source is searched for the bare word. Plain and RTF
                    ' mails need the bracketed form "[Anredeformel]". If neither matches,
                    ' PersonalSalutation keeps the form's own default.
                    If olMail.BodyFormat = Outlook.OlBodyFormat.olFormatHTML AndAlso olMail.HTMLBody.Contains("Anredeformel") Then
                        .PersonalSalutation = True
                    ElseIf olMail.Body.Contains("[Anredeformel]") Then
                        .PersonalSalutation = True
                    End If
                End If

            End With

            ' ShowDialog blocks until the form closes. Close is called only for OK, but Dispose
            ' below runs for every result.
            If frmSerienmail.ShowDialog() = Windows.Forms.DialogResult.OK Then
                frmSerienmail.Close()
            End If

            frmSerienmail.Dispose()
            frmSerienmail = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the recipient-search form modally for the given mail. Any result the form produces
    ''' goes through the Mail property, because nothing is returned here.
    ''' </summary>
    Public Sub FindRecipient(ByRef olMail As Outlook.MailItem)
        ' Empfängeradresse suchen

        Dim frmEmpfaengerSuchen As frmFindRecipient

        Try
            frmEmpfaengerSuchen = New frmFindRecipient

            With frmEmpfaengerSuchen
                .Mail = olMail
            End With

            If frmEmpfaengerSuchen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                frmEmpfaengerSuchen.Close()
            End If

            frmEmpfaengerSuchen.Dispose()
            frmEmpfaengerSuchen = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the registry holds a non-empty database path and that file exists.
    ''' mAccessDatabase is set as a side effect even when the check fails, and mFehlermeldung
    ''' explains the failure.
    ''' </summary>
    Private Function IsRegistryOK() As Boolean
        Dim fiDatabase As FileInfo

        IsRegistryOK = True
        mFehlermeldung = ""

        Try
            mAccessDatabase = GetRegistryValue(mcKeyDatenbank)
            If mAccessDatabase.Length > 0 Then
                ' Prüfen, ob die Access-Datenbank existiert.
                fiDatabase = New FileInfo(mAccessDatabase)
                If Not fiDatabase.Exists Then
                    fiDatabase = Nothing
                    IsRegistryOK = False
                    mFehlermeldung = "Die AddressKit-Datenbankdatei " & mAccessDatabase & " existiert nicht."
                End If
            Else
                IsRegistryOK = False
                mFehlermeldung = "In der Registrierung fehlt der Eintrag für die AddressKit-Datenbankdatei."
            End If
        Catch ex As Exception
            IsRegistryOK = False
            mFehlermeldung = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Walks the configuration XML forward only, expecting an AddressKit element with a
    ''' Datenbanktyp entry followed by either an Access element (Datenbank, then sibling
    ''' DatenbankKunde) or a SqlServer element (Server, then Datenbank). Because the reader cannot
    ''' go back, the type element must come before the matching database element.
    ''' </summary>
    Private Function CheckXmlFile() As Boolean
        Dim retResult As Boolean = True
        Dim strDatenbanktyp As String = ""
        Dim fiDatabase As FileInfo

        mFehlermeldung = ""
        ' The reader is created before the Try. A failure to open mXmlDatei therefore reaches the
        ' caller instead of the message box, and Finally does not run for it.
        Dim xmlReader As XmlReader = XmlReader.Create(mXmlDatei)
        Try
            If xmlReader.ReadToFollowing("AddressKit") Then
                If xmlReader.ReadToDescendant(cDatenbankTyp) Then
                    ' ReadElementString reads the element's text and moves the reader past its end
                    ' tag, so the following searches start after it.
                    xmlReader.MoveToElement()
                    strDatenbanktyp = xmlReader.ReadElementString
                    ' The comparison is case-sensitive. For example, "access" or "SqlServer" both
                    ' lead to the SQL Server branch.
                    If strDatenbanktyp = cDatabaseAccess Then
                        mDatabaseTypeAccess = True
                    Else
                        mDatabaseTypeAccess = False
                    End If
                    If mDatabaseTypeAccess Then
                        ' Access als Datenbank hinterlegt
                        If xmlReader.ReadToFollowing(cDatabaseAccess) Then
                            mDatabaseTypeAccess = True
                            If xmlReader.ReadToDescendant(mcKeyDatenbank) Then
                                xmlReader.MoveToElement()
                                mAccessDatabase = xmlReader.ReadElementString
                                ' Prüfen, ob die Access-Datenbank existiert.
                                fiDatabase = New FileInfo(mAccessDatabase)
                                If Not fiDatabase.Exists Then
                                    retResult = False
                                    mFehlermeldung = "Die Access-Datenbank " & mAccessDatabase & " existiert nicht."
                                End If
                                fiDatabase = Nothing
                            Else
                                retResult = False
                                mFehlermeldung = "In der Konfigurationsdatei fehlt der Eintrag für die Access-Datenbank."
                            End If

                            ' Searches only the siblings that follow Datenbank inside the Access
                            ' element. A missing DatenbankKunde is an error, but an empty one is
                            ' accepted and not checked.
                            If xmlReader.ReadToNextSibling(cDatenbankKunde) Then
                                xmlReader.MoveToElement()
                                If xmlReader.NodeType = XmlNodeType.Element Then
                                    mAccessDatabaseKunde = xmlReader.ReadElementString.Trim
                                    If Not String.IsNullOrEmpty(mAccessDatabaseKunde) Then
                                        ' Prüfen, ob die Access-Datenbank existiert.
                                        fiDatabase = New FileInfo(mAccessDatabaseKunde)
                                        If Not fiDatabase.Exists Then
                                            retResult = False
                                            ' Example: if both Access files are missing, the
                                            ' message becomes the two "existiert nicht" lines
                                            ' separated by CRLF, and the result is False.
                                            If mFehlermeldung.Length > 0 Then
                                                mFehlermeldung = mFehlermeldung & vbCrLf
                                            End If
                                            mFehlermeldung = mFehlermeldung & "Die Access-Datenbank " & mAccessDatabaseKunde & " existiert nicht."
                                        End If
                                        fiDatabase = Nothing
                                    End If
                                End If
                            Else
                                retResult = False
                                If mFehlermeldung.Length > 0 Then
                                    mFehlermeldung = mFehlermeldung & vbCrLf
                                End If
                                mFehlermeldung = mFehlermeldung & "In der Konfigurationsdatei fehlt der Eintrag für die Access-Datenbank des Kunden."
                            End If
                        Else
                            retResult = False
                            mFehlermeldung = "In der Konfigurationsdatei fehlt der Eintrag für Access."
                        End If
                    Else
                        ' SQL Server als Datenbank hinterlegt
                        If xmlReader.ReadToFollowing(cDatabaseSqlServer) Then
                            mDatabaseTypeAccess = False
                            If xmlReader.ReadToDescendant(cServer) Then
                                xmlReader.MoveToElement()
                                mSqlServer = xmlReader.ReadElementString
                            Else
                                retResult = False
                                mFehlermeldung = "In der Konfigurationsdatei fehlt der Eintrag für den Namen des SQL Servers."
                            End If
                            ' Unlike the Access branch, this finds the next Datenbank element
                            ' anywhere after Server, not only a sibling.
                            If xmlReader.ReadToFollowing(cDatenbank) Then
                                xmlReader.MoveToElement()
                                mSqlDatabase = xmlReader.ReadElementString
                            Else
                                retResult = False
                                If mFehlermeldung.Length > 0 Then
                                    mFehlermeldung = mFehlermeldung & vbCrLf
                                End If
                                mFehlermeldung = mFehlermeldung & "In der Konfigurationsdatei fehlt der Eintrag für für den Namen der SQL-Server-Datenbank."
                            End If
                        Else
                            retResult = False
                            mFehlermeldung = "In der Konfigurationsdatei fehlt der Eintrag für den SQL Server."
                        End If
                    End If
                Else
                    retResult = False
                    mFehlermeldung = "In der Konfigurationsdatei fehlt der Eintrag für den Datenbanktyp."
                End If
            Else
                retResult = False
                ' Also reached when the file has no AddressKit element at all.
                mFehlermeldung = "In der Registierung wurde die falsche Konfigurationsdatei eingetragen."
            End If
        Catch ex As Exception
            ' Parse errors are shown directly. mFehlermeldung keeps whatever was set before the
            ' exception.
            MessageBox.Show(ex.Message)
            retResult = False
        Finally
            ' Closes the reader on every path that entered the Try, including after an exception.
            xmlReader.Close()
        End Try

        Return retResult
    End Function

    ''' <summary>
    ''' Makes sure a directory path ends in a backslash: "C:\Daten" becomes "C:\Daten\", and
    ''' "C:\Daten\" is returned unchanged. An empty string becomes "\".
    ''' </summary>
    Public Function CheckBackslash(ByVal sDirectory As String) As String
        If Not sDirectory.EndsWith("\") Then
            CheckBackslash = sDirectory & "\"
        Else
            CheckBackslash = sDirectory
        End If
    End Function

    ''' <summary>
    ''' Returns the extension including its dot, for example "brief.docx" gives ".docx". An empty
    ''' name or a name without an extension gives "".
    ''' </summary>
    Public Function GetExtensionFromFilename(ByVal Filename As String) As String
        GetExtensionFromFilename = ""
        If Filename.Length > 0 Then
            GetExtensionFromFilename = System.IO.Path.GetExtension(Filename)
        End If
    End Function

    ''' <summary>
    ''' For example, "C:\Briefe\brief.docx" gives "brief". An empty name gives "".
    ''' </summary>
    Public Function GetFilenameOnlyWithOutExtension(ByVal Filename As String) As String
        GetFilenameOnlyWithOutExtension = ""
        If Filename.Length > 0 Then
            GetFilenameOnlyWithOutExtension = Path.GetFileNameWithoutExtension(Filename)
        End If
    End Function

    ''' <summary>
    ''' Appends the file path and a closing semicolon to pcConnectionStringAccess, then returns the
    ''' first column of the first row as Integer. CInt turns a Nothing result (no rows) into 0. A
    ''' DBNull result fails the cast and is caught, so 0 means both "zero" and "no value or error".
    ''' </summary>
    Public Function GetSingleValue(ByVal AccessDatabase As String, ByVal strSQL As String) As Integer
        Dim ConnectString As String = pcConnectionStringAccess & AccessDatabase & ";"
        GetSingleValue = 0

        Using connection As New OleDb.OleDbConnection(ConnectString)
            Try
                connection.Open()

                Using command As New OleDb.OleDbCommand(strSQL, connection)
                    Try
                        GetSingleValue = CInt(command.ExecuteScalar)
                    Catch Ex As OleDbException
                        MessageBox.Show(Ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Catch Ex As Exception
                        MessageBox.Show(Ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End Using

                ' Closes only on success. The Using block disposes the connection on every path.
                connection.Close()

            Catch ExOleDb As OleDb.OleDbException
                MessageBox.Show(ExOleDb.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch Ex As Exception
                MessageBox.Show(Ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Counts rows by loading the whole result into a DataTable. If loading fails, the return value
    ''' is never assigned and the Integer default 0 is returned.
    ''' </summary>
    Public Function GetCountRecordsByDataTable(ByVal AccessDatabase As String, ByVal strSQL As String) As Integer
        Dim dTable As DataTable
        Dim ConnectString As String = pcConnectionStringAccess & AccessDatabase & ";"

        Using connection As New OleDb.OleDbConnection(ConnectString)

            Try
                connection.Open()

                Using dataAdapter As New OleDb.OleDbDataAdapter(strSQL, connection)
                    Try
                        dTable = New DataTable("Abfrage")
                        dataAdapter.Fill(dTable)
                        GetCountRecordsByDataTable = dTable.Rows.Count
                        dTable = Nothing
                    Catch ExDbExc As OleDbException
                        MessageBox.Show("Fehler beim Lesen der Datenquelle: " & ExDbExc.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Catch Ex As Exception
                        MessageBox.Show(Ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End Using
            Catch ExDbExc As OleDbException
                MessageBox.Show("Fehler beim Aufbau der Verbindung zur Datenbank: " & ExDbExc.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch Ex As Exception
                MessageBox.Show(Ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' Finally closes the connection whether the fill succeeded or not, before Using
                ' disposes it.
                If connection.State = ConnectionState.Open Then
                    connection.Close()
                End If
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns the affected row count from ExecuteNonQuery, or 0 when opening or executing fails.
    ''' </summary>
    Public Function ExecuteSQL(ByVal AccessDatabase As String, ByVal strSQL As String) As Integer
        Dim ConnectString As String = pcConnectionStringAccess & AccessDatabase & ";"

        ExecuteSQL = 0

        Using connection As New OleDbConnection(ConnectString)

            Try
                connection.Open()

                Using command As New OleDbCommand(strSQL, connection)
                    Try
                        ExecuteSQL = command.ExecuteNonQuery
                    Catch Ex As OleDbException
                        MessageBox.Show(Ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Catch Ex As Exception
                        MessageBox.Show(Ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End Using

                connection.Close()

            Catch ExOleDb As OleDb.OleDbException
                MessageBox.Show(ExOleDb.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch Ex As Exception
                MessageBox.Show(Ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Turns a SELECT into a count over the same FROM/WHERE part. Example: "SELECT Name FROM
    ''' Adressen WHERE Ort='X' ORDER BY Name" becomes "SELECT COUNT(*) AS Anzahl FROM Adressen WHERE
    ''' Ort='X'". If no " FROM " is found, the result is "".
    ''' </summary>
    Public Function CreateSQLStringCount(ByVal strSQL As String) As String
        Dim index1 As Integer
        Dim index2 As Integer

        CreateSQLStringCount = ""
        index1 = -1
        index2 = -1
        ' A statement that already contains " COUNT(*) " with surrounding spaces is returned
        ' unchanged, including its line breaks.
        If strSQL.Contains(" COUNT(*) ") = False Then
            ' Line breaks become spaces first, so a FROM that starts a new line still matches "
            ' FROM ".
            Dim strhelp As String = Replace(strSQL, vbCrLf, Space(1))
            ' The match is on the first occurrence and needs uppercase with spaces around it.
            ' Everything before it is replaced, including any earlier subquery.
            index1 = strhelp.IndexOf(" FROM ")
            If index1 >= 0 Then
                CreateSQLStringCount = "SELECT COUNT(*) AS Anzahl " & strhelp.Substring(index1)
            End If
            ' Sollte der SQL-Befehl eine Sortierung beinhalten, soll diese entfernt werden.
            index2 = CreateSQLStringCount.IndexOf(" ORDER BY ")
            ' ORDER BY is cut off because a count does not need sorting. The cut runs from that
            ' point to the end of the string.
            If index2 > 0 Then
                CreateSQLStringCount = CreateSQLStringCount.Remove(index2)
            End If
        Else
            CreateSQLStringCount = strSQL
        End If
    End Function

    ''' <summary>
    ''' Replaces the select list with the DISTINCTROW key columns for the kind of address, so that
    ''' each row stands for one distinct address. Adressenart is upper-cased before it is compared
    ''' with the pc constants.
    ''' </summary>
    Public Function CreateSQLStringCountAdresses(ByVal strSQL As String, ByVal Adressenart As String) As String
        Dim index1 As Integer
        Dim index2 As Integer

        CreateSQLStringCountAdresses = ""
        index1 = -1
        index2 = -1

        Dim strhelp As String = Replace(strSQL, vbCrLf, Space(1))
        index1 = strhelp.IndexOf(" FROM ")
        If index1 >= 0 Then
            ' If Adressenart matches none of the cases, the select list stays empty and the result
            ' starts directly with " FROM ...".
            Select Case Adressenart.ToUpper
                Case pcGeschaeftlich, pcPersoenlich
                    ' Business and personal addresses are keyed by both the address number and the
                    ' contact counter.
                    CreateSQLStringCountAdresses = "SELECT DISTINCTROW ADRNr, KPZähler "
                Case pcPrivat
                    CreateSQLStringCountAdresses = "SELECT DISTINCTROW KPZähler "
                Case pcFirma
                    CreateSQLStringCountAdresses = "SELECT DISTINCTROW ADRNr "
            End Select
            CreateSQLStringCountAdresses = CreateSQLStringCountAdresses & strhelp.Substring(index1)
        End If
        ' Sollte der SQL-Befehl eine Sortierung beinhalten, soll diese entfernt werden.
        index2 = CreateSQLStringCountAdresses.IndexOf(" ORDER BY ")
        If index2 > 0 Then
            CreateSQLStringCountAdresses = CreateSQLStringCountAdresses.Remove(index2)
        End If
    End Function

    ''' <summary>
    ''' Returns the SMTP address of the first account in the Outlook session, where the Accounts
    ''' collection is 1-based. With no accounts, or on any error, it returns "".
    ''' </summary>
    Public Function GetEmailAddress() As String
        Dim olAccount As Outlook.Account = Nothing
        Dim olNamespace As Outlook.NameSpace = Nothing

        GetEmailAddress = ""

        Try
            olNamespace = Globals.ThisAddIn.Application.Session
            If olNamespace.Accounts.Count >= 1 Then
                olAccount = olNamespace.Accounts.Item(1)
                GetEmailAddress = olAccount.SmtpAddress
                olAccount = Nothing
                olNamespace = Nothing
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Sends a copy of the mail to EMailAddress, with the salutation placeholder replaced by a
    ''' fixed generic salutation. The original mail is not changed. Returns False and shows a
    ''' warning if copying or sending fails.
    ''' </summary>
    Public Function SendTestEmail(ByRef olMail As Outlook.MailItem, ByVal EMailAddress As String) As Boolean
        Dim olTestMail As Outlook.MailItem
        Dim RegularExpress As String
        Dim Suche As Regex

        SendTestEmail = True
        ' Anrede einfügen
        RegularExpress = "\[.*Anredeformel.*\]"
        Suche = New Regex(RegularExpress)

        Try
            ' Testemail versenden
            ' Kopie der Mail erstellen
            olTestMail = CType(olMail.Copy, Outlook.MailItem)
            ' RTF mails are also handled through HTMLBody. The exact placeholder pcAnredeformel is
            ' replaced first, then any remaining bracketed variant.
            If olMail.BodyFormat = Outlook.OlBodyFormat.olFormatHTML Or olMail.BodyFormat = Outlook.OlBodyFormat.olFormatRichText Then
                olTestMail.HTMLBody = Suche.Replace(olMail.HTMLBody.Replace(pcAnredeformel, "Sehr geehrter Empfänger"), "Sehr geehrter Empfänger")
            Else
                olTestMail.Body = Suche.Replace(olMail.Body.Replace(pcAnredeformel, "Sehr geehrter Empfänger"), "Sehr geehrter Empfänger")
            End If
            olTestMail.To = EMailAddress
            ' Only the copy is sent. Its recipients are replaced by the test address.
            olTestMail.Send()
        Catch ex As Exception
            SendTestEmail = False
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

End Module
