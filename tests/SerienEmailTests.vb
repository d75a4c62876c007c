Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' The Serien-E-Mail wizard, started from the compose window's AddressKit bar.
''' </summary>
Public Class SerienEmailTests

    ''' <summary>
    ''' The body starts with the %Anredeformel% placeholder. In the sending test, each mail's first
    ''' line becomes that recipient's salutation, e.g. "Sehr geehrter Herr Direktor Müller,".
    ''' </summary>
    Private Const cBody As String = "%Anredeformel%," & vbCrLf & "wir laden Sie ein."

    Private Shared Sub ClearMru()
        Dim registry As New clsRegistry
        ' Datenbank1 to Datenbank5 are cleared, so the recently-used list shows only the files the
        ' test itself opened.
        For i As Integer = 1 To 5
            registry.DeleteRegistryValue("Datenbank" & i)
        Next
    End Sub

    ''' <summary>Opens the wizard from the bar of a new mail; the first step gets the wizard.</summary>
    Private Shared Sub Wizard(ByVal first As Action(Of frmSerienmail), ByVal ParamArray more() As Action(Of Form))
        Dim mail As Outlook.MailItem = Nothing
        Dim bar = Compose("", "Einladung", cBody, mail)
        ' The first step is wrapped so it receives the wizard typed as frmSerienmail. The others
        ' pass through unchanged, so Drive fails if the wizard opens more or fewer windows than
        ' there are steps.
        Dim steps As New List(Of Action(Of Form)) From {Sub(w) first(CType(w, frmSerienmail))}
        steps.AddRange(more)
        Drive(Sub() Click(bar, "Serien-E-Mail"), steps.ToArray())
    End Sub

    ''' <summary>Page 1 with the database, page 2 with the data source of that name.</summary>
    Private Shared Sub ToRecipients(ByVal f As frmSerienmail, ByVal db As String, ByVal datasource As String)
        f.tboDatabase.Text = db
        ' Weiter on page 1 loads the data sources of the typed file into lboDatasources.
        f.b_next.PerformClick()
        ' FindStringExact returns -1 for an unknown name, which clears the selection. The next
        ' Weiter would then raise the "Wählen Sie bitte eine Datenquelle aus." box as an extra
        ' window.
        f.lboDatasources.SelectedIndex = f.lboDatasources.FindStringExact(datasource)
        f.b_next.PerformClick()
    End Sub

    Private Shared Function Items(ByVal list As ListBox) As String()
        ' GetItemText gives the text the list displays for each item, so the assertions compare
        ' shown paths and names.
        Return list.Items.Cast(Of Object).Select(Function(i) list.GetItemText(i)).ToArray()
    End Function

    <Fact>
    Public Sub SendsOneMailPerSelectedRecipientWithItsSalutationThenAReport()
        Dim db As String = NewDatabase()
        Dim counts As String() = Nothing
        Wizard(Sub(f)
                   ToRecipients(f, db, "Alle Geschäftskontakte")
                   ' The fields read on the recipients page are records, invalid, duplicates and
                   ' selected. Worked through: 6 records minus the one invalid address leaves 5
                   ' selected, and both copies of the duplicate address stay selected.
                   counts = {f.tboCountRecords2.Text, f.tboErrorRecords.Text, f.tboDuplicates.Text, f.tboSelected2.Text}
                   f.b_next.PerformClick()
                   f.chkCopy.Checked = False
                   ' Fertigstellen first asks for confirmation in a message box, which the Answer
                   ' step below accepts with Yes.
                   f.b_finish.PerformClick()
               End Sub,
               Answer("tatsächlich die E-Mails versenden", DialogResult.Yes))

        ' Six recipients, k.fischer@beispiel is invalid, office@rosen-ohg.at comes twice.
        Assert.Equal({"6", "1", "2", "5"}, counts)
        Dim mails = SentMails()
        Assert.Equal({"peter.mueller@muster-gmbh.de", "anna.schmidt@muster-gmbh.de", "office@rosen-ohg.at", "office@rosen-ohg.at", "julia.weber@beispiel-ag.de", "ich@test.example"}, mails.Select(Function(m) m(0)).ToArray())
        Assert.Equal("Einladung", mails(0)(1))
        ' SentMails joins body lines with vbLf, so the expected text uses vbLf although cBody uses
        ' vbCrLf.
        Assert.StartsWith("Sehr geehrter Herr Direktor Müller," & vbLf & "wir laden Sie ein.", mails(0)(2))
        Assert.StartsWith("Sehr geehrte Frau Professor Weber,", mails(4)(2))
        Assert.Equal("Versenden von Serien-E-Mails", mails(5)(1))
        Assert.Contains("Datenquelle: Alle Geschäftskontakte", mails(5)(2))
        Assert.Contains("Anzahl versandter E-Mails: 5", mails(5)(2))
        Assert.Empty(Host.Outlook.Session.SentItems.Where(Function(m) m.Subject = "Einladung"))
    End Sub

    <Fact>
    Public Sub CancelWhileSendingStopsTheRun()
        Dim db As String = NewDatabase()
        Dim wizardForm As frmSerienmail = Nothing
        ' Abbrechen is clicked once the progress shows that the first mail went out; the click
        ' waits for the form's message loop, which runs between two mails.
        Dim clickCancel As EventHandler = Nothing
        ' TextChanged fires on every progress update. Only the first text mentioning "Datensatz 1
        ' von" acts: removing the handler stops later updates from queuing more clicks, and
        ' BeginInvoke runs the click outside this handler.
        clickCancel = Sub()
                          If Not wizardForm.tboHinweise.Text.Contains("Datensatz 1 von") Then Return
                          RemoveHandler wizardForm.tboHinweise.TextChanged, clickCancel
                          wizardForm.BeginInvoke(New MethodInvoker(Sub() wizardForm.b_cancel.PerformClick()))
                      End Sub
        Wizard(Sub(f)
                   wizardForm = f
                   ' The handler is attached before any navigation, so no progress text can be
                   ' missed.
                   AddHandler f.tboHinweise.TextChanged, clickCancel
                   ToRecipients(f, db, "Alle Geschäftskontakte")
                   f.b_next.PerformClick()
                   f.b_finish.PerformClick()
               End Sub,
               Answer("tatsächlich die E-Mails versenden", DialogResult.Yes),
               Answer("Sendevorgang tatsächlich abbrechen", DialogResult.Yes))

        Dim mails = SentMails()
        ' Only the first recipient's mail and the report were sent; the report body records the
        ' cancellation.
        Assert.Equal(2, mails.Count)
        Assert.Contains("Abbruch durch Anwender", mails(1)(2))
    End Sub

    <Fact>
    Public Sub DatabasePageKeepsRecentlyUsedFilesAndChecksTheChoice()
        Dim db As String = NewDatabase()
        Dim other As String = Path.Combine(Folder, "AddressKit_Alt_db.accdb")
        ' A second copy of the sample file gives the list two distinct paths. It is deleted before
        ' the second run, so selecting it there raises the missing-file prompt.
        File.Copy(db, other, True)
        ClearMru()

        ' Empty, then missing file, then the sample database: each Weiter stores the file.
        Dim wizardForm As frmSerienmail = Nothing
        Wizard(Sub(f)
                   wizardForm = f
                   ' Weiter with tboDatabase still empty.
                   f.b_next.PerformClick()
               End Sub,
               Sub(w)
                   Assert.Equal("Wählen Sie bitte zunächst eine AddressKit-Datenbank aus.", MessageText(w))
                   w.DialogResult = DialogResult.OK
                   After(w, wizardForm, Sub(f)
                                         f.tboDatabase.Text = Path.Combine(Folder, "fehlt_db.accdb")
                                         f.b_next.PerformClick()
                                     End Sub)
               End Sub,
               Sub(w)
                   Assert.Contains("fehlt_db.accdb existiert nicht.", MessageText(w))
                   w.DialogResult = DialogResult.OK
                   After(w, wizardForm, Sub(f)
                                         f.tboDatabase.Text = other
                                         f.b_next.PerformClick()
                                         ' b_1 returns to page 1, so the original file can be
                                         ' opened as well. The next run lists only the two files
                                         ' that opened, newest first, and the missing path is not
                                         ' among them.
                                         f.b_1.PerformClick()
                                         f.tboDatabase.Text = db
                                         f.b_next.PerformClick()
                                         f.b_cancel.PerformClick()
                                     End Sub)
               End Sub)

        ' The next time the list offers both, newest first; Löschen removes the chosen one.
        File.Delete(other)
        Wizard(Sub(f)
                   wizardForm = f
                   Assert.Equal({db, other}, Items(f.lboMRU))
                   ' Selecting the entry of the deleted file raises the prompt of the next step at
                   ' once.
                   f.lboMRU.SelectedIndex = 1
               End Sub,
               Sub(w)
                   Assert.Contains("AddressKit_Alt_db.accdb existiert nicht.  Möchten Sie den Eintrag aus der Liste löschen?", MessageText(w))
                   w.DialogResult = DialogResult.Yes
                   After(w, wizardForm, Sub(f)
                                         Assert.Equal({db}, Items(f.lboMRU))
                                         f.lboMRU.SelectedIndex = 0
                                         ' Selecting an entry copies its path into tboDatabase.
                                         Assert.Equal(db, f.tboDatabase.Text)
                                         ' btnDeleteRegistryKey removes the selected entry; with
                                         ' only one entry left, the list becomes empty.
                                         f.btnDeleteRegistryKey.PerformClick()
                                         Assert.Empty(Items(f.lboMRU))
                                         f.b_cancel.PerformClick()
                                     End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub RecipientsPageFiltersSelectsAndSendsATestMail()
        Dim db As String = NewDatabase()
        Dim wizardForm As frmSerienmail = Nothing
        Wizard(Sub(f)
                   wizardForm = f
                   ToRecipients(f, db, "Alle Geschäftskontakte")
                   ' cboSelection index 3 narrows the grid to 2 rows and index 4 to 1 row. Index 0
                   ' restores the full list before the selection buttons are tried.
                   f.cboSelection.SelectedIndex = 3
                   Assert.Equal(2, f.dgvRecipients.RowCount)
                   f.cboSelection.SelectedIndex = 4
                   Assert.Equal(1, f.dgvRecipients.RowCount)
                   f.cboSelection.SelectedIndex = 0
                   f.btnExcludeAll.PerformClick()
                   Assert.Equal("0", f.tboSelected2.Text)
                   f.btnSelectAll.PerformClick()
                   ' Select all gives 5, not 6, so the invalid address stays out of the selection.
                   Assert.Equal("5", f.tboSelected2.Text)
                   f.btnFilter.PerformClick()
               End Sub,
               Sub(w)
                   Dim filter = CType(w, frmFilterRecords)
                   filter.tboFrom.Text = "3"
                   filter.tboTo.Text = "4"
                   ' The range 3 to 4 selects rows by their position, which leaves 2 selected.
                   filter.btnOK.PerformClick()
                   ' Rows 3 and 4 are Schmidt and Sabine Wagner; the test mail goes for Schmidt.
                   After(w, wizardForm, Sub(f)
                                         Assert.Equal("2", f.tboSelected2.Text)
                                         ' Rows(2) is zero-based, so this is position 3 of the
                                         ' filter range. The test mail uses the row of the current
                                         ' cell.
                                         f.dgvRecipients.CurrentCell = f.dgvRecipients.Rows(2).Cells("Email")
                                         f.btnTestEmail.PerformClick()
                                     End Sub)
               End Sub,
               Sub(w)
                   Assert.Equal("Die Test-E-Mail wurde versandt.", MessageText(w))
                   w.DialogResult = DialogResult.OK
                   ' Back on page 1, the later steps wait for Next again.
                   After(w, wizardForm, Sub(f)
                                            ' Two Zurück clicks lead from page 3 back to page 1.
                                            f.b_previous.PerformClick()
                                            f.b_previous.PerformClick()
                                            Assert.False(f.b_2.Enabled OrElse f.b_3.Enabled)
                                            f.b_cancel.PerformClick()
                                        End Sub)
               End Sub)

        Dim mails = SentMails()
        Assert.Equal(1, mails.Count)
        Assert.Equal("ich@test.example", mails(0)(0))
        Assert.Equal("Test-E-Mail anna.schmidt@muster-gmbh.de: Einladung", mails(0)(1))
        Assert.StartsWith("Sehr geehrte Frau Dr. Schmidt,", mails(0)(2))
    End Sub

    <Fact>
    Public Sub DatasourcePageAddsReplacesShowsExportsAndDeletesSources()
        Dim db As String = NewDatabase()
        Dim wizardForm As frmSerienmail = Nothing
        Wizard(Sub(f)
                   wizardForm = f
                   f.tboDatabase.Text = db
                   f.b_next.PerformClick()
                   ' The sample data brings exactly these two data sources.
                   Assert.Equal({"Alle Geschäftskontakte", "Privatkontakte"}, Items(f.lboDatasources))
                   f.btnNewDatasource.PerformClick()
               End Sub,
               Sub(w)
                   ' A new source with the name of an existing one, which is offered for replacement.
                   Dim wizard = CType(w, frmDatenquelleNeu)
                   wizard.rbtPersoenlich.Checked = True
                   wizard.tboGrussformelMaennlich.Text = "Lieber Herr"
                   ' The sample salutation shows the edited male greeting applied to a sample
                   ' name.
                   wizard.btnAnzeigenMusteradresse.PerformClick()
                   Assert.Contains("Lieber Herr Mustermann", wizard.tboMusterAnredeHerren.Text)
                   For i As Integer = 1 To 6
                       ' Six Weiter clicks reach the page where the name is entered and Speichern
                       ' is available.
                       wizard.btnWeiter.PerformClick()
                   Next
                   wizard.tboDatenquelleName.Text = "Privatkontakte"
                   wizard.btnSpeichern.PerformClick()
               End Sub,
               Sub(w)
                   Assert.Contains("<Privatkontakte> existiert schon.", MessageText(w))
                   ' Yes replaces the existing source, so the list still has two names. Query then
                   ' reads the stored row straight from the database to show it changed.
                   w.DialogResult = DialogResult.Yes
                   After(w, wizardForm, Sub(f)
                                            Assert.Equal({"Alle Geschäftskontakte", "Privatkontakte"}, Items(f.lboDatasources))
                                            Assert.Equal("PS", Query(db, "SELECT SbAdressenart FROM TSerienbrief WHERE SbBezeichnung='Privatkontakte'").Rows(0)(0))
                                            f.lboDatasources.SelectedIndex = 0
                                            f.btnInfoDatasource.PerformClick()
                                        End Sub)
               End Sub,
               Sub(w)
                   ' Included and excluded recipients.
                   Dim info = CType(w, frmInfoDatasource)
                   ' Alle Geschäftskontakte counts 6 included and 4 excluded records.
                   Assert.Equal({"6", "4"}, {info.tboCountRecords.Text, info.tboCountRecordsExclusion.Text})
                   info.btnOK.PerformClick()
                   ' Export opens frmAusgabe for the same source with the same counts.
                   After(w, wizardForm, Sub(f) f.btnExport.PerformClick())
               End Sub,
               Sub(w)
                   ' Both lists go to Excel.
                   Dim ausgabe = CType(w, frmAusgabe)
                   Assert.Equal({"6", "4"}, {ausgabe.tboCountRecords.Text, ausgabe.tboCountRecordsExclusion.Text})
                   ' The export writes both lists, which SheetRows reads back after Drive returns.
                   ausgabe.btnExport.PerformClick()
                   After(w, wizardForm, Sub(f)
                                            f.lboDatasources.SelectedIndex = 1
                                            f.btnDeleteDatasource.PerformClick()
                                        End Sub)
               End Sub,
               Sub(w)
                   Assert.Equal("Möchten Sie die Datenquelle Privatkontakte tatsächlich löschen?", MessageText(w))
                   w.DialogResult = DialogResult.Yes
                   After(w, wizardForm, Sub(f)
                                            Assert.Equal({"Alle Geschäftskontakte"}, Items(f.lboDatasources))
                                            f.b_cancel.PerformClick()
                                        End Sub)
               End Sub)

        ' Querying the table directly shows the deletion reached the database, not just the list.
        Assert.Equal(0, Query(db, "SELECT * FROM TSerienbrief WHERE SbBezeichnung='Privatkontakte'").Rows.Count)
        Dim included = SheetRows("Berücksichtigt")
        ' 7 rows are the header plus the 6 included records.
        Assert.Equal(7, included.Count)
        Assert.Equal({"Firma/Organisation", "Kontaktperson", "PLZ/Ort", "E-Mail", "Anredeformel"}, included(0))
        ' k.fischer@beispiel, which the recipients page counts as invalid, is still listed among
        ' the included records.
        Assert.Equal({"Beispiel AG", "Fischer jun., Klaus", "80331 München", "k.fischer@beispiel", "Sehr geehrter Herr Fischer"}, included(1))
        Dim excluded = SheetRows("Unberücksichtigt")
        ' 5 rows are the header plus the 4 excluded records. Column 5 holds each exclusion reason,
        ' here a missing address, a blocked contact person and a blocked address.
        Assert.Equal(5, excluded.Count)
        Assert.Equal({"Beispiel AG", "Thomas Becker", "80331 München", "", "E-Mail-Adresse fehlt"}, excluded(1))
        Assert.Equal({"Kontaktperson gesperrt", "Adresse gesperrt"}, {excluded(2)(4), excluded(3)(4)})
    End Sub

    <Fact>
    Public Sub TestMailOfTheModuleFillsTheBracketedPlaceholder()
        NewDatabase()
        Dim mail As Outlook.MailItem = Nothing
        ' The body uses the bracketed form of the placeholder.
        Compose("", "Einladung", "[Anredeformel]," & vbCrLf & "wir laden Sie ein.", mail)
        Assert.True(AddressKit.SendTestEmail(mail, "ich@test.example"))
        ' With no recipient record behind this mail, the placeholder becomes "Sehr geehrter
        ' Empfänger".
        Assert.StartsWith("Sehr geehrter Empfänger," & vbLf & "wir laden Sie ein.", SentMails().Single()(2))
    End Sub

    <Fact>
    Public Sub ExcelWorkbookHasTheRequestedSheetsCountedFromOne()
        NewDatabase()
        Dim excel As New clsArrayToExcel
        excel.AddWorkbook(4)
        ' ErrorMessage is passed as the assertion message, so a failure shows the reason. Sheets
        ' count from 1, so 4 is the last valid one.
        Assert.True(excel.InsertCaption(4, 1, {"Firma"}), excel.ErrorMessage)
        Assert.False(excel.InsertCaption(5, 1, {"Firma"}))
        Assert.Equal("Das 5. Tabellenblatt existiert nicht.", excel.ErrorMessage)
    End Sub

    <Fact>
    Public Sub ASingleValueNeedsADatabaseAndASelect()
        Dim sql As New clsSql
        ' Without AccessDatabase, the call returns False and leaves its reason in ErrorMessage.
        Assert.False(sql.GetSingleValue("SELECT COUNT(*) FROM TSerienbrief", clsSql.enValueType.IntegerValue))
        Assert.Equal("Es wurde keine Verbindungszeichenfolge angegeben.", sql.ErrorMessage)
        sql.AccessDatabase = NewDatabase()
        ' With a database set, a statement that is not a SELECT is refused with a different
        ' message.
        Assert.False(sql.GetSingleValue("DELETE FROM TSerienbrief", clsSql.enValueType.IntegerValue))
        Assert.Equal("Es wurde kein SELECT-Befehl angegeben.", sql.ErrorMessage)
    End Sub

    <Fact>
    Public Sub NextStopsWithAMessageWhileNothingIsChosen()
        Dim db As String = NewDatabase()
        Dim wizardForm As frmSerienmail = Nothing
        Wizard(Sub(f)
                   wizardForm = f
                   f.tboDatabase.Text = db
                   f.b_next.PerformClick()
                   ' ClearSelected leaves page 2 with no source chosen, so the next Weiter shows
                   ' the message box.
                   f.lboDatasources.ClearSelected()
                   f.b_next.PerformClick()
               End Sub,
               Sub(w)
                   Assert.Equal("Wählen Sie bitte eine Datenquelle aus.", MessageText(w))
                   w.DialogResult = DialogResult.OK
                   After(w, wizardForm, Sub(f)
                                            f.lboDatasources.SelectedIndex = 0
                                            f.b_next.PerformClick()
                                            f.btnExcludeAll.PerformClick()
                                            ' With every recipient excluded, Weiter on the
                                            ' recipients page stops with the second message box.
                                            f.b_next.PerformClick()
                                        End Sub)
               End Sub,
               Sub(w)
                   Assert.Equal("Es wurden keine Empfänger ausgewählt.", MessageText(w))
                   w.DialogResult = DialogResult.OK
                   After(w, wizardForm, Sub(f) f.b_cancel.PerformClick())
               End Sub)
        ' Neither refusal sends anything.
        Assert.Empty(SentMails())
    End Sub

End Class
