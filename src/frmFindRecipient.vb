Imports System.Data.OleDb
Imports Microsoft.Office.Interop

''' <summary>
''' Finds recipients in the AddressKit database chosen with frmDatenbank and adds the chosen
''' e-mail addresses to the mail's To.
''' </summary>
Public Class frmFindRecipient

    ''' <summary>
    ''' Name of the registry value that holds the database path; Load reads it, and frmDatenbank is
    ''' shown when it is empty or names a file that does not exist.
    ''' </summary>
    Private Const _cKeyDatenbank As String = "Datenbank1"
    Private Const _cColumnEmail As String = "EMail"
    Private Const _cColumnAdressenart As String = "Adressenart"
    Private Const _cColumnSortname As String = "Sortname"
    Private Const _cColorPrivat As String = "#FFFF99"
    Private Const _cColorFirma As String = "#00FF99"

    ''' <summary>
    ''' The database file that Search opens for each query; Load sets it before any search can run.
    ''' </summary>
    Private _AccessDatabase As String

    ''' <summary>
    ''' Must be set before the form is shown, because btnOK_Click writes the chosen addresses into
    ''' this mail's To.
    ''' </summary>
    Public Property Mail As Outlook.MailItem

    Private Sub frmFindRecipient_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without a database, or when its file is gone, frmDatenbank asks for it first.
        _AccessDatabase = GetRegistryValue(_cKeyDatenbank)
        If _AccessDatabase.Length = 0 OrElse Not IO.File.Exists(_AccessDatabase) Then
            Using frmDatenbank As New frmDatenbank
                If frmDatenbank.ShowDialog() = DialogResult.OK Then
                    _AccessDatabase = frmDatenbank.AccessDatabase
                Else
                    ' Closing from Load with Cancel tells the caller that no database was chosen
                    ' and the form ends without a search.
                    Me.DialogResult = DialogResult.Cancel
                    Me.Close()
                End If
            End Using
        End If
    End Sub

    Private Sub btnSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSuchen.Click
        If tboNachname.TextLength = 0 AndAlso tboVorname.TextLength = 0 AndAlso tboFirma.TextLength = 0 AndAlso tboOrt.TextLength = 0 Then
            MessageBox.Show("Bitte geben Sie in mindestens einem Eingabefeld einen Suchbegriff ein.", "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Information)
            tboNachname.Focus()
            Exit Sub
        End If

        Try
            ' The sort uses Sortname first, then Vorname and Firma, so persons and addresses
            ' interleave by name. For example, a person named Meier falls between the companies
            ' Maier and Müller.
            Dim dvHits As New DataView(Search(), "", _cColumnSortname & ", Vorname, Firma", DataViewRowState.CurrentRows)
            With dgvEmpfaenger
                .DataSource = dvHits
                ' Adressenart stays in the data because ColorRows reads it, and Sortname only
                ' serves the sort, so both are hidden rather than removed.
                .Columns(_cColumnAdressenart).Visible = False
                .Columns(_cColumnSortname).Visible = False
                .Columns(_cColumnEmail).HeaderText = "E-Mail"
                ' Binding selects the first row, so clearing the selection keeps OK from adding a
                ' recipient the user never picked.
                .ClearSelection()
            End With
            ' Must run after binding, since it colours the grid rows and not the table rows.
            ColorRows()
        Catch ex As Exception
            ' A failed query or connection is only reported, and the grid keeps its previous hits.
            MessageBox.Show(ex.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' All recipients that match every term: contact persons with their business e-mail and, in a
    ''' row of its own, their private e-mail; the e-mail of an address (a department or a room)
    ''' only while no Nachname and no Vorname is given.
    ''' </summary>
    Friend Function Search() As DataTable
        ' All queries fill this one table, and Fill appends rows. The columns come from the first
        ' query's aliases, and later queries match them by name.
        Dim dtHits As New DataTable("Empfänger")

        Using connection As New OleDbConnection(clsFunctions.GetConnectionString(_AccessDatabase))
            connection.Open()
            ' Business rows need a business e-mail only when the checkbox asks for it.
            FillHits(connection, dtHits, enAdressenart.Geschaeftlich, _
                     "SELECT KPNachname AS Nachname, KPVorname AS Vorname, ADRFirma1 AS Firma, ADROrt AS Ort, KPEmail AS EMail, ? AS Adressenart " & _
                     "FROM TAdresse INNER JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr WHERE 1=1", _
                     "ADROrt", If(chkNurMitEmail.Checked, " AND KPEmail IS NOT NULL", ""))
            ' Private rows are always limited to persons who have a private e-mail, whatever the
            ' checkbox says.
            FillHits(connection, dtHits, enAdressenart.Privat, _
                     "SELECT KPNachname AS Nachname, KPVorname AS Vorname, ADRFirma1 AS Firma, KPPrivatOrt AS Ort, KPPrivatEMail AS EMail, ? AS Adressenart " & _
                     "FROM TAdresse INNER JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr WHERE 1=1", _
                     "KPPrivatOrt", " AND KPPrivatEMail IS NOT NULL")
            ' The address query has no TKontaktperson join, so FillHits must not add conditions on
            ' KPNachname or KPVorname. That is why it runs only when both of those fields are
            ' empty.
            If tboNachname.TextLength = 0 AndAlso tboVorname.TextLength = 0 Then
                FillHits(connection, dtHits, enAdressenart.Firma, _
                         "SELECT NULL AS Nachname, NULL AS Vorname, ADRFirma1 AS Firma, ADROrt AS Ort, ADREMail AS EMail, ? AS Adressenart " & _
                         "FROM TAdresse WHERE 1=1", _
                         "ADROrt", If(chkNurMitEmail.Checked, " AND ADREMail IS NOT NULL", ""))
            End If
        End Using

        ' Persons are sorted by their name, addresses by the company's.
        dtHits.Columns.Add(_cColumnSortname, GetType(String), "ISNULL(Nachname, Firma)")

        Return dtHits
    End Function

    ''' <summary>
    ''' Firma, Privat and Persoenlich get their own codes, and any other value, Geschaeftlich
    ''' included, falls to the business code.
    ''' </summary>
    Private Function AdressenartCode(ByVal Adressenart As enAdressenart) As String
        Select Case Adressenart
            Case enAdressenart.Firma
                Return pcFirma
            Case enAdressenart.Privat
                Return pcPrivat
            Case enAdressenart.Persoenlich
                Return pcPersoenlich
            Case Else
                Return pcGeschaeftlich
        End Select
    End Function

    ''' <summary>
    ''' Adds a condition with a parameter for each term given; a term matches the start of a name.
    ''' </summary>
    Private Sub FillHits(ByVal connection As OleDbConnection, ByVal dtHits As DataTable, ByVal Adressenart As enAdressenart, ByVal strSQL As String, _
                         ByVal OrtColumn As String, ByVal EmailCondition As String)
        Dim parameters As New clsSearchParameters
        Dim sql As New System.Text.StringBuilder(strSQL)

        ' The first parameter fills the ? in the SELECT list. OleDb binds parameters by position,
        ' so it must be added before the terms of the WHERE part.
        parameters.Add(New clsSearchParameter("@Adressenart", OleDbType.VarWChar, 2, AdressenartCode(Adressenart)))
        ' Terms are added in this fixed order, and each given term appends one ? and one
        ' parameter, which keeps the SQL and the parameter list aligned.
        For Each term As KeyValuePair(Of String, TextBox) In New Dictionary(Of String, TextBox) From { _
                {"KPNachname", tboNachname}, {"KPVorname", tboVorname}, {"ADRFirma1", tboFirma}, {OrtColumn, tboOrt}}
            If term.Value.TextLength > 0 Then
                ' With Nachname "Mei" and Ort "Ber", the business query gains " AND KPNachname
                ' LIKE ? AND ADROrt LIKE ?", with the wildcard appended to both values.
                sql.Append(" AND " & term.Key & " LIKE ?")
                parameters.Add(New clsSearchParameter("@" & term.Key, OleDbType.VarWChar, 255, term.Value.Text.Trim & pcPlatzhalterSQL))
            End If
        Next
        ' The e-mail condition has no parameter, so it can go after all terms without disturbing
        ' their positions.
        sql.Append(EmailCondition)

        Using command As New OleDbCommand(sql.ToString, connection)
            For Each parameter As clsSearchParameter In parameters
                ' OleDb ignores these names and binds by order; only the order of the list
                ' matters.
                command.Parameters.Add(parameter.Parametername, parameter.Datatype, parameter.Size).Value = parameter.Value
            Next
            Using dataAdapter As New OleDbDataAdapter
                dataAdapter.SelectCommand = command
                dataAdapter.Fill(dtHits)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Private addresses are yellow, those of departments and rooms green.
    ''' </summary>
    Private Sub ColorRows()
        For Each row As DataGridViewRow In dgvEmpfaenger.Rows
            ' Business rows match neither case and keep the grid's default colour.
            Select Case row.Cells(_cColumnAdressenart).Value.ToString
                Case AdressenartCode(enAdressenart.Privat)
                    row.DefaultCellStyle.BackColor = ColorTranslator.FromHtml(_cColorPrivat)
                Case AdressenartCode(enAdressenart.Firma)
                    row.DefaultCellStyle.BackColor = ColorTranslator.FromHtml(_cColorFirma)
            End Select
        Next
    End Sub

    Private Sub btnHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHilfe.Click
        Using frmHelp As New frmFindRecipient_Help
            frmHelp.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' The addresses of the chosen hits are added to To, joined by "; ".
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim addresses As New List(Of String)

        ' Sorting by row index adds addresses in the order the grid shows them, not the order in
        ' which they were clicked.
        For Each row As DataGridViewRow In dgvEmpfaenger.SelectedRows.Cast(Of DataGridViewRow).OrderBy(Function(r) r.Index)
            Dim address As String = row.Cells(_cColumnEmail).Value.ToString
            ' An empty e-mail cell yields an empty string and is skipped. An address chosen twice,
            ' such as a business and an address row with the same e-mail, is added only once.
            If address.Length > 0 AndAlso Not addresses.Contains(address) Then addresses.Add(address)
        Next

        ' To is left untouched when no selected hit has an address.
        If addresses.Count > 0 Then
            Mail.To = clsFunctions.AddSemicolon(Mail.To) & String.Join("; ", addresses)
        End If

        ' OK is returned even when nothing was added.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
