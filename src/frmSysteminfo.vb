Imports System.IO
Imports System.Reflection
Imports System.Net
Imports System.Text
Imports System.Security.Principal
Imports System.Management

''' <summary>
''' Dialog that fills read-only text boxes with machine, operating system, Outlook, application and
''' user details when it loads, and closes on OK.
''' </summary>
Public Class frmSysteminfo

    ''' <summary>
    ''' Holds the machine name that Load reads first; in the shown code it is only written and read
    ''' inside Load.
    ''' </summary>
    Private mMachineName As String

    ''' <summary>
    ''' Closing is the only action; the form has nothing to save.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub frmSysteminfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Boxes are filled top to bottom, so after an exception every box after the failing one
        ' stays empty and only the message is shown.
        Try
            ' Created before any box is filled, so if its constructor throws, the form shows the
            ' error and every box stays empty; its five properties are read later, after the
            ' operating system values.
            Dim objInfoOutlook As New clsInfoOutlook

            mMachineName = Me.GetMachineName()

            With Me
                .tboMachineName.Text = mMachineName
                .tboIPAdresse.Text = Me.GetIPAddress
                .tboScreenResolution.Text = Me.GetScreenResolution
                .tboMacAddress.Text = clsFunctions.GetFirstMacAddress()
                .tboProcessorID.Text = clsFunctions.GetFirstProcessorID()

                ' Each GetInfoOperatingSystem call runs its own WMI query, so this form queries
                ' Win32_OperatingSystem five times on load.
                Dim curOperatingSystem As String = Me.GetInfoOperatingSystem("Caption")
                Dim curServicePackMajorVersion As String = Me.GetInfoOperatingSystem("ServicePackMajorVersion")

                ' The value is compared as text; "0" means no service pack, so e.g. a value of "3"
                ' gives the caption plus " SP 3".
                If curServicePackMajorVersion <> "0" Then
                    curOperatingSystem = curOperatingSystem & " SP " & curServicePackMajorVersion
                End If

                .tboBetriebssystem.Text = curOperatingSystem

                .tboWindowsDirectory.Text = Me.GetInfoOperatingSystem("WindowsDirectory")
                .tboSystemDirectory.Text = Me.GetInfoOperatingSystem("SystemDirectory")
                .tboVersion.Text = Me.GetInfoOperatingSystem("Version")

                .tboOutlookVersion.Text = objInfoOutlook.OutlookVersion
                .tboOutlookStatus.Text = objInfoOutlook.ConnectionMode
                .tboExchangeServerName.Text = objInfoOutlook.ExchangeServerName
                .tboProfile.Text = objInfoOutlook.Profile
                .tboDefaultStore.Text = objInfoOutlook.DefaultStore

                .tboAppName.Text = Me.GetAppName
                .tboAppDirectory.Text = Me.GetAppDirectory
                .tboUsername.Text = GetUserName()
                .tboAuthentication.Text = GetAuthenticationType()
            End With
        Catch ex As Exception
            ' Shows only the exception text, without the stack trace, and leaves the dialog open
            ' with whatever boxes were already filled.
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region " PC-Versionsinfo "
    ''' <summary>
    ''' Reads one property of Win32_OperatingSystem and runs a fresh WMI query on every call.
    ''' </summary>
    Private Function GetInfoOperatingSystem(ByVal sProperty As String) As String
        Dim objItem As ManagementObject
        Dim strInfo As String = ""

        Dim objSearcher As New ManagementObjectSearcher("SELECT * FROM win32_OperatingSystem")
        Dim objCollection As ManagementObjectCollection = objSearcher.Get()
        For Each objItem In objCollection
            ' A property whose value is Nothing throws here, which ends the whole Load.
            strInfo = strInfo & objItem.Item(sProperty).ToString & "|"
        Next
        objCollection.Dispose()
        objSearcher.Dispose()
        ' Drops the trailing "|". With several rows the values stay joined, e.g. "A|B"; with no
        ' rows this is Substring(0, -1) and throws.
        strInfo = strInfo.Substring(0, strInfo.Length - 1)

        Return strInfo
    End Function

    ''' <summary>
    ''' Uses the same join-and-trim steps as GetInfoOperatingSystem but with the fixed property
    ''' SystemDrive, so a query with no rows throws here as well.
    ''' </summary>
    Private Function SystemDrive() As String
        Dim objItem As ManagementObject
        Dim strInfo As String = ""

        Dim objSearcher As New ManagementObjectSearcher("SELECT * FROM win32_OperatingSystem")
        Dim objCollection As ManagementObjectCollection = objSearcher.Get()
        For Each objItem In objCollection
            strInfo = strInfo & objItem.Item("SystemDrive").ToString & "|"
        Next
        objCollection.Dispose()
        objSearcher.Dispose()
        strInfo = strInfo.Substring(0, strInfo.Length - 1)

        Return strInfo
    End Function
#End Region

#Region " PC-Umgebungsinfo "
    ''' <summary>
    ''' Gives the NetBIOS name of the local computer, which Load stores in mMachineName.
    ''' </summary>
    Private Function GetMachineName() As String
        Return System.Environment.MachineName()
    End Function

    ''' <summary>
    ''' Resolves the local computer's own name through DNS and joins every address it returns, IPv4
    ''' and IPv6, into one line.
    ''' </summary>
    Private Function GetIPAddress() As String
        Dim result As New System.Text.StringBuilder
        For Each ipAddress As System.Net.IPAddress _
        In System.Net.Dns.GetHostEntry( _
        My.Computer.Name).AddressList
            ' Link-local IPv6 addresses are skipped; if only those exist, the result is empty.
            If ipAddress.IsIPv6LinkLocal = False Then
                ' Adds the separator only before the second and later entries, so the text never
                ' starts or ends with ", ".
                If result.Length > 0 Then result.Append(", ")
                result.Append(ipAddress.ToString)
            End If
        Next
        Return result.ToString
    End Function

#End Region

#Region " Anwendungsinfo "
    Private Function GetAppName() As String
        ' Gives the simple name of the assembly this form lives in, without its version or
        ' culture.
        Return Assembly.GetExecutingAssembly.GetName.Name
    End Function

    Private Function GetAppDirectory() As String
        Dim result As String = Assembly.GetExecutingAssembly.GetName.CodeBase
        If result.StartsWith("file:///", StringComparison.CurrentCultureIgnoreCase) = True Then

            ' Removing the prefix leaves "C:/Tools/App.exe", and GetDirectoryName then gives
            ' "C:\Tools".
            result = result.Substring(Len("file:///"))

        End If
        Return IO.Path.GetDirectoryName(result)
    End Function

    Private Function GetScreenResolution() As String
        ' Uses the primary screen only, e.g. "1920 x 1080".
        Return My.Computer.Screen.Bounds.Width & " x " & My.Computer.Screen.Bounds.Height
    End Function

#End Region

#Region " Userinfo "
    Private Function GetUserName() As String
        Return System.Security.Principal.WindowsIdentity.GetCurrent.Name
    End Function

    Private Function GetAuthenticationType() As String
        ' Gives the protocol that authenticated the current Windows identity, such as "NTLM" or
        ' "Kerberos".
        Return System.Security.Principal.WindowsIdentity.GetCurrent.AuthenticationType
    End Function

#End Region

#Region " File-Funktionen "
    ''' <summary>
    ''' Returns the size in bytes of the running executable file; FileInfo throws if that file
    ''' cannot be found.
    ''' </summary>
    Private Function GetAppSize() As Long
        Dim sPath As String = Application.ExecutablePath
        Dim fi As New FileInfo(sPath)
        Return fi.Length
    End Function

#End Region

End Class
