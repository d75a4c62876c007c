''' <summary>
''' Shared helpers used across the add-in: string and dialog shortcuts, hardware identifiers read
''' through WMI, an Outlook offline check, an e-mail pattern test, and the Access connection string
''' that clsDatasource uses.
''' </summary>
Public Class clsFunctions

    Public Shared Function AddSemicolon(ByVal Expression As String) As String

        Dim Temp As String = String.Empty

        ' "Smith" becomes "Smith; ", while Nothing or an empty string gives an empty string.
        If Not String.IsNullOrEmpty(Expression) Then Temp = Expression & "; "

        Return Temp

    End Function

    Public Shared Function AskUser(ByVal Question As String) As DialogResult

        ' Button2 makes No the default answer.
        Return MessageBox.Show(Question, _
                               "AddressKit", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button2)

    End Function

    Public Shared Function GetFirstMacAddress() As String

        Dim strOldDelimiter As String
        Dim strNewDelimiter As String
        Dim Tmp As String = Nothing
        Dim i As Integer
        Dim objCollection As System.Management.ManagementObjectCollection

        i = 0
        strOldDelimiter = ":"
        strNewDelimiter = "-"

        Dim searcher As New System.Management.ManagementObjectSearcher("SELECT MACAddress FROM Win32_Networkadapter WHERE PhysicalAdapter=True")

        objCollection = searcher.Get

        For Each matchObject As System.Management.ManagementObject In objCollection
            For Each objValue As System.Management.PropertyData _
                In matchObject.Properties
                Try

                    ' i counts only values read without error. A Nothing value throws in ToString
                    ' before the increment, so the result is the MAC address of the first adapter
                    ' that has one, with colons turned into hyphens ("AA:BB" becomes "AA-BB"), or
                    ' Nothing if none has.
                    If i = 0 Then Tmp = objValue.Value.ToString.Replace(strOldDelimiter, strNewDelimiter)
                    i += 1

                Catch ex As Exception

                End Try
            Next objValue
        Next matchObject

        objCollection.Dispose()
        searcher.Dispose()

        Return Tmp

    End Function

    Public Shared Function GetFirstProcessorID() As String

        Dim i As Integer
        Dim objCollection As System.Management.ManagementObjectCollection
        Dim searcher As System.Management.ManagementObjectSearcher
        Dim Tmp As String = Nothing

        i = 0

        searcher = New System.Management.ManagementObjectSearcher("SELECT ProcessorID FROM Win32_Processor")

        objCollection = searcher.Get

        For Each matchObject As System.Management.ManagementObject In objCollection
            For Each objValue As System.Management.PropertyData In matchObject.Properties
                Try

                    ' Same first-readable-value rule as GetFirstMacAddress, without the delimiter
                    ' change.
                    If i = 0 Then Tmp = objValue.Value.ToString
                    i += 1

                Catch ex As Exception

                End Try
            Next objValue
        Next matchObject

        objCollection.Dispose()
        searcher.Dispose()

        Return Tmp

    End Function

    Public Shared Function IsOutlookOffline() As Boolean
        Dim objNas As Microsoft.Office.Interop.Outlook.NameSpace = Globals.ThisAddIn.Application.GetNamespace("MAPI")
        Return objNas.Offline
    End Function

    Public Shared Function IsValidEMailAddress(ByVal emailAddress As String) As Boolean
        Dim pattern As String = "^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$"
        Return System.Text.RegularExpressions.Regex.IsMatch(emailAddress, pattern)
    End Function

    Public Shared Function GetConnectionString(ByVal Filename As String) As String

        'Verbindungszeichenfolge zusammensetzen
        Dim strConnectionString As String = Nothing

        ' Filename must not be Nothing. An empty name yields Nothing, which GetRecords reports as
        ' a connection-string failure.
        If Filename.Length > 0 Then

            strConnectionString = pcConnectionStringAccess & Filename & ";"

        End If

        GetConnectionString = strConnectionString

    End Function

End Class
