Imports Microsoft.Office.Interop
Imports Office = Microsoft.Office.Core

''' <summary>
''' The add-in that Outlook loads. Each new mail compose window gets the command bar "AddressKit".
''' </summary>
Public Class ThisAddIn

    Private Const _cCommandBar As String = "AddressKit"

    ''' <summary>
    ''' Holding the collection in a WithEvents field is what keeps the NewInspector handler
    ''' attached; it is set at startup, and setting it to Nothing at shutdown detaches the handler.
    ''' </summary>
    Private WithEvents _Inspectors As Outlook.Inspectors

    Private Sub ThisAddIn_Startup() Handles Me.Startup
        _Inspectors = Me.Application.Inspectors
    End Sub

    Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown
        _Inspectors = Nothing
    End Sub

    Private Sub Inspectors_NewInspector(ByVal Inspector As Outlook.Inspector) Handles _Inspectors.NewInspector
        ' TryCast gives Nothing for items that are not mail, so those windows get no bar.
        Dim olMail As Outlook.MailItem = TryCast(Inspector.CurrentItem, Outlook.MailItem)

        ' Only a mail that is being written gets the commands.
        If olMail Is Nothing Then Exit Sub

        ' The last argument marks the bar as temporary, so Outlook does not keep it after the
        ' session.
        Dim bar As Office.CommandBar = Inspector.CommandBars.Add(_cCommandBar, Office.MsoBarPosition.msoBarTop, False, True)
        ' Each lambda captures olMail, so a button always acts on the mail of its own window.
        AddButton(bar, "Serien-E-Mail", Sub() AddressKit.SerienEmail(olMail))
        AddButton(bar, "Empfänger suchen", Sub() AddressKit.FindRecipient(olMail))
        AddButton(bar, "Datenbank", Sub() ShowForm(New frmDatenbank))
        AddButton(bar, "Info", Sub() ShowForm(New frmInfo))
        AddButton(bar, "Systeminfo", Sub() ShowForm(New frmSysteminfo))
        bar.Visible = True
    End Sub

    Private Sub AddButton(ByVal bar As Office.CommandBar, ByVal caption As String, ByVal action As Action)
        Dim button As Office.CommandBarButton = CType(bar.Controls.Add(Office.MsoControlType.msoControlButton, Temporary:=True), Office.CommandBarButton)
        button.Style = Office.MsoButtonStyle.msoButtonCaption
        button.Caption = caption
        AddHandler button.Click, Sub() action()
    End Sub

    ''' <summary>
    ''' Using disposes the form once the modal dialog closes, so each click builds and disposes a
    ''' fresh form.
    ''' </summary>
    Private Sub ShowForm(ByVal form As Form)
        Using form
            form.ShowDialog()
        End Using
    End Sub

End Class
