' Runs a page-by-page wizard that defines a new mailing data source from an Access database. On
' Load the first panel is shown and GetData fills four list boxes. The Weiter and Zurück buttons
' and the numbered bar buttons change mPage, and UpdateUI then highlights the matching bar button,
' brings panel p_<mPage> to the front and enables the right navigation buttons. Saving first runs
' CheckEingaben. Speichern then copies the radio-button choices into shared fields, builds the SQL
' for the chosen address type, writes the description text and calls SaveDatenquelle.
' CreateAnreden only fills preview boxes.
Option Explicit On

Partial Public Class frmDatenquelleNeu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Brings the wizard in line with mPage. Every navigation handler changes mPage first and then
    ''' calls this. The bar button b_&lt;mPage&gt; and the panel p_&lt;mPage&gt; are looked up by
    ''' name, so each page number needs both controls.
    ''' </summary>
    Private Sub UpdateUI()
        'Buttons zurücksetzen
        Dim c As Control
        For Each c In Me.flp_bar.Controls
            Dim s As String
            ' Only bar controls whose third name character is a digit, such as b_3, are reset to
            ' white; other controls in the bar keep their color. Because only one character is
            ' read, page numbers are limited to 1 through 9.
            s = c.Name.Substring(2, 1)
            Dim i As Integer = 0
            If Integer.TryParse(s, i) Then
                c.BackColor = Color.White
            End If
        Next
        'aktuellen Button markieren
        flp_bar.Controls("b_" & mPage.ToString).BackColor = Color.LightBlue
        'entsprechendes Panel anzeigen
        Me.Controls("p_" & mPage.ToString).BringToFront()
        'Navigation
        If mPage = 1 Then
            ' Speichern is enabled only on the last page (mPage = mMaxPanels). Weiter is disabled
            ' there, and that is what keeps btnWeiter_Click from moving past the last page.
            btnWeiter.Enabled = True
            btnZurueck.Enabled = False
            btnSpeichern.Enabled = False
        ElseIf mPage = mMaxPanels Then
            btnWeiter.Enabled = False
            btnZurueck.Enabled = True
            btnSpeichern.Enabled = True
        Else
            btnWeiter.Enabled = True
            btnZurueck.Enabled = True
            btnSpeichern.Enabled = False
        End If
    End Sub

    Private Sub btnWeiter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWeiter.Click
        mPage += 1
        ' Enables the bar button of the page just reached, so from then on that page can also be
        ' opened directly through b_Click.
        flp_bar.Controls("b_" & mPage.ToString).Enabled = True
        UpdateUI()
    End Sub

    ''' <summary>
    ''' UpdateUI disables Zurück on page 1, which keeps mPage from dropping below 1.
    ''' </summary>
    Private Sub btnZurueck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnZurueck.Click
        mPage -= 1
        UpdateUI()
    End Sub

    ''' <summary>
    ''' Shared handler for the seven bar buttons. The page number is the third character of the
    ''' clicked control's name, so b_4 opens page 4. Unlike Weiter, it does not enable any further
    ''' bar buttons.
    ''' </summary>
    Private Sub b_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles b_1.Click, b_2.Click, b_3.Click, b_4.Click, b_5.Click, b_6.Click, b_7.Click
        'aktuelle Seite ermitteln
        mPage = Integer.Parse(CType(sender, System.Windows.Forms.Control).Name.Substring(2, 1))
        UpdateUI()
    End Sub

    Private Sub btnAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbbrechen.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' GetData reads mAccessDatabase, so AccessDatabase must be set before the form loads. An
    ''' exception that escapes here is shown with an information icon, and the form still opens.
    ''' </summary>
    Private Sub frmDatenquelleNeu_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            With Me
                .p_1.BringToFront()
                GetData()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the address category, person category, country and industry list boxes over one open
    ''' OleDb connection. Each list gets its own DataAdapter and DataTable.
    ''' </summary>
    Private Sub GetData()
        Dim strCon As String
        Dim dtKategorien As DataTable
        Dim dtPersoenlich As DataTable
        Dim dtLaender As DataTable
        Dim dtBranchen As DataTable
        Dim SQL As String

        ' The connection string is the shared prefix pcConnectionStringAccess followed by the path
        ' set through AccessDatabase.
        strCon = pcConnectionStringAccess & mAccessDatabase

        ' Each of the four lists is filled in its own Try block. A failing query shows its message
        ' and the next list is still loaded. A failure to open the connection shows its message,
        ' and all lists stay empty.
        Using con As New OleDb.OleDbConnection(strCon)
            Try
                con.Open()
                'Adresskategorien
                dtKategorien = New DataTable("Adressenkategorie")
                dtPersoenlich = New DataTable("Personenkategorie")
                dtLaender = New DataTable("Laender")
                dtBranchen = New DataTable("Branchen")
                'Kategorien
                SQL = "SELECT KtgNr, KtgBezeichnung FROM TKatAdresse ORDER BY KTGBezeichnung"
                ' The adapter gets the connection that is already open, so Fill leaves it open for
                ' the following lists.
                Using daKategorien As New OleDb.OleDbDataAdapter(SQL, con)
                    Try
                        daKategorien.Fill(dtKategorien)
                        ' A list box is bound only when the query returned at least one row; with
                        ' zero rows it is left as it was.
                        If dtKategorien.Rows.Count > 0 Then
                            With Me.lboAdressenkategorien
                                ' ValueMember and DisplayMember are set before DataSource, so the
                                ' binding uses these columns as soon as the table is attached.
                                .ValueMember = "KTGNr"
                                .DisplayMember = "KTGBezeichnung"
                                .DataSource = dtKategorien
                                ' Clears any selection the binding left on the first row, so the
                                ' user starts with nothing chosen in this list.
                                .SetSelected(0, False)
                            End With
                        End If
                    Catch ExDB As OleDb.OleDbException
                        MessageBox.Show(ExDB.Message(), "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Catch ExI As IndexOutOfRangeException
                        MessageBox.Show(ExI.Message(), "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message(), "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Finally
                        'nothing
                    End Try
                End Using
                'Personenkategorien lesen
                SQL = "SELECT SelNr, SelBez FROM TSelektion ORDER BY SelBez"
                Using daPersonenkategorien As New OleDb.OleDbDataAdapter(SQL, con)
                    Try
                        daPersonenkategorien.Fill(dtPersoenlich)
                        If dtPersoenlich.Rows.Count > 0 Then
                            With Me.lboPersonenkategorien
                                .ValueMember = "SelNr"
                                .DisplayMember = "SelBez"
                                .DataSource = dtPersoenlich
                                .SetSelected(0, False)
                            End With
                        End If
                    Catch ExDB As OleDb.OleDbException
                        MessageBox.Show(ExDB.Message(), "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Catch ExI As IndexOutOfRangeException
                        MessageBox.Show(ExI.Message(), "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message(), "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Finally
                        'nothing
                    End Try
                End Using
                'Länder lesen
                SQL = "SELECT LdBezeichnung FROM TLand ORDER BY LdBezeichnung"
                Using daLaender As New OleDb.OleDbDataAdapter(SQL, con)
                    Try
                        daLaender.Fill(dtLaender)
                        If dtLaender.Rows.Count > 0 Then
                            With Me.lboLaender
                                .ValueMember = "LdNr"
                                .DisplayMember = "LdBezeichnung"
                                .DataSource = dtLaender
                                .SetSelected(0, False)
                            End With
                        End If
                    Catch ExDB As OleDb.OleDbException
                        MessageBox.Show(ExDB.Message(), "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Catch ExI As IndexOutOfRangeException
                        MessageBox.Show(ExI.Message(), "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message(), "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Finally
                        'nothing
                    End Try
                End Using
                'Branchen bereitstellen
                SQL = "SELECT BrnID, BrnBezeichnung FROM TBranche ORDER BY BrnBezeichnung"
                Using daBranchen As New OleDb.OleDbDataAdapter(SQL, con)
                    Try
                        daBranchen.Fill(dtBranchen)
                        If dtBranchen.Rows.Count > 0 Then
                            With Me.lboBranchen
                                .ValueMember = "BrnID"
                                .DisplayMember = "BrnBezeichnung"
                                .DataSource = dtBranchen
                                .SetSelected(0, False)
                            End With
                        End If
                    Catch ExDB As OleDb.OleDbException
                        MessageBox.Show(ExDB.Message(), "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Catch ExI As IndexOutOfRangeException
                        MessageBox.Show(ExI.Message(), "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message(), "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Finally
                        'nothing
                    End Try
                End Using
            Catch ExDB As OleDb.OleDbException
                ' Connection failures get a German prefix that names the connection setup, which
                ' sets them apart from errors in the individual queries.
                MessageBox.Show(String.Format("Fehler beim Aufbau der Verbindung zur Datenbank: {0}", ExDB.Message), "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' Closes the connection whether or not a list failed. The Using block disposes it
                ' afterwards.
                If con.State = ConnectionState.Open Then
                    con.Close()
                End If
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Path of the Access database that GetData opens during Load. It has to be assigned before the
    ''' form is shown.
    ''' </summary>
    Public WriteOnly Property AccessDatabase() As String
        Set(ByVal value As String)
            mAccessDatabase = value
        End Set
    End Property

    Public WriteOnly Property Mailingart() As String
        Set(ByVal value As String)
            mMailingart = value
            ' Only the Serien-E-Mail value presets a radio button; any other value leaves the
            ' designer's choice in place. Speichern later overwrites mMailingart from whichever
            ' mailing radio button is checked.
            If mMailingart = mcSerienemail Then rbtSerienemail.Checked = True
        End Set
    End Property

    ''' <summary>
    ''' The form closes with DialogResult.OK only when both validation and saving succeed; otherwise
    ''' it stays open for corrections.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        If CheckEingaben() Then
            If Speichern() Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the required inputs in a fixed order and stops at the first gap: the name, then both
    ''' Anrede texts, then all three Grußformeln. The first field of the incomplete group gets focus
    ''' before the message appears. Also returns False when the name already exists and the user
    ''' does not confirm replacing it.
    ''' </summary>
    Private Function CheckEingaben() As Boolean
        Dim ok As Boolean = True
        With Me
            If .tboDatenquelleName.Text.Length = 0 Then
                ok = False
                .tboDatenquelleName.Focus()
                MessageBox.Show("Geben Sie bitte zunächst den Namen der neuen Datenquelle an.", "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf .tboAnredeWeiblich.TextLength = 0 Or _
                    .tboAnredeMaennlich.TextLength = 0 Then
                ok = False
                ' Focus goes to the female field even when only the male one is empty.
                .tboAnredeWeiblich.Focus()
                MessageBox.Show("Geben Sie bitte zunächst alle Anredeformen an.", "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf .tboGrussformelWeiblich.TextLength = 0 Or _
                       .tboGrussformelMaennlich.TextLength = 0 Or _
                       .tboGrussformelNeutral.TextLength = 0 Then
                ok = False
                .tboGrussformelWeiblich.Focus()
                MessageBox.Show("Geben Sie bitte zunächst alle Grußformeln an.", "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End With
        'Name der Datenquelle darf noch nicht existieren
        If ok Then
            ' The existence check runs only after all required fields are filled, so the user is
            ' asked about replacing at most once per click.
            If ExistsDatenquelle(tboDatenquelleName.Text) Then
                Dim res As DialogResult
                res = clsFunctions.AskUser("Die Datenquelle  <" & tboDatenquelleName.Text & "> existiert schon. " & vbNewLine & "Soll Sie vorher gelöscht werden?")
                If res = DialogResult.Yes Then
                    ' SaveDatenquelle deletes the existing data source once the new one is
                    ' stored, so a failed save keeps it.
                Else
                    ' Any answer other than Yes cancels the save and leaves the wizard open.
                    ok = False
                End If
            End If
        End If
        Return ok
    End Function

    ''' <summary>
    ''' Copies the current form choices into the shared fields, builds the query for the chosen
    ''' address type, fills the description and stores the data source. Returns False when no query
    ''' text was produced or SaveDatenquelle fails.
    ''' </summary>
    Private Function Speichern() As Boolean
        Dim ok As Boolean = True

        mDDE = False
        With Me
            ' If no address-type radio button is checked, mAdressenart keeps its previous value.
            ' The same holds for the mailing type below.
            If .rbtFirma.Checked Then
                mAdressenart = mcFirma
            ElseIf .rbtPrivat.Checked Then
                mAdressenart = mcPrivat
            ElseIf .rbtGeschaeftlich.Checked Then
                mAdressenart = mcGeschaeftlich
            ElseIf .rbtPersoenlich.Checked Then
                mAdressenart = mcPersoenlich
            End If
            If .rbtSerienbrief.Checked Then
                mMailingart = mcSerienbrief
            ElseIf .rbtSerienfax.Checked Then
                mMailingart = mcSerienfax
            ElseIf .rbtSerienemail.Checked Then
                mMailingart = mcSerienemail
            End If
            mKontaktpersonenInFirmen = .rbtPersonFirma.Checked
        End With


        ' The upper-cased address type picks the SQL builder. Geschäftlich and Persönlich share
        ' CompileSQLFirmaPerson and differ only in the flag passed. A value that matches no case
        ' calls no builder here.
        Select Case mAdressenart.ToUpper
            Case mcGeschaeftlich
                CompileSQLFirmaPerson(True)
            Case mcPersoenlich
                CompileSQLFirmaPerson(False)
            Case mcPrivat
                CompileSQLPrivat()
            Case mcFirma
                CompileSQLFirma()
        End Select
        'Beschreibung verpassen
        GetAbfragebeschreibung()
        'SQL + Beschreibung vorhanden?
        If mSQL.Length > 0 And mSQLAusschluss.Length > 0 Then
            ' Both mSQL and mSQLAusschluss must be non-empty for SaveDatenquelle to run. Otherwise
            ' the method returns False without calling it.
            If Not SaveDatenquelle() Then ok = False
        Else
            ok = False
        End If
        Return ok
    End Function

    ''' <summary>
    ''' Fills the three preview boxes with sample addresses for a man (sAH), a woman (sAD) and a
    ''' company (sAF). With Standard = True the fixed default salutations are used and are also
    ''' written into the input boxes. With False the user's current entries are used. Nothing is
    ''' saved to the database.
    ''' </summary>
    Private Sub CreateAnreden(ByVal Standard As Boolean)
        Dim sAH As New Text.StringBuilder
        Dim sAD As New Text.StringBuilder
        Dim sAF As New Text.StringBuilder

        ' The layout depends on the address type. Geschäftlich puts the company line first, with
        ' salutation and name on one line. Persönlich puts the salutation on its own line and the
        ' company after the name. Privat leaves the company out. The Firma type has no case, so
        ' the man and woman previews then hold only the greeting line.
        Select Case mAdressenart.ToUpper
            Case mcGeschaeftlich
                sAH.AppendLine("Musterfirma GmbH")
                If Standard Then
                    sAH.AppendLine("Herrn" & Strings.Space(1) & "Klaus" & Strings.Space(1) & "Mustermann")
                Else
                    sAH.AppendLine(tboAnredeMaennlich.Text & Strings.Space(1) & "Klaus" & Strings.Space(1) & "Mustermann")
                End If
                sAH.AppendLine("Musterstr. 1")
                sAH.AppendLine("12345 Musterort")
                sAH.AppendLine()
                sAD.AppendLine("Musterfirma GmbH")
                If Standard Then
                    sAD.AppendLine("Frau" & Strings.Space(1) & "Claudia" & Strings.Space(1) & "Musterfrau")
                Else
                    sAD.AppendLine(tboAnredeWeiblich.Text & Strings.Space(1) & "Claudia" & Strings.Space(1) & "Musterfrau")
                End If
                sAD.AppendLine("Musterstr. 1")
                sAD.AppendLine("12345 Musterort")
                sAD.AppendLine()

            Case mcPersoenlich
                If Standard Then
                    sAH.AppendLine("Herrn")
                Else
                    sAH.AppendLine(tboAnredeMaennlich.Text)
                End If
                sAH.AppendLine("Klaus" & Strings.Space(1) & "Mustermann")
                sAH.AppendLine("Musterfirma GmbH")
                sAH.AppendLine("Musterstr. 1")
                sAH.AppendLine("12345 Musterort")
                sAH.AppendLine()
                If Standard Then
                    sAD.AppendLine("Frau")
                Else
                    sAD.AppendLine(tboAnredeWeiblich.Text)
                End If
                sAD.AppendLine("Claudia" & Strings.Space(1) & "Musterfrau")
                sAD.AppendLine("Musterfirma GmbH")
                sAD.AppendLine("Musterstr. 1")
                sAD.AppendLine("12345 Musterort")
                sAD.AppendLine()

            Case mcPrivat
                If Standard Then
                    sAH.AppendLine("Herrn")
                Else
                    sAH.AppendLine(tboAnredeMaennlich.Text)
                End If
                sAH.AppendLine("Klaus" & Strings.Space(1) & "Mustermann")
                sAH.AppendLine("Musterstr. 1")
                sAH.AppendLine("12345 Musterort")
                sAH.AppendLine()
                If Standard Then
                    sAD.AppendLine("Frau")
                Else
                    sAD.AppendLine(tboAnredeWeiblich.Text)
                End If
                sAD.AppendLine("Claudia" & Strings.Space(1) & "Musterfrau")
                sAD.AppendLine("Musterstr. 1")
                sAD.AppendLine("12345 Musterort")
                sAD.AppendLine()
        End Select
        ' Without Standard, the greeting is the entered formula plus the surname or the first
        ' name, depending on the Ergänzung option. For example, Grußformel "Lieber" with
        ' rbtErgaenzungVorname gives "Lieber Klaus". If neither option is checked, no greeting
        ' line is added.
        If Standard Then
            sAH.AppendLine("Sehr geehrter Herr Mustermann")
        ElseIf Me.rbtErgaenzungNachname.Checked Then
            sAH.AppendLine(tboGrussformelMaennlich.Text & Strings.Space(1) & "Mustermann")
        ElseIf Me.rbtErgaenzungVorname.Checked Then
            sAH.AppendLine(tboGrussformelMaennlich.Text & Strings.Space(1) & "Klaus")
        End If

        If Standard Then
            sAD.AppendLine("Sehr geehrte Frau Musterfrau")
        ElseIf Me.rbtErgaenzungNachname.Checked Then
            sAD.AppendLine(tboGrussformelWeiblich.Text & Strings.Space(1) & "Musterfrau")
        ElseIf Me.rbtErgaenzungVorname.Checked Then
            sAD.AppendLine(tboGrussformelWeiblich.Text & Strings.Space(1) & "Claudia")
        End If

        sAF.AppendLine("Musterfirma GmbH")
        sAF.AppendLine("Musterstr. 1")
        sAF.AppendLine("12345 Musterort")
        sAF.AppendLine()
        ' The company preview has no personal name, so its greeting is the neutral formula alone.
        If Standard Then
            sAF.AppendLine("Sehr geehrte Damen und Herren")
        Else
            sAF.AppendLine(tboGrussformelNeutral.Text)
        End If
        With Me
            'Neu einsetzen
            If Standard Then
                ' Writes the defaults back into the inputs, so a later custom preview or a save
                ' starts from them. Surname completion is selected to match the default greeting
                ' lines built above.
                .tboAnredeMaennlich.Text = "Herrn"
                .tboAnredeWeiblich.Text = "Frau"
                .tboGrussformelWeiblich.Text = "Sehr geehrte Frau"
                .tboGrussformelMaennlich.Text = "Sehr geehrter Herr"
                .tboGrussformelNeutral.Text = "Sehr geehrte Damen und Herren"
                .rbtErgaenzungNachname.Checked = True
            End If
            .tboMusterAnredeDamen.Text = sAD.ToString
            .tboMusterAnredeHerren.Text = sAH.ToString
            .tboMusterAnredeFirmen.Text = sAF.ToString
        End With
    End Sub

    Private Sub btnStandardMusteradresse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStandardMusteradresse.Click
        CreateAnreden(True)
    End Sub

    Private Sub btnAnzeigenMusteradresse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnzeigenMusteradresse.Click
        CreateAnreden(False)
    End Sub

    ''' <summary>
    ''' Only the box for the starting postal code is wired to the numeric check.
    ''' </summary>
    Private Sub tboVonPLZ_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tboVonPLZ.Validating
        ValidateTextbox(tboVonPLZ, e)
    End Sub

    ''' <summary>
    ''' An empty box passes. A non-numeric entry is selected for overwriting, and e.Cancel = True
    ''' keeps the focus in the box until the text is numeric or cleared.
    ''' </summary>
    Private Sub ValidateTextbox(ByVal tbo As System.Windows.Forms.TextBox, ByVal e As System.ComponentModel.CancelEventArgs)
        If tbo.TextLength > 0 Then
            If Not IsNumeric(tbo.Text) Then
                tbo.SelectAll()
                MessageBox.Show("Geben Sie bitte eine Zahl ein.", "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds mAbfragebeschreibung as multi-line text. It starts with the optional user
    ''' description, then has one line each for address categories, person categories, countries and
    ''' industries, and ends with the sort order from GetSortedByLiteral. Each list line holds the
    ''' display names of the selected rows separated by mcSQLDelimiter, or (keine) when nothing is
    ''' selected.
    ''' </summary>
    Private Sub GetAbfragebeschreibung()
        Dim drvKategorie As DataRowView
        Dim drvPerson As DataRowView
        Dim drvLand As DataRowView
        Dim drvBranche As DataRowView
        ' Resetting first means a repeated save attempt does not append to the previous
        ' description.
        mAbfragebeschreibung = String.Empty
        With Me
            If .tboDatenquelleBeschreibung.TextLength > 0 Then
                mAbfragebeschreibung = .tboDatenquelleBeschreibung.Text & Environment.NewLine
            End If
        End With
        mAbfragebeschreibung &= "Adressenkategorien: "
        If lboAdressenkategorien.SelectedItems.Count > 0 Then
            With lboAdressenkategorien
                ' SelectedItems holds DataRowView objects because the list boxes are bound to
                ' DataTables. Index 1 is the name column of the category query.
                For Each drvKategorie In .SelectedItems
                    mAbfragebeschreibung = mAbfragebeschreibung & drvKategorie(1).ToString & mcSQLDelimiter
                Next
            End With
            ' Each name was followed by the delimiter, so one delimiter length is cut from the
            ' end. For two names A and B the text ends with A, the delimiter, then B, instead of a
            ' trailing delimiter.
            mAbfragebeschreibung = mAbfragebeschreibung.Remove(mAbfragebeschreibung.Length - mcSQLDelimiter.Length)
        Else
            mAbfragebeschreibung &= "(keine)"
        End If
        mAbfragebeschreibung = mAbfragebeschreibung & Environment.NewLine & "Personenkategorien: "
        If lboPersonenkategorien.SelectedItems.Count > 0 Then
            With lboPersonenkategorien
                For Each drvPerson In .SelectedItems
                    mAbfragebeschreibung = mAbfragebeschreibung & drvPerson(1).ToString & mcSQLDelimiter
                Next
            End With
            mAbfragebeschreibung = mAbfragebeschreibung.Remove(mAbfragebeschreibung.Length - mcSQLDelimiter.Length)
        Else
            mAbfragebeschreibung &= "(keine)"
        End If
        mAbfragebeschreibung = mAbfragebeschreibung & Environment.NewLine & "Länder: "
        If lboLaender.SelectedItems.Count > 0 Then
            With lboLaender
                For Each drvLand In .SelectedItems
                    ' The country query returns only LdBezeichnung, so the name sits at index 0
                    ' here, unlike the other three lists.
                    mAbfragebeschreibung = mAbfragebeschreibung & drvLand(0).ToString & mcSQLDelimiter
                Next
            End With
            mAbfragebeschreibung = mAbfragebeschreibung.Remove(mAbfragebeschreibung.Length - mcSQLDelimiter.Length)
        Else
            mAbfragebeschreibung &= "(keine)"
        End If
        mAbfragebeschreibung = mAbfragebeschreibung & Environment.NewLine & "Branchen: "
        If lboBranchen.SelectedItems.Count > 0 Then
            With lboBranchen
                For Each drvBranche In .SelectedItems
                    mAbfragebeschreibung = mAbfragebeschreibung & drvBranche(1).ToString & mcSQLDelimiter
                Next
            End With
            mAbfragebeschreibung = mAbfragebeschreibung.Remove(mAbfragebeschreibung.Length - mcSQLDelimiter.Length)
        Else
            mAbfragebeschreibung &= "(keine)"
        End If
        ' The sort-order line is always added last, with no line break after it.
        mAbfragebeschreibung = mAbfragebeschreibung & Environment.NewLine & "Sortierung nach: " & GetSortedByLiteral()
    End Sub

End Class
