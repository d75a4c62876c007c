''' <summary>
''' Collects a recipient, subject and body in properties, then CreateNewMail builds an Outlook mail
''' item from them through the add-in's application and either sends it or shows it. The properties
''' have to be set before that call, because it reads the backing fields only once, while it fills
''' the item. A failure in any step comes back to the caller as a new Exception that carries the
''' original message.
''' </summary>
Public Class clsNewMail

    Private _Email As String
    Private _Subject As String
    Private _BodyText As String
    Private _HtmlBody As String

    Private _ErrorMessage As String

    Public Property Email() As String
        Get
            Email = _Email
        End Get
        Set(ByVal value As String)
            _Email = value
        End Set
    End Property

    Public Property Subject() As String
        Get
            Subject = _Subject
        End Get
        Set(ByVal value As String)
            _Subject = value
        End Set
    End Property

    Public Property BodyText() As String
        Get
            BodyText = _BodyText
        End Get
        Set(ByVal value As String)
            _BodyText = value
        End Set
    End Property

    Public Property HtmlBody() As String
        Get
            HtmlBody = _HtmlBody
        End Get
        Set(ByVal value As String)
            _HtmlBody = value
        End Set
    End Property

    Public ReadOnly Property ErrorMessage() As String
        Get
            ErrorMessage = _ErrorMessage
        End Get
    End Property

    ''' <summary>
    ''' By default the mail is sent without being shown. HtmlBody wins over BodyText, and with
    ''' neither set the body stays empty.
    ''' </summary>
    Public Sub CreateNewMail(Optional ByVal OnlyDisplaying As Boolean = False)

        Dim objNewMail As Microsoft.Office.Interop.Outlook.MailItem

        Try

            ' CreateItem returns Object, so CType converts it to a MailItem before its mail
            ' properties can be set.
            objNewMail = CType(Globals.ThisAddIn.Application.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem), Microsoft.Office.Interop.Outlook.MailItem)

            With objNewMail

                ' Taken as given; several addresses need semicolons between them.
                .To = _Email

                ' Assigned even when _Subject is Nothing, so the item always gets whatever the
                ' property holds.
                .Subject = _Subject

                ' Both tests check only for Nothing, so any string assigned to HtmlBody takes
                ' precedence over BodyText.
                If Not _HtmlBody Is Nothing Then
                    .HTMLBody = _HtmlBody
                ElseIf Not _BodyText Is Nothing Then
                    .Body = _BodyText
                End If

                ' When the method is called without an argument, the flag is False and the mail
                ' goes out at once without a window.
                If OnlyDisplaying = False Then

                    .Send()

                Else

                    ' Leaves the item open for the user to edit; it is not sent here.
                    .Display()

                End If

            End With

        Catch ex As Exception
            ' Only the message is kept.
            Throw New Exception(ex.Message)
        End Try

    End Sub

End Class
