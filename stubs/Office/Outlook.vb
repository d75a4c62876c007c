' Stand-in for Microsoft.Office.Interop.Outlook: the Outlook members that the add-in calls.
' Sent mails are written as files into the folder that OUTLOOK_MAIL_FOLDER names; the account's
' address, the profile and the offline state are the settings OUTLOOK_ACCOUNT, OUTLOOK_PROFILE and
' OUTLOOK_OFFLINE. There is no Exchange server.
Imports System.Diagnostics
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
    End Enum

    Public Enum OlBodyFormat
        olFormatUnspecified = 0
        olFormatPlain = 1
        olFormatHTML = 2
        olFormatRichText = 3
    End Enum

    Public Enum OlExchangeConnectionMode
        olNoExchange = 0
        olOffline = 100
        olCachedOffline = 200
        olDisconnected = 300
        olCachedDisconnected = 400
        olCachedConnectedHeaders = 500
        olCachedConnectedDrizzle = 600
        olCachedConnectedFull = 700
        olOnline = 800
    End Enum

    ''' <summary>Where sent mails go and who the user is, read from the environment.</summary>
    Friend NotInheritable Class Settings
        Private Sub New()
        End Sub

        Public Shared Function Value(ByVal name As String, ByVal defaultValue As String) As String
            Dim v As String = Environment.GetEnvironmentVariable(name)
            Return If(String.IsNullOrEmpty(v), defaultValue, v)
        End Function

        Public Shared ReadOnly Property MailFolder As String
            Get
                Return Value("OUTLOOK_MAIL_FOLDER", Path.Combine(Path.GetTempPath(), "outlook-mail"))
            End Get
        End Property

        Public Shared ReadOnly Property Account As String
            Get
                Return Value("OUTLOOK_ACCOUNT", Environment.UserName & "@localhost")
            End Get
        End Property
    End Class

    Public Class Application
        Private ReadOnly _session As [NameSpace]
        Private ReadOnly _inspectors As Inspectors
        Private ReadOnly _explorer As Explorer

        Public Sub New()
            _session = New [NameSpace]
            _inspectors = New Inspectors(Me)
            _explorer = New Explorer(_session)
        End Sub

        ''' <summary>
        ''' A fixed version string; the real property reports the installed Outlook build.
        ''' </summary>
        Public ReadOnly Property Version As String = "16.0.0.0"

        Public ReadOnly Property Session As [NameSpace]
            Get
                Return _session
            End Get
        End Property

        Public ReadOnly Property Inspectors As Inspectors
            Get
                Return _inspectors
            End Get
        End Property

        Public Function GetNamespace(ByVal Type As String) As [NameSpace]
            Return _session
        End Function

        Public Function CreateItem(ByVal ItemType As OlItemType) As Object
            Return New MailItem(Me)
        End Function

        ''' <summary>The compose window that was opened last, while it is open.</summary>
        Public Function ActiveInspector() As Inspector
            Return _inspectors.Active
        End Function

        Public Function ActiveExplorer() As Explorer
            Return _explorer
        End Function

        Public Function ActiveWindow() As Object
            If _inspectors.Active IsNot Nothing Then Return _inspectors.Active
            Return _explorer
        End Function
    End Class

    Public Delegate Sub InspectorsEvents_NewInspectorEventHandler(ByVal Inspector As Inspector)

    Public Class Inspectors
        Private ReadOnly _app As Application
        Private ReadOnly _open As New List(Of Inspector)

        Friend Sub New(ByVal app As Application)
            _app = app
        End Sub

        Public Event NewInspector As InspectorsEvents_NewInspectorEventHandler

        Friend ReadOnly Property Active As Inspector
            Get
                Return _open.LastOrDefault()
            End Get
        End Property

        Friend Function Open(ByVal item As Object) As Inspector
            Dim insp As New Inspector(item, _app.Session, Me)
            _open.Add(insp)
            RaiseEvent NewInspector(insp)
            Return insp
        End Function

        Friend Sub Closed(ByVal insp As Inspector)
            _open.Remove(insp)
        End Sub
    End Class

    Public Class Inspector
        Private ReadOnly _owner As Inspectors

        Friend Sub New(ByVal item As Object, ByVal session As [NameSpace], ByVal owner As Inspectors)
            CurrentItem = item
            Me.Session = session
            _owner = owner
        End Sub

        Public ReadOnly Property CurrentItem As Object
        Public ReadOnly Property Session As [NameSpace]
        Public ReadOnly Property CommandBars As New Microsoft.Office.Core.CommandBars

        Public Sub Close(ByVal SaveMode As Integer)
            ' SaveMode is ignored: nothing is saved or discarded, and the window only leaves the
            ' list of open inspectors.
            _owner.Closed(Me)
        End Sub
    End Class

    Public Class Explorer
        Friend Sub New(ByVal session As [NameSpace])
            Me.Session = session
        End Sub

        Public ReadOnly Property Session As [NameSpace]
    End Class

    Public Class [NameSpace]
        Private ReadOnly _accounts As New Accounts

        Public ReadOnly Property Accounts As Accounts
            Get
                Return _accounts
            End Get
        End Property

        Public ReadOnly Property Offline As Boolean
            Get
                Return String.Equals(Settings.Value("OUTLOOK_OFFLINE", "false"), "true", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        ''' <summary>
        ''' Always olNoExchange with empty server fields, as if no Exchange account existed.
        ''' </summary>
        Public ReadOnly Property ExchangeConnectionMode As OlExchangeConnectionMode = OlExchangeConnectionMode.olNoExchange
        Public ReadOnly Property ExchangeMailboxServerName As String = ""
        Public ReadOnly Property ExchangeMailboxServerVersion As String = ""

        Public ReadOnly Property CurrentProfileName As String
            Get
                Return Settings.Value("OUTLOOK_PROFILE", "Outlook")
            End Get
        End Property

        Public ReadOnly Property DefaultStore As New Store

        ''' <summary>Sent Items: the mails kept after sending.</summary>
        Public ReadOnly Property SentItems As New List(Of MailItem)
    End Class

    Public Class Accounts
        Public ReadOnly Property Count As Integer = 1

        Public Function Item(ByVal Index As Object) As Account
            ' Any index returns a new account with the configured address, whereas Outlook raises
            ' an error for an index outside 1 to Count.
            Return New Account
        End Function
    End Class

    Public Class Account
        Public ReadOnly Property SmtpAddress As String
            Get
                Return Settings.Account
            End Get
        End Property
    End Class

    Public Class Store
        Public ReadOnly Property DisplayName As String
            Get
                Return Settings.Account
            End Get
        End Property
    End Class

    Public Class MailItem
        Private Shared _counter As Integer
        Private ReadOnly _app As Application
        Private _html As String = ""

        Friend Sub New(ByVal app As Application)
            _app = app
        End Sub

        Public Property [To] As String = ""
        Public Property Subject As String = ""
        Public Property BodyFormat As OlBodyFormat = OlBodyFormat.olFormatHTML
        Public Property DeleteAfterSubmit As Boolean

        ''' <summary>The body as text; Outlook keeps it in step with HTMLBody.</summary>
        Public Property Body As String
            Get
                ' A rough conversion: only <br> and </p> turn into line breaks, the head and all
                ' other tags are dropped, and then entities are decoded.
                Dim text As String = Regex.Replace(_html, "<br\s*/?>|</p>", vbCrLf, RegexOptions.IgnoreCase)
                text = Regex.Replace(text, "<head>.*?</head>|<[^>]*>", "", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
                Return WebUtility.HtmlDecode(text).Trim()
            End Get
            Set(ByVal value As String)
                Dim text As String = WebUtility.HtmlEncode(If(value, "")).Replace(vbCrLf, vbLf).Replace(vbLf, "<br>")
                _html = "<html><body>" & text & "</body></html>"
            End Set
        End Property

        Public Property HTMLBody As String
            Get
                Return _html
            End Get
            Set(ByVal value As String)
                _html = If(value, "")
                BodyFormat = OlBodyFormat.olFormatHTML
            End Set
        End Property

        Public Function Copy() As Object
            Return New MailItem(_app) With {.To = [To], .Subject = Subject, ._html = _html,
                                            .BodyFormat = BodyFormat, .DeleteAfterSubmit = DeleteAfterSubmit}
        End Function

        ''' <summary>Opens the mail in a compose window.</summary>
        Public Sub Display(Optional ByVal Modal As Object = Nothing)
            ' Modal is ignored and nothing is shown; the item only becomes the active inspector
            ' and NewInspector is raised.
            _app.Inspectors.Open(Me)
        End Sub

        ''' <summary>Writes the mail into the mail folder; a copy stays in Sent Items unless DeleteAfterSubmit.</summary>
        Public Sub Send()
            ' An empty To throws InvalidOperationException here; Outlook raises a COM error when
            ' it cannot resolve the recipients.
            If String.IsNullOrWhiteSpace([To]) Then Throw New InvalidOperationException("Outlook kennt keinen Empfänger.")
            Dim folder As String = Settings.MailFolder
            Directory.CreateDirectory(folder)
            Dim n As Integer = Threading.Interlocked.Increment(_counter)
            Dim name As String = String.Format("{0:yyyyMMdd-HHmmss-fff}-{1}-{2:0000}.eml", DateTime.Now, Process.GetCurrentProcess().Id, n)
            Dim content As New StringBuilder
            content.AppendLine("To: " & [To])
            content.AppendLine("Subject: " & Subject)
            content.AppendLine()
            content.AppendLine(Body)
            File.WriteAllText(Path.Combine(folder, name), content.ToString(), Encoding.UTF8)
            ' The same object goes into Sent Items and stays usable, whereas after Outlook's Send
            ' the item is moved and further access to it fails.
            If Not DeleteAfterSubmit Then _app.Session.SentItems.Add(Me)
        End Sub
    End Class

End Namespace
