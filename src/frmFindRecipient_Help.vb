''' <summary>
''' Fills the web-browser control wbHelp with a fixed German HTML help page as soon as the form
''' loads. The page tells the user how the recipient search works: enter a term in at least one
''' field, how results are sorted, what the yellow and green row colours mean, and how unchecking
''' "nur mit E-Mail/Adresse?" widens the results.
''' </summary>
Public Class frmFindRecipient_Help

    ''' <summary>
    ''' Everything is set in Load, so the help text can only be changed here and never comes from a
    ''' file or resource.
    ''' </summary>
    Private Sub frmFindRecipient_Help_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        With wbHelp
            ' Assigning DocumentText makes the browser render this string directly; doubled quotes
            ' are VB escapes for the quote marks in the style attributes.
            .DocumentText = "<head>" + _
                            "<title>Suchen nach Empfängern</title> " + _
                            "</head> " + _
                            " <body> " + _
                            "<p>Geben Sie bitte zunächst in mindestens einem der Eingabefelder einen Suchbegriff ein und klicken Sie dann auf die Schaltfläche <i>Suchen</i>. </p>" + _
                            " <p>Die Empfänger, die allen Suchkriterien entsprechen, werden alphabetisch nach ihrem Namen angezeigt. Private E-Mail-Adressen werden mit einer <span style=""background-color:#FFFF99""> gelben</span> Hintergrundfarbe gekennzeichnet. " + _
                                " Zeilen mit einer  <span style=""background-color:#00FF99"">grünen</span> Hintergrundfarbe enthalten E-Mail-Adressen von Abteilungen und Räumen. " + vbTab + _
                                "Diese können nur angezeigt werden, wenn vorher in den Eingabefeldern <i>Nachname</i> und  <i>Vorname</i> kein Suchbegriff eingegeben worden ist. " + _
                             " </p>" + _
                           "  <p>Falls Sie in der Trefferliste einen Empfänger vermissen und Sie nicht sicher " + _
                            " sind, ob er in der AddressKit-Datenbank gespeichert ist, deaktivierten Sie das Kontrollkästchen <i>nur mit E-Mail/Adresse?</i> und klicken Sie erneut auf <i>Suchen</i>. Es " + _
                              " werden alle Empfänger angezeigt, die den Suchkriterien entsprechen, unabhängig " + _
                              " davon, ob für sie eine E-Mail-Adresse eingegeben wurde.</p> " + _
                            " <p>&nbsp;</p> " + _
                            " </body> " + _
                            " </html>"
        End With
    End Sub
End Class
