''' <summary>
''' frmDatenquelleNeu builds the Access SQL of a selection and of its excluded recipients and
''' stores both in TSerienbrief; clsDatasource runs the stored selection.
''' </summary>
Public Class DatenquelleNeuTests

    ''' <summary>Runs the wizard through its seven pages and saves; returns the new SbID.</summary>
    Friend Shared Function NewSource(ByVal db As String, ByVal name As String, ByVal setup As Action(Of frmDatenquelleNeu), ByVal ParamArray more() As Action(Of Form)) As Integer
        ' The Using disposes the wizard once ShowDialog returns. Setup runs inside the first step
        ' rather than before ShowDialog, so it acts on the shown dialog before the six Weiter
        ' clicks move from the first page to the seventh.
        Using frm As New frmDatenquelleNeu
            frm.AccessDatabase = db
            frm.Mailingart = "SE"
            Dim steps As New List(Of Action(Of Form)) From {
                Sub(w)
                    setup(frm)
                    For i As Integer = 1 To 6
                        frm.btnWeiter.PerformClick()
                    Next
                    frm.tboDatenquelleName.Text = name
                    frm.btnSpeichern.PerformClick()
                End Sub}
            ' The steps in more handle the windows that follow the first, such as the messages a
            ' save raises.
            steps.AddRange(more)
            Drive(Sub() frm.ShowDialog(), steps.ToArray())
        End Using
        ' MAX picks the newest SbID under the name, so an older source of the same name does not
        ' hide the new one.
        Return CInt(Query(db, "SELECT MAX(SbID) FROM TSerienbrief WHERE SbBezeichnung='" & name & "'").Rows(0)(0))
    End Function

    Friend Shared Function Recipients(ByVal db As String, ByVal id As Integer) As DataTable
        ' The stored selection is read back through clsDatasource, so the assertions check what
        ' was saved, not the wizard's state.
        Dim datasource As New clsDatasource(db) With {.SerienbriefID = id}
        Return datasource.GetRecords()
    End Function

    ''' <summary>The number of excluded recipients, counted as the Info dialog counts them.</summary>
    Private Shared Function CountExcluded(ByVal db As String, ByVal id As Integer) As Integer
        Dim sql As New clsSql With {.AccessDatabase = db}
        ' The stored exclusion SQL is used as a subquery, so it must be a complete SELECT; its
        ' rows are counted rather than listed.
        Dim exclusion As String = CStr(Query(db, "SELECT SbSQLAusschluss FROM TSerienbrief WHERE SbID=" & id).Rows(0)(0))
        ' GetSingleValue returns whether it succeeded, and ErrorMessage becomes the assertion
        ' message when it did not.
        Assert.True(sql.GetSingleValue("SELECT COUNT(*) AS Anzahl FROM (" & exclusion & ")", clsSql.enValueType.IntegerValue), sql.ErrorMessage)
        Return sql.SingleIntegerValue
    End Function

    Private Shared Function Column(ByVal table As DataTable, ByVal name As String) As String()
        ' DBNull.ToString returns an empty string, so a null field and an empty one both show as
        ' "".
        Return table.Rows.Cast(Of DataRow).Select(Function(r) r(name).ToString()).ToArray()
    End Function

    Private Shared Sub SelectItems(ByVal list As ListBox, ByVal ParamArray texts() As String)
        For i As Integer = 0 To list.Items.Count - 1
            ' Matching is on the text the list displays; items not named keep their current
            ' selection.
            If texts.Contains(list.GetItemText(list.Items(i))) Then list.SetSelected(i, True)
        Next
    End Sub

    <Fact>
    Public Sub BusinessRecipientsWithSalutationBySurname()
        Dim db As String = NewDatabase()
        Dim id As Integer = NewSource(db, "Alle Kunden", Sub(f) f.rbtSortNachname.Checked = True)
        Dim dt As DataTable = Recipients(db, id)
        ' The DataRow indexer falls back to a case-insensitive match of column names, so NAchname
        ' finds the column however the query spells it.
        Assert.Equal({"Fischer jun.", "Müller", "Schmidt", "Wagner", "Wagner", "Weber"}, Column(dt, "NAchname"))
        Assert.Equal({"k.fischer@beispiel", "peter.mueller@muster-gmbh.de", "anna.schmidt@muster-gmbh.de", "office@rosen-ohg.at", "office@rosen-ohg.at", "julia.weber@beispiel-ag.de"}, Column(dt, "Email"))
        Assert.Equal({"Sehr geehrter Herr Fischer", "Sehr geehrter Herr Direktor Müller", "Sehr geehrte Frau Dr. Schmidt", "Sehr geehrte Frau Wagner", "Sehr geehrter Herr Wagner", "Sehr geehrte Frau Professor Weber"}, Column(dt, "Grussformel"))
    End Sub

    <Fact>
    Public Sub PersonalRecipientsOfCategoriesAndCountryWithSalutationByFirstName()
        Dim db As String = NewDatabase()
        ' Address category Kunden or person category Newsletter, in Österreich or Deutschland.
        Dim id As Integer = NewSource(db, "Newsletter", Sub(f)
                                                            f.rbtPersoenlich.Checked = True
                                                            f.rbtErgaenzungVorname.Checked = True
                                                            f.rbtSortNachname.Checked = True
                                                            SelectItems(f.lboAdressenkategorien, "Partner")
                                                            SelectItems(f.lboPersonenkategorien, "Newsletter")
                                                            SelectItems(f.lboLaender, "Österreich", "Deutschland")
                                                        End Sub)
        Dim dt As DataTable = Recipients(db, id)
        Assert.Equal({"Müller", "Schmidt", "Wagner", "Wagner"}, Column(dt, "NAchname"))
        Assert.Equal({"Sehr geehrter Herr Peter", "Sehr geehrte Frau Anna", "Sehr geehrte Frau Sabine", "Sehr geehrter Herr Stefan"}, Column(dt, "Grussformel"))
        Assert.Equal({"Herrn", "Frau", "Frau", "Herrn"}, Column(dt, "Empfänger_1"))
    End Sub

    <Fact>
    Public Sub PrivateRecipientsInPostcodeRange()
        Dim db As String = NewDatabase()
        Dim id As Integer = NewSource(db, "Privat", Sub(f)
                                                        f.rbtPrivat.Checked = True
                                                        f.chkGrussformelPartner.Checked = True
                                                        f.rbtSortLandPLZ.Checked = True
                                                        f.tboVonPLZ.Text = "10000"
                                                        f.tboBisPLZ.Text = "20999"
                                                    End Sub)
        Dim dt As DataTable = Recipients(db, id)
        ' Sorting by country and postcode sets this order, so Schmidt comes before Neumann
        ' although Neumann is first alphabetically.
        Assert.Equal({"anna@schmidt-privat.de", "eva.neumann@mail.example"}, Column(dt, "Email"))
        Assert.Equal({"Sehr geehrte Frau Dr. Schmidt", "Sehr geehrte Frau Neumann"}, Column(dt, "Grussformel"))
        Assert.Equal({"Lieber Thomas", ""}, Column(dt, "Grussformel_Partner"))
    End Sub

    <Fact>
    Public Sub CompaniesOfSectorInTownWithNeutralSalutation()
        Dim db As String = NewDatabase()
        Dim id As Integer = NewSource(db, "Handel in Wien", Sub(f)
                                                                f.rbtFirma.Checked = True
                                                                SelectItems(f.lboBranchen, "Handel")
                                                                f.tboOrt.Text = "Wien"
                                                            End Sub)
        Dim dt As DataTable = Recipients(db, id)
        Assert.Equal({"Rosen OHG"}, Column(dt, "Empfänger_1"))
        Assert.Equal({"vertrieb@rosen-ohg.at"}, Column(dt, "Email"))
        Assert.Equal({"Sehr geehrte Damen und Herren"}, Column(dt, "Grussformel"))
    End Sub

    <Fact>
    Public Sub CompaniesOfACategoryExcludeOnlyTheirOwnBlockedAddresses()
        Dim db As String = NewDatabase()
        Dim id As Integer = NewSource(db, "Kunden", Sub(f)
                                                        f.rbtFirma.Checked = True
                                                        SelectItems(f.lboAdressenkategorien, "Kunden")
                                                    End Sub)
        ' This source sets no sort option, so the names are sorted here before comparing.
        Assert.Equal({"Muster GmbH", "Rosen OHG"}, Column(Recipients(db, id), "Empfänger_1").OrderBy(Function(s) s).ToArray())
        ' Gesperrt KG; Beispiel AG, a supplier without an e-mail address, is not a customer.
        Assert.Equal(1, CountExcluded(db, id))
    End Sub

    <Fact>
    Public Sub LettersInAPostcodeRangeAndFaxesListTheirExclusionsApart()
        Dim db As String = NewDatabase()
        ' Sabine Wagner of Rosen OHG, which has no fax, has one of her own.
        Execute(db, "UPDATE TKontaktperson SET KPTelefax = '55 66' WHERE KPZähler = 7")
        Dim letter As Integer = NewSource(db, "Brief Berlin", Sub(f)
                                                                  f.rbtSerienbrief.Checked = True
                                                                  f.tboVonPLZ.Text = "10000"
                                                                  f.tboBisPLZ.Text = "10999"
                                                                  f.tboOrt.Text = "Berlin"
                                                              End Sub)
        ' The letter source sets no sort either, so the addresses are compared sorted.
        Assert.Equal({"anna.schmidt@muster-gmbh.de", "peter.mueller@muster-gmbh.de"}, Column(Recipients(db, letter), "Email").OrderBy(Function(s) s).ToArray())
        ' Maria Hoffmann is blocked.
        Assert.Equal(1, CountExcluded(db, letter))

        Dim fax As Integer = NewSource(db, "Fax Wien", Sub(f)
                                                           f.rbtSerienfax.Checked = True
                                                           f.tboOrt.Text = "Wien"
                                                       End Sub)
        Assert.Equal({"Sabine"}, Column(Recipients(db, fax), "Vorname"))
        ' Stefan Wagner has no fax.
        Assert.Equal(1, CountExcluded(db, fax))
    End Sub

    <Fact>
    Public Sub AFailedSaveKeepsTheSourceItWasToReplace()
        Dim db As String = NewDatabase()
        ' RAISE(ABORT) makes every insert into TSerienbrief fail with the text Datenbank voll.
        ' That text reaches the add-in as an OleDbException through AccessSql.Run, and the message
        ' step below checks it.
        Execute(db, "CREATE TRIGGER Voll BEFORE INSERT ON TSerienbrief BEGIN SELECT RAISE(ABORT, 'Datenbank voll'); END")
        ' A source named Privatkontakte already exists, so the save first asks whether to replace
        ' it. The answer is Yes, and the insert then fails.
        NewSource(db, "Privatkontakte", Sub(f) f.rbtPrivat.Checked = True,
                  Answer("<Privatkontakte> existiert schon.", DialogResult.Yes),
                  Sub(w)
                      Assert.Contains("Datenbank voll", MessageText(w))
                      w.DialogResult = DialogResult.OK
                      ' After the error the wizard is expected to stay open, and it is cancelled
                      ' so that ShowDialog returns.
                      After(w, Application.OpenForms.OfType(Of frmDatenquelleNeu).Single(), Sub(f) f.btnAbbrechen.PerformClick())
                  End Sub)
        ' The source the save was to replace must still be there under SbID 2, so the replacement
        ' may not remove it before the failed insert.
        Assert.Equal(2, Query(db, "SELECT * FROM TSerienbrief WHERE SbBezeichnung='Privatkontakte'").Rows(0)("SbID"))
    End Sub

    <Fact>
    Public Sub SavingNeedsANameAndAllSalutations()
        Dim db As String = NewDatabase()
        Using frm As New frmDatenquelleNeu
            frm.AccessDatabase = db
            Drive(Sub() frm.ShowDialog(),
                  Sub(w)
                      For i As Integer = 1 To 6
                          frm.btnWeiter.PerformClick()
                      Next
                      ' No name has been entered before this save, so the first message must be
                      ' the one asking for the name.
                      frm.btnSpeichern.PerformClick()
                  End Sub,
                  Sub(w)
                      Assert.Equal("Geben Sie bitte zunächst den Namen der neuen Datenquelle an.", MessageText(w))
                      w.DialogResult = DialogResult.OK
                      After(w, frm, Sub(f)
                                        f.tboDatenquelleName.Text = "Ohne Anrede"
                                        ' The name is now given, so blanking the neutral
                                        ' salutation is what triggers the second check.
                                        f.tboGrussformelNeutral.Text = ""
                                        f.btnSpeichern.PerformClick()
                                    End Sub)
                  End Sub,
                  Sub(w)
                      Assert.Equal("Geben Sie bitte zunächst alle Grußformeln an.", MessageText(w))
                      w.DialogResult = DialogResult.OK
                      After(w, frm, Sub(f) f.btnAbbrechen.PerformClick())
                  End Sub)
        End Using
        ' Neither refused save nor the cancel may add a row, so the table must still hold the two
        ' rows expected here.
        Assert.Equal(2, Query(db, "SELECT * FROM TSerienbrief").Rows.Count)
    End Sub

End Class
