' Stand-in for Outlook as the host program of the add-in. It creates the Outlook stand-in's
' Application, loads the add-in assembly, creates ThisAddIn and raises Startup, and opens a compose
' window for a new mail with the add-in's command bars as buttons. Closing the window raises
' Shutdown and ends the program.
Imports System.Reflection
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools.Outlook

Module Program

    <STAThread>
    Sub Main(ByVal args As String())
        Dim addInFile As String = If(args.Length > 0, args(0), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AddressKitOutlook.dll"))
        Dim app As New Outlook.Application
        Dim addIn As OutlookAddInBase = CType(Activator.CreateInstance(Assembly.LoadFrom(addInFile).GetType("AddressKit_Outlook.ThisAddIn")), OutlookAddInBase)
        Dim window As ComposeWindow = Nothing

        Application.EnableVisualStyles()
        addIn.Start(app)
        AddHandler app.Inspectors.NewInspector, Sub(inspector) window = New ComposeWindow(inspector)

        CType(app.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem).Display()
        Application.Run(window)
        addIn.Stop()
    End Sub

End Module

''' <summary>The compose window of a mail: To, Subject, the body, and a row of buttons for each command bar.</summary>
Class ComposeWindow
    Inherits Form

    Private ReadOnly _inspector As Outlook.Inspector
    Private ReadOnly _mail As Outlook.MailItem
    Private ReadOnly _to As New TextBox With {.Dock = DockStyle.Top}
    Private ReadOnly _subject As New TextBox With {.Dock = DockStyle.Top}
    Private ReadOnly _body As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ScrollBars = ScrollBars.Vertical}

    Public Sub New(ByVal inspector As Outlook.Inspector)
        _inspector = inspector
        _mail = CType(inspector.CurrentItem, Outlook.MailItem)
        Text = "Unbenannt - Nachricht"
        ClientSize = New Size(700, 480)

        Controls.Add(_body)
        Controls.Add(Labelled("Betreff:", _subject))
        Controls.Add(Labelled("An:", _to))
        For Each bar In inspector.CommandBars
            Dim row As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
            row.Controls.Add(New Label With {.Text = bar.Name, .AutoSize = True, .Padding = New Padding(0, 6, 0, 0)})
            For Each control In bar.Controls
                Dim command = control
                Dim button As New Button With {.Text = command.Caption, .AutoSize = True}
                AddHandler button.Click, Sub() Run(command)
                row.Controls.Add(button)
            Next
            Controls.Add(row)
        Next
        ShowFields()
    End Sub

    Private Shared Function Labelled(ByVal caption As String, ByVal box As TextBox) As Control
        Dim panel As New Panel With {.Dock = DockStyle.Top, .Height = box.Height + 6}
        panel.Controls.Add(box)
        panel.Controls.Add(New Label With {.Text = caption, .Dock = DockStyle.Left, .Width = 70})
        Return panel
    End Function

    ''' <summary>The command works on the mail as it stands; what it changed shows afterwards.</summary>
    Private Sub Run(ByVal command As Microsoft.Office.Core.CommandBarControl)
        _mail.To = _to.Text
        _mail.Subject = _subject.Text
        _mail.Body = _body.Text
        command.Execute()
        ShowFields()
    End Sub

    Private Sub ShowFields()
        _to.Text = _mail.To
        _subject.Text = _mail.Subject
        _body.Text = _mail.Body.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        _inspector.Close(0)
        MyBase.OnFormClosed(e)
    End Sub

End Class
