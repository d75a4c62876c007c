''' <summary>
''' Info dialog showing the application name and version and three clickable links. Each link
''' label's handler prefixes its displayed text with a scheme and passes it to one shared
''' LinkClicked helper. That helper hands the address to the shell and reports any failure in a
''' message box; OK simply closes the form.
''' </summary>
Public Class frmInfo

    ' Textbausteine für Links bilden
    Private Const mcHttp As String = "http://"
    ''' <summary>
    ''' Both prefixes are prepended to label text, so the labels must show addresses without a
    ''' scheme, or the result would carry it twice.
    ''' </summary>
    Private Const mcMailto As String = "mailto:"


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub


    Private Sub llbHomepage_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbHomepage.LinkClicked
        LinkClicked(mcHttp + llbHomepage.Text)
    End Sub

    ''' <summary>
    ''' Opens the address with the system's default handler for its scheme, such as the browser for
    ''' http or the mail client for mailto.
    ''' </summary>
    Private Sub LinkClicked(ByVal Link As String)
        Try
            ' Link öffnen
            System.Diagnostics.Process.Start(Link)
        Catch ex As Exception
            ' Errors, such as no registered handler, are shown to the user instead of propagating
            ' out of the click event.
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub llbAddressKit_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbAddressKit.LinkClicked
        LinkClicked(mcHttp + llbAddressKit.Text)
    End Sub

    ''' <summary>
    ''' For example, label text "info@host" becomes "mailto:info@host".
    ''' </summary>
    Private Sub llbEmail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbEmail.LinkClicked
        LinkClicked(mcMailto + llbEmail.Text)
    End Sub

    ''' <summary>
    ''' Runs on every opening, so the label always reflects the two shared version values.
    ''' </summary>
    Private Sub frmInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Overwrites the designer text with the version of Definitions.
        lblVersion.Text = pcApplication & " Vers. " & pcVersion
    End Sub
End Class
