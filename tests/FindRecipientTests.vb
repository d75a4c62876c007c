Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Empfänger suchen finds recipients in the database chosen with frmDatenbank and adds them
''' to the mail.
''' </summary>
Public Class FindRecipientTests

    ''' <summary>
    ''' Hits reports a row's DefaultCellStyle.BackColor in the HTML form that ColorTranslator.ToHtml
    ''' gives, so these constants are compared with that form; a row with no back colour ends in an
    ''' empty last field instead.
    ''' </summary>
    Private Const cYellow As String = "#FFFF99"
    Private Const cGreen As String = "#00FF99"

    ''' <summary>Each hit as "Name|Vorname|Firma|E-Mail|colour".</summary>
    Private Shared Function Hits(ByVal form As frmFindRecipient) As String()
        ' Hits joins the four named cells in a fixed order, then the colour. Value.ToString would
        ' throw on a Nothing value, so every row must carry a printable value in each of these
        ' columns; blanks print as empty, as the first two fields of the Rosen OHG hit show.
        Return form.dgvEmpfaenger.Rows.Cast(Of DataGridViewRow).Select(
            Function(r) String.Join("|", {"Nachname", "Vorname", "Firma", "EMail"}.Select(Function(c) r.Cells(c).Value.ToString())) & "|" &
                        If(r.DefaultCellStyle.BackColor.IsEmpty, "", Drawing.ColorTranslator.ToHtml(r.DefaultCellStyle.BackColor))).ToArray()
    End Function

    <Fact>
    Public Sub FromTheBarChoosesTheDatabaseFirstThenAddsTheChosenAddresses()
        Dim db As String = NewDatabase()
        ' The stored Datenbank1 value is removed first, so the final assertion can only pass if
        ' choosing a file in frmDatenbank writes it back. DeleteValue with False ignores a missing
        ' value, and OpenSubKey returns Nothing when the key itself is missing.
        Dim registry As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IT-Service Telnodex\AddressKit", True)
        If registry IsNot Nothing Then registry.DeleteValue("Datenbank1", False)
        Dim mail As Outlook.MailItem = Nothing
        ' The To address already set lets the test check that the chosen hits are appended to it
        ' rather than replacing it.
        Dim bar = Compose("chef@test.example", "Termin", "", mail)
        Dim found As String() = Nothing

        ' Drive gives the windows that the click opens to these steps in order: first the database
        ' chooser, then the search form.
        Drive(Sub() Click(bar, "Empfänger suchen"),
              Sub(w)
                  Dim form = CType(w, frmDatenbank)
                  form.tboAccessDatabase.Text = db
                  form.btnOK.PerformClick()
              End Sub,
              Sub(w)
                  Dim form = CType(w, frmFindRecipient)
                  form.tboNachname.Text = "Schm"
                  form.btnSuchen.PerformClick()
                  ' The hits are captured inside the step, while the form is still open, because
                  ' the assertions only run after Drive returns.
                  found = Hits(form)
                  form.dgvEmpfaenger.SelectAll()
                  form.btnOK.PerformClick()
              End Sub)

        Assert.Equal({"Schmidt|Anna|Muster GmbH|anna.schmidt@muster-gmbh.de|", "Schmidt|Anna|Muster GmbH|anna@schmidt-privat.de|" & cYellow}, found)
        Assert.Equal("chef@test.example; anna.schmidt@muster-gmbh.de; anna@schmidt-privat.de", mail.To)
        Assert.Equal(db, GetRegistryValue("Datenbank1"))
    End Sub

    <Fact>
    Public Sub CompanySearchListsDepartmentsAndTheCheckboxAddsThoseWithoutEmail()
        Dim db As String = NewDatabase()
        ' Here the form is shown directly with Datenbank1 already set, so no database window
        ' appears among the steps.
        CreateRegistryKey("Datenbank1", db)
        Dim mail As Outlook.MailItem = Nothing
        Compose("chef@test.example", "Termin", "", mail)
        Dim withEmail, all As String()
        withEmail = Nothing
        all = Nothing

        Using form As New frmFindRecipient With {.Mail = mail}
            Drive(Sub() form.ShowDialog(),
                  Sub(w)
                      ' A search with every field empty must bring up the message box of the next
                      ' step instead of a result.
                      form.btnSuchen.PerformClick()
                  End Sub,
                  Sub(w)
                      Assert.Equal("Bitte geben Sie in mindestens einem Eingabefeld einen Suchbegriff ein.", MessageText(w))
                      ' Setting DialogResult closes the message box. After waits until it is gone
                      ' before searching again, because the search form's click handler stays
                      ' inside the modal call until then.
                      w.DialogResult = DialogResult.OK
                      After(w, form, Sub(f)
                                         f.tboFirma.Text = "Beispiel"
                                         f.btnSuchen.PerformClick()
                                         withEmail = Hits(f)
                                         f.chkNurMitEmail.Checked = False
                                         f.btnSuchen.PerformClick()
                                         all = Hits(f)
                                         f.tboFirma.Text = ""
                                         f.tboOrt.Text = "Wien"
                                         f.btnSuchen.PerformClick()
                                         Assert.Contains("||Rosen OHG|vertrieb@rosen-ohg.at|" & cGreen, Hits(f))
                                         f.btnHilfe.PerformClick()
                                         f.dgvEmpfaenger.SelectAll()
                                         ' Abbrechen with every row selected must add nothing, as
                                         ' the To check at the end confirms.
                                         f.btnAbbrechen.PerformClick()
                                     End Sub)
                  End Sub,
                  Sub(w)
                      Assert.Equal("Hilfe: Empfänger suchen", CType(w, frmFindRecipient_Help).Text)
                      w.Close()
                  End Sub)
        End Using

        Assert.Equal({"Fischer jun.|Klaus|Beispiel AG|k.fischer@beispiel|", "Weber|Julia|Beispiel AG|julia.weber@beispiel-ag.de|", "Weber|Julia|Beispiel AG|julia.weber@web.example|" & cYellow}, withEmail)
        Assert.Equal({"Becker|Thomas|Beispiel AG||", "||Beispiel AG||" & cGreen, "Fischer jun.|Klaus|Beispiel AG|k.fischer@beispiel|", "Weber|Julia|Beispiel AG|julia.weber@beispiel-ag.de|", "Weber|Julia|Beispiel AG|julia.weber@web.example|" & cYellow}, all)
        Assert.Equal("chef@test.example", mail.To)
    End Sub

    <Fact>
    Public Sub WithoutADatabaseCancelledTheSearchCloses()
        NewDatabase()
        ' The path points into the test folder at a file that NewDatabase never creates.
        CreateRegistryKey("Datenbank1", Path.Combine(Folder, "fehlt_db.accdb"))
        Dim mail As Outlook.MailItem = Nothing
        Dim bar = Compose("chef@test.example", "Termin", "", mail)
        ' Only frmDatenbank is expected. Cancelling it must end the command without opening
        ' frmFindRecipient, and Drive would fail on any further window as unexpected.
        Drive(Sub() Click(bar, "Empfänger suchen"),
              Sub(w) CType(w, frmDatenbank).btnAbbrechen.PerformClick())
        Assert.Empty(Application.OpenForms.OfType(Of frmFindRecipient))
        Assert.Equal("chef@test.example", mail.To)
    End Sub

End Class
