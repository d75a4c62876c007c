''' <summary>
''' Reads and writes string values under one subkey of HKEY_CURRENT_USER. Read and delete failures
''' are swallowed, and write failures are rethrown.
''' </summary>
Public Class clsRegistry
#Region "Variables/Properties"
    ''' <summary>
    ''' Relative to HKEY_CURRENT_USER. This is the same path as pcRegistryKey in Definitions, so
    ''' change both together.
    ''' </summary>
    Public Property SubKey() As String = "Software\ZalraRen\" & "AddressKit"
#End Region

#Region "Functions"
    ''' <summary>
    ''' Returns String.Empty when the subkey or the value is missing, or when reading fails. A
    ''' missing value reads as String.Empty, so the key is still closed.
    ''' </summary>
    Public Function GetRegistryValue(ByVal key As String) As String
        Dim lPCRegKey As Microsoft.Win32.RegistryKey = Nothing
        Dim lValue As String = String.Empty
       
        Try
            lPCRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey _
                          (Me.SubKey)
            If Not lPCRegKey Is Nothing Then
                lValue = lPCRegKey.GetValue(key, String.Empty).ToString
                If lValue Is Nothing Then
                    lValue = String.Empty
                End If
            Else
                lValue = String.Empty
            End If
            If lPCRegKey IsNot Nothing Then
                lPCRegKey.Close()
            End If
        Catch ex As Exception

        End Try
        Return lValue
    End Function

    ''' <summary>
    ''' Returns Nothing when the subkey does not exist or opening it fails. An existing subkey
    ''' without values gives an empty array. The names are sorted, so Term1 to Term5 of clsMru
    ''' come in slot order, whatever order the registry keeps them in.
    ''' </summary>
    Public Function GetRegistryValues() As String()
        Dim lPCRegKey As Microsoft.Win32.RegistryKey = Nothing
        Dim lValues As String() = Nothing

        Try
            lPCRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Me.SubKey)
            If lPCRegKey Is Nothing Then

            Else
                lValues = lPCRegKey.GetValueNames
                Array.Sort(lValues)
            End If

            If lPCRegKey IsNot Nothing Then lPCRegKey.Close()

        Catch ex As Exception

        End Try
        Return lValues

    End Function

    ''' <summary>
    ''' Always returns True. A missing subkey or value leaves the registry unchanged without any
    ''' signal to the caller.
    ''' </summary>
    Public Function DeleteRegistryValue(ByVal key As String) As Boolean
        Dim lPCRegKey As Microsoft.Win32.RegistryKey = Nothing

        Try
            ' The second argument opens the subkey writable, which DeleteValue requires.
            lPCRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey _
                            (Me.SubKey, True)
            If Not lPCRegKey Is Nothing Then
                lPCRegKey.DeleteValue(key, False)
                lPCRegKey.Close()
            End If
        Catch ex As Exception

        End Try

        Return True
    End Function

    ''' <summary>
    ''' Creates the subkey chain on first use, then writes keyValue as a string value named keyName.
    ''' </summary>
    Public Function CreateRegistryKey(ByVal keyName As String, ByVal keyValue As String) As Boolean
        ' Set up some variables so we can use them
        Dim lPCRegKey As Microsoft.Win32.RegistryKey = Nothing
        Dim lIsOK As Boolean = False

        Try
            ' Open the required key
            lPCRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Me.SubKey, True)

            ' Check if it exists
            If lPCRegKey Is Nothing Then
                ' These run only when the subkey does not exist yet.
                Dim oRegKey As Microsoft.Win32.RegistryKey
                Dim oSubKey As Microsoft.Win32.RegistryKey

                oRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
                oSubKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software/ZalraRen", True)

                If oSubKey Is Nothing Then
                    oSubKey = oRegKey.CreateSubKey("ZalraRen")
                End If
                lPCRegKey = oSubKey.CreateSubKey("AddressKit")
                oSubKey.Close()
                oRegKey.Close()
            End If

            ' Store the value in the required key
            lPCRegKey.SetValue(keyName, keyValue)
            lPCRegKey.Close()
            ' Success if we get here
            lIsOK = True

        Catch ex As Security.SecurityException
            ' the calling process does not have permissions to write the required key or value
            Throw New Security.SecurityException()
        Catch ex As ArgumentException
            ' the registry key is deleted
            Throw New ArgumentException()
        Catch ex As ObjectDisposedException
            ' the specified pcRegKey is closed (after flushing the information to the registry)
            Throw New ObjectDisposedException(lPCRegKey.ToString())
        Catch ex As UnauthorizedAccessException
            ' the specified pcRegKey is opened as read-only
            Throw New Exception()
        Catch ex As Exception
            ' catch all other exceptions
            Throw New Exception()
        End Try

        Return lIsOK
    End Function
#End Region
End Class
