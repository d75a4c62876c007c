Imports Microsoft.Office.Interop

''' <summary>
''' Reads session data from the Outlook window that is active when the object is created.
''' </summary>
Public Class clsInfoOutlook

    ''' <summary>
    ''' Label that ConnectionModeToString returns for any mode value that none of its cases match.
    ''' </summary>
    Private Const _cUnknown As String = "<unbekannt>"

    ''' <summary>
    ''' Set only when the constructor finds an inspector active; in the explorer case it stays
    ''' Nothing.
    ''' </summary>
    Private _insp As Outlook.Inspector
    ''' <summary>
    ''' The session behind every property except OutlookVersion. The constructor assigns it in both
    ''' branches, and each property getter queries it again on every access instead of keeping a
    ''' copy.
    ''' </summary>
    Private _nsp As Outlook.NameSpace
    ''' <summary>
    ''' Set only when the active window is not an inspector.
    ''' </summary>
    Private _expl As Outlook.Explorer
    Private _ConnectionMode As String

    Public ReadOnly Property ConnectionMode() As String
        Get
            ' The mode is read anew on each get, so the label follows the session's current state;
            ' for example, olCachedOffline yields "Exchange-Cache-Modus, offline".
            ConnectionMode = ConnectionModeToString(_nsp.ExchangeConnectionMode)
        End Get
    End Property

    Public ReadOnly Property ExchangeServerVersion() As String
        Get
            ' Name and version come back as Nothing without an Exchange account.
            If _nsp.ExchangeConnectionMode = Outlook.OlExchangeConnectionMode.olNoExchange Then
                Return Nothing
            Else
                ExchangeServerVersion = _nsp.ExchangeMailboxServerVersion
            End If
        End Get
    End Property

    Public ReadOnly Property ExchangeServerName() As String
        Get
            ' The same olNoExchange check as in ExchangeServerVersion, so the server name is asked
            ' for only when an Exchange connection mode is reported.
            If _nsp.ExchangeConnectionMode = Outlook.OlExchangeConnectionMode.olNoExchange Then
                Return Nothing
            Else
                ExchangeServerName = _nsp.ExchangeMailboxServerName
            End If
        End Get
    End Property

    Public ReadOnly Property OutlookVersion() As String
        Get
            ' Read from the application itself, so this value does not depend on _nsp or on which
            ' window the constructor found.
            OutlookVersion = Globals.ThisAddIn.Application.Version
        End Get
    End Property

    Public ReadOnly Property Profile() As String
        Get
            Profile = _nsp.CurrentProfileName
        End Get
    End Property

    Public ReadOnly Property DefaultStore() As String
        Get
            DefaultStore = _nsp.DefaultStore.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The session is taken from the active inspector when one has focus, otherwise from the
    ''' explorer. This needs an open Outlook window.
    ''' </summary>
    Public Sub New()

        ' A window that is Nothing fails this TypeOf test and goes to the explorer branch, just
        ' like any other non-inspector window.
        If TypeOf (Globals.ThisAddIn.Application.ActiveWindow()) Is Outlook.Inspector Then

            _insp = Globals.ThisAddIn.Application.ActiveInspector
            _nsp = _insp.Session

        Else

            _expl = Globals.ThisAddIn.Application.ActiveExplorer
            ' After either branch _nsp is set, and the session-based properties rely on that.
            _nsp = _expl.Session

        End If

    End Sub

    ''' <summary>
    ''' Maps the mode to a German label. Values not listed give "&lt;unbekannt&gt;".
    ''' </summary>
    Private Function ConnectionModeToString(ByVal ConnectionMode As Outlook.OlExchangeConnectionMode) As String

        Dim Temp As String = Nothing

        ' The nine cases compare distinct enum values, so their order does not change the result.
        Select Case ConnectionMode

            Case Outlook.OlExchangeConnectionMode.olCachedConnectedDrizzle
                Temp = "Exchange-Cache-Modus mit Kopfzeilen, Texten und Anlagen nacheinander"
            Case Outlook.OlExchangeConnectionMode.olCachedConnectedFull
                Temp = "Exchange-Cache-Modus"
            Case Outlook.OlExchangeConnectionMode.olCachedConnectedHeaders
                Temp = "Exchange-Cache-Modus, nur Kopfzeilen"
            Case Outlook.OlExchangeConnectionMode.olCachedDisconnected
                Temp = "Exchange-Cache-Modus, getrennt"
            Case Outlook.OlExchangeConnectionMode.olCachedOffline
                Temp = "Exchange-Cache-Modus, offline"
            Case Outlook.OlExchangeConnectionMode.olDisconnected
                Temp = "Exchange Server, getrennt"
            Case Outlook.OlExchangeConnectionMode.olNoExchange
                Temp = "kein Exchange Server"
            Case Outlook.OlExchangeConnectionMode.olOffline
                Temp = "kein Exchange Server, Offline-Modus"
            Case Outlook.OlExchangeConnectionMode.olOnline
                Temp = "Online mit Exchange Server"

            Case Else

                ' Reached by any value outside the nine listed modes, for example a number cast to
                ' the enum that matches none of them.
                Temp = _cUnknown

        End Select

        ConnectionModeToString = Temp

    End Function

End Class
