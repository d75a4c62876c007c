' Turns the form's selections into two Access SQL statements and stores them as a named mail-merge
' data source. The main query lists the recipients to address, and the exclusion query lists the
' records that are left out because they are blocked or lack the needed data.
' CompileSQLFirmaPerson builds both statements in step. It writes the SELECT list and FROM joins
' itself and appends the same WHERE fragments from the GetWhere helpers and the same ordering from
' GetOrderByString. The results go into mSQL and mSQLAusschluss, which SaveDatenquelle later
' inserts into TSerienbrief, so compiling must come first. Balanced parentheses across the
' helpers' fragments are a shared rule that every change must keep.
Imports System.Text

Partial Public Class frmDatenquelleNeu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Geschaeftlich decides whether the company lines or the person lines fill the first recipient
    ''' columns. strSel grows into the main query and strNon_Adressen into the exclusion query,
    ''' whose own column list is fixed below. strWhere first collects the negated counterparts of
    ''' the mailing-type conditions for the exclusion query and is later reused as scratch space for
    ''' each shared filter fragment.
    ''' </summary>
    Private Sub CompileSQLFirmaPerson(ByVal Geschaeftlich As Boolean)
        Dim strSel As New StringBuilder
        Dim strNon_Adressen As New StringBuilder
        Dim strWhere As String
        Dim strOrderPart As String
        Dim IsOderVerknuepfung As Boolean
        Dim strGrussformelNeutral As String

        strWhere = ""
        IsOderVerknuepfung = False
        strGrussformelNeutral = ""


        ' Every row carries the address kind and mailing kind as constant columns Typ and
        ' Mailingart, spliced in as literals.
        strSel.Append("SELECT DISTINCTROW '" & mAdressenart & "' AS Typ, ")
        strSel.Append("'" & mMailingart & "' AS Mailingart, ")


        ' Business layout: with no company (ADRFirma1 null), Empfänger_1 holds salutation plus
        ' KPAnredeVor and Empfänger_4 holds the full name. With a company, Empfänger_1 to 3 hold
        ' the company lines and Empfänger_4 and 5 hold the person. Person lines appear only when
        ' ADRBriefkopf is False.
        If Geschaeftlich Then
            ' Each user-typed salutation is trimmed and has single quotes doubled, so that it
            ' stays a single Access string literal; every other user text spliced into this query
            ' is handled the same way.
            strSel.Append("IIf(IsNull([ADRFirma1]),Trim(IIf(LCase([KPGeschlecht])='w','" & tboAnredeWeiblich.Text.Trim().Replace("'", "''") & " ','" & tboAnredeMaennlich.Text.Trim().Replace("'", "''") & "') & ' ' & [KPAnredeVor]),[ADRFirma1])  AS Empfänger_1, ")
            strSel.Append("IIf(IsNull([ADRFirma1]),'',[ADRFirma2]) AS Empfänger_2, " & " IIf(IsNull([ADRFirma1]),'',[ADRFirma3]) AS Empfänger_3, " & " IIf(IsNull([ADRFirma1]),Trim([KPTitel] & ' ' & Trim([KPVorname] & ' '  & [KPNachname] & ' ' & [KPParlament])), " & " IIf([ADRBriefkopf]=False,IIf(IsNull([KPGeschlecht]),'', IIf(LCase([KPGeschlecht])='w','")
            ' Empfänger_4 for a company contact: gender salutation followed by KPAnredeVor, or by
            ' the full name when KPAnredeVor is null.
            strSel.Append(tboAnredeWeiblich.Text.Trim().Replace("'", "''") & " ','" & tboAnredeMaennlich.Text.Trim().Replace("'", "''") & " ') & IIf(IsNull([KPAnredeVor]),Trim([KPTitel] & ' ' & Trim([KPVorname] & ' ' & [KPNachname] & ' ' & [KPParlament])),[KPAnredeVor])))) AS Empfänger_4, ")
            ' Empfänger_5 shows the full name only when Empfänger_4 used KPAnredeVor instead of
            ' the name, so the name is not printed twice.
            strSel.Append("IIf(IsNull([ADRFirma1]),'',IIf([AdrBriefkopf]=False,IIf(IsNull([KPAnredeVor]),'', Trim([KPTitel] & ' ' & Trim([KPVorname] & ' ' & [KPNachname] & ' ' & [KPParlament]))))) AS Empfänger_5, ")
            strSel.Append("IIf([AdrBriefkopf]=False,[KPAnredeNach],'') AS Empfänger_6, ")
        Else
            ' Private layout puts the person first (salutation, full name, KPAnredeNach), gated by
            ' ADRBriefkopf being False, and moves the three company lines to Empfänger_4 to 6.
            strSel.Append(" IIf([AdrBriefkopf]=False,IIf(IsNull([KPGeschlecht]),'',Trim(IIf(LCase([KPGeschlecht])='w','" & tboAnredeWeiblich.Text.Trim().Replace("'", "''") & "','" & tboAnredeMaennlich.Text.Trim().Replace("'", "''") & "') & ' ' & [KPAnredeVor]))) AS Empfänger_1, ")
            strSel.Append("IIf([ADRBriefkopf]=False,Trim([KPTitel] & ' ' & Trim([KPVorname] & ' ' & [KPNachname] & ' ' & [KPParlament]))) AS Empfänger_2, ")
            strSel.Append(" IIf([AdrBriefkopf]=False,[KPAnredeNach],'')  AS Empfänger_3, ")
            strSel.Append("ADRFirma1 AS Empfänger_4, ADRFirma2 AS Empfänger_5,  ADRFirma3 AS Empfänger_6, ")
        End If

        ' KPZähler is null only for an address without a contact person, which the LEFT JOIN
        ' variant allows. Such rows take the department typed on the form, and others keep the
        ' contact's own KPAbteilung.
        If tboAbteilung.TextLength > 0 Then
            strSel.Append("IIf(IsNull([KPZähler]),'" & tboAbteilung.Text.Trim.Replace("'", "''") & "',[KPAbteilung]) AS Abteilung, ")
        Else
            strSel.Append("IIf(IsNull([KPZähler]),NULL,[KPAbteilung]) AS Abteilung, ")
        End If

        strSel.Append(" TRIM([AdrFirma1] & Space(1) & [AdrFirma2] & SPACE(1) & [AdrFirma3]) AS Firma, ")


        ' Person reads "Nachname, Vorname, Titel". Without a first name it falls back to Frau or
        ' Herr, so a surname with no first name and gender 'w' gives "<surname>, Frau".
        strSel.Append(" IIf(IsNull([KPZähler]), NULL, [KPNachname] & ', ' & IIf(IsNull([KPVorname]),IIf([KPGeschlecht]='w','Frau','Herr'),[KPVorname] & IIf(IsNull([KPTitel]),'',', ' & [KpTitel]))) AS Person, ")


        'Zweiter Teil des Selects, die Gruppe der Firmen ohne Personen
        strNon_Adressen.Append("SELECT DISTINCTROW 'GS' As Typ, TAdresse.ADRNr, " & _
        " TRim([AdrFirma1] & ' ' & [AdrFirma2] & ' ' & [AdrFirma3]) AS Firma, " & _
        " IIf(IsNull([ADRPLZPostfach]),[AdrPlzstraße] & ' ' & [AdrOrt],[ADRPLZPostfach] & ' ' & [AdrOrt])   AS PLZ_Ort, " & _
        " IIf(LCase([ADRLand])='d' Or LCase([AdrLand])='deutschland',Null,[ADRLand])   AS Land , " & _
        "IIf(IsNull([KPGeschlecht]), NULL , IIf(LCase([KPGeschlecht])='w','Frau','Herr')) AS Anrede, " & _
        " Trim([KPTitel] & ' ' & Trim([KPVorname] & ' ' & [KPNachname] & ' ' & [KPParlament])) AS Person, " & _
        " TAdresse.ADRSperre, TKontaktperson.KPSperre, IIF(ISNULL(KPEmail),ADREmail, KPEmail) AS Email ")


        'Grussformel er-/ge-setzen
        If tboGrussformelNeutral.TextLength > 0 Then
            ' A single trailing comma is dropped because the greeting is later followed by a name:
            ' "Sehr geehrte Frau," becomes "Sehr geehrte Frau". The text is not trimmed.
            If tboGrussformelNeutral.Text.EndsWith(",") Then
                strGrussformelNeutral = tboGrussformelNeutral.Text.Remove(tboGrussformelNeutral.Text.Length - 1)
            Else
                strGrussformelNeutral = tboGrussformelNeutral.Text
            End If
        Else
            ' With no neutral greeting entered, this German default is used.
            strGrussformelNeutral = "Sehr geehrte Damen und Herren"
        End If
        ' Opens IIF(IsNull(KPNachname), neutral, IIF(gender, female, male) ... ). The inner IIF is
        ' closed at the "') " below, while the outer one stays open until the name-suffix branch
        ' closes it. A contact without a surname therefore gets only the neutral greeting, with no
        ' name appended.
        strSel.Append("IIF(IsNull(KPNachname),'" & strGrussformelNeutral.Replace("'", "''") & "', IIF(LCASE(KPGeschlecht)='w', '")

        If tboGrussformelWeiblich.TextLength > 0 Then
            If tboGrussformelWeiblich.Text.EndsWith(",") Then
                strSel.Append(tboGrussformelWeiblich.Text.Remove(tboGrussformelWeiblich.Text.Length - 1).Replace("'", "''"))
            Else
                strSel.Append(tboGrussformelWeiblich.Text.Replace("'", "''"))
            End If
        Else
            strSel.Append("Sehr geehrte Frau")
        End If

        strSel.Append("' ,'")

        If tboGrussformelMaennlich.TextLength > 0 Then
            If tboGrussformelMaennlich.Text.EndsWith(",") Then
                strSel.Append(tboGrussformelMaennlich.Text.Remove(tboGrussformelMaennlich.Text.Length - 1).Replace("'", "''"))
            Else
                strSel.Append(tboGrussformelMaennlich.Text.Replace("'", "''"))
            End If
        Else
            strSel.Append("Sehr geehrter Herr")
        End If

        strSel.Append("') ")


        If rbtErgaenzungNachname.Checked = True Then
            ' Switch on KPFunktionstitelInGrussformel: 0 gives Titel plus the surname cut to
            ' Laenge, 1 gives KPAnredevorGrussformel alone, and 2 gives that text plus the
            ' surname. Titel values already end in a space ("Professor ", "Dr. "), so they are
            ' joined with ''. Laenge removes a generational suffix: a 10-character surname ending
            ' in " jun." gives 10 - 5 = 5 characters. " jr." removes 4. Prof. is tested before
            ' Dr., so "Prof. Dr." yields "Professor ". The closing "))" ends both the Switch and
            ' the outer IIF.
            strSel.Append("&' ' &  Switch([KPFunktionstitelInGrussformel]=0,Trim([Titel] & '' & Left([KPNachname],[Laenge])), " & _
            " [KPFunktionstitelInGrussformel]=1,[KPAnredevorGrussformel], " & _
            " [KPFunktionstitelInGrussformel]=2,[KPAnredevorGrussformel] & Space(1) & [KPNachname])) AS Grussformel , IIf(InStr([KPNachname],' jr.')>0  " & _
            " Or InStr([KPNachname],' jun.')>0 Or InStr([KPNachname],' sen.')>0,True,False)  AS Jr, " & _
            "Len([KPNachname])-IIf(InStr([KPNachname],' jr.')>0,4, " & _
            " IIf(InStr([KPNachname],' jun.')>0 Or InStr([KPNachname],' sen.')>0,5,0))  AS Laenge ," & _
            " IIf(InStr([KPTitel],'Prof.')>0,'Professor ', " & _
            " IIf(InStr([KPTitel],'Dr.')>0,'Dr. ')) AS Titel , ")

        ElseIf rbtErgaenzungVorname.Checked Then
            ' The parenthesis closes the outer IIF opened for the neutral greeting, as in the
            ' branch above.
            strSel.Append(" & ' ' & KPVorname) AS Grussformel, ")
        End If

        ' The partner greeting column exists only when the checkbox is set; code that reads the
        ' result must not expect it otherwise.
        If chkGrussformelPartner.Checked Then
            strSel.Append(" KPPrivatPartnerGruss as Grussformel_Partner, ")
        End If

        'Straße, Postfach, PLZ und Ort wählen
        strSel.Append(" IIf(IsNull([ADRPLZPostfach]),[AdrStraße],IIf(Not IsNull([ADRPostfach]),'Postfach ' & [AdrPostfach]))  AS Straße_Postfach, ")
        ' Country is null for Germany, given as 'd' or 'deutschland' in any case, so domestic
        ' letters get no country line. The same expression is used in the Land-PLZ sort.
        strSel.Append(" IIf(LCase([ADRLand])='d' Or LCase([AdrLand])='deutschland',Null,[ADRLand])   AS Land, ")
        ' When ADRPLZPostfach is set, the PO-box postcode wins over the street postcode;
        ' Straße_Postfach just above follows the same rule. GetWherePLZ filters on this same
        ' expression.
        strSel.Append(" IIf(IsNull([ADRPLZPostfach]),[ADrPlzStraße],[AdrPlzPostfach])  AS PLZ, ")
        strSel.Append(" IIf(IsNull([ADRPLZPostfach]),[AdrPlzstraße] & ' ' & [AdrOrt],[ADRPLZPostfach] & ' ' & [AdrOrt])  AS PLZ_Ort, ")
        strSel.Append("ADRStraße, ADROrt AS Ort, ADRSuchbegriff, ADRNr, ADRBranche, ")
        ' Without a company the address e-mail is used. With a company, the contact's e-mail is
        ' preferred and the address e-mail is the fallback. The business Serienemail filter
        ' repeats this expression.
        strSel.Append("IIF(IsNull(ADRFirma1), ADREmail, IIF(IsNull(KPEmail),ADREmail, KPEmail)) AS Email, ")
        ' Fax: the contact's private fax when there is no company. Otherwise the contact fax, or
        ' else the company fax, each prefixed with ADRVorwahl; null when neither exists. The
        ' Serienfax filter below repeats this expression character for character, so the two must
        ' be changed together.
        strSel.Append("IIF(IsNull(ADRFirma1), KPPrivatTelefax, IIF(IsNull(KPTelefax),IIF(IsNull(ADRTelefax),   Null, TRIM(ADRVorwahl & ' ' & ADRTelefax)),TRIM(ADRVorwahl) & ' '  & KPTelefax))  AS Fax, ")
        ' Last column, with no trailing comma, because the FROM clause follows directly.
        strSel.Append("KPZähler, KPNachname AS NAchname, KPVorname AS Vorname ")


        'FROM-Bedingung festlegen
        If lboAdressenkategorien.SelectedItems.Count = 0 Then
            If lboPersonenkategorien.SelectedItems.Count = 0 Then
                If rbtPersonFirma.Checked Then
                    strSel.Append(" FROM TAdresse INNER JOIN TKontaktperson ON TAdresse.ADRNr=TKontaktperson.KPADRNR ")
                    strNon_Adressen.Append(" FROM TAdresse INNER JOIN TKontaktperson ON TAdresse.ADRNr=TKontaktperson.KPADRNR ")
                Else
                    strSel.Append(" FROM TAdresse LEFT JOIN TKontaktperson ON TAdresse.ADRNr=TKontaktperson.KPADRNR ")
                    strNon_Adressen.Append(" FROM TAdresse LEFT JOIN TKontaktperson ON TAdresse.ADRNr=TKontaktperson.KPADRNR ")
                End If
            Else
                If rbtPersonFirma.Checked Then
                    strSel.Append(" FROM (TAdresse INNER JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr) " & _
                    " INNER JOIN TKontaktpersonSelektion ON TKontaktperson.KPZähler =  TKontaktpersonSelektion.KSKPZähler ")
                    strNon_Adressen.Append(" FROM (TAdresse INNER JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr) " & _
                    " INNER JOIN TKontaktpersonSelektion ON TKontaktperson.KPZähler =  TKontaktpersonSelektion.KSKPZähler ")
                Else
                    strSel.Append(" FROM (TAdresse LEFT JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr) " & _
                    " LEFT JOIN TKontaktpersonSelektion ON TKontaktperson.KPZähler =  TKontaktpersonSelektion.KSKPZähler ")
                    strNon_Adressen.Append(" FROM (TAdresse LEFT JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr) " & _
                    " LEFT JOIN TKontaktpersonSelektion ON TKontaktperson.KPZähler =  TKontaktpersonSelektion.KSKPZähler ")
                End If
            End If
        Else
            'Adressenkategoie in Bedingungen weiter unten !

            If lboPersonenkategorien.SelectedItems.Count = 0 Then
                If rbtPersonFirma.Checked Then
                    strSel.Append(" FROM (TAdresse INNER JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr) " & _
                    "INNER JOIN TAdresseKategorie ON TAdresse.ADRNr = TAdresseKategorie.AKADRNr ")
                    strNon_Adressen.Append(" FROM (TAdresse INNER JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr) " & _
                    "INNER JOIN TAdresseKategorie ON TAdresse.ADRNr = TAdresseKategorie.AKADRNr ")
                Else
                    ' The category join stays INNER even in the LEFT variant, so only categorised
                    ' addresses remain.
                    strSel.Append(" FROM (TAdresse LEFT JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr) " & _
                    "INNER JOIN TAdresseKategorie ON TAdresse.ADRNr = TAdresseKategorie.AKADRNr ")
                    strNon_Adressen.Append(" FROM (TAdresse LEFT JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr) " & _
                    "INNER JOIN TAdresseKategorie ON TAdresse.ADRNr = TAdresseKategorie.AKADRNr ")
                End If
            Else
                'Personenkategorien angegeben!
                If rbtPersonFirma.Checked Then
                    strSel.Append(" FROM ((TAdresse INNER JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr) INNER JOIN " & _
                    "TKontaktpersonSelektion ON TKontaktperson.KPZähler = TKontaktpersonSelektion.KSKPZähler) " & _
                    " INNER JOIN TAdresseKategorie ON TAdresse.ADRNr = TAdresseKategorie.AKADRNr ")

                    strNon_Adressen.Append(" FROM ((TAdresse INNER JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr) INNER JOIN " & _
                    "TKontaktpersonSelektion ON TKontaktperson.KPZähler = TKontaktpersonSelektion.KSKPZähler) " & _
                    " INNER JOIN TAdresseKategorie ON TAdresse.ADRNr = TAdresseKategorie.AKADRNr ")
                Else
                    strSel.Append(" FROM ((TAdresse LEFT JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr) LEFT JOIN " & _
                    "TKontaktpersonSelektion ON TKontaktperson.KPZähler = TKontaktpersonSelektion.KSKPZähler) " & _
                    " INNER JOIN TAdresseKategorie ON TAdresse.ADRNr = TAdresseKategorie.AKADRNr ")

                    strNon_Adressen.Append(" FROM ((TAdresse LEFT JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr) LEFT JOIN " & _
                    "TKontaktpersonSelektion ON TKontaktperson.KPZähler = TKontaktpersonSelektion.KSKPZähler) " & _
                    " INNER JOIN TAdresseKategorie ON TAdresse.ADRNr = TAdresseKategorie.AKADRNr ")
                End If
            End If
        End If

        ' The WHERE clause opens a parenthesis that is left open on purpose; the mailing-type
        ' Select Case below closes it. A null lock flag counts as not blocked.
        strSel.Append("WHERE ((ADRSperre IS NULL OR ADRSperre =NO) AND (KPSperre IS NULL OR KPSperre=NO) ")
        ' mKontaktpersonenInFirmen limits the mailing to rows that have a company.
        If mKontaktpersonenInFirmen = True Then
            strSel.Append(" AND ADRFirma1 IS NOT NULL ")
        End If

        'WEHRE-Bedingung des Ausschlusse generieren
        If mKontaktpersonenInFirmen = True Then
            ' The exclusion query selects the opposite set: blocked rows, or rows missing the data
            ' the mailing needs. Its "(" is closed through strWhere or directly in the e-mail
            ' branch.
            strNon_Adressen.Append(" WHERE ADRFirma1 IS NOT NULL AND ")
        Else
            strNon_Adressen.Append(" WHERE ")
        End If
        strNon_Adressen.Append(" (ADRSperre = TRUE OR KPSPerre = TRUE ")

        'Select Case bei verschiedenen Operationen Mailing, etc.
        Select Case mMailingart
            ' For a letter, a place is required unless a place filter is typed, since GetWhereOrt
            ' then supplies it. Each requirement is mirrored as an OR ... IS NULL term for the
            ' exclusion query.
            Case mcSerienbrief
                'Aufenthaltsbedingung für Ort und PLZ komplett : MUSS sonst wird PLZ und Ort nicht angezeigt? !!!
                If tboOrt.TextLength = 0 Then
                    strSel.Append("AND ADROrt IS NOT NULL ")
                    strWhere = strWhere & " OR ADROrt IS NULL "
                End If


                ' The postcode is required only when no range is given. This condition, or else
                ' the range branch, carries the closing parenthesis.
                If tboVonPLZ.TextLength = 0 AndAlso tboBisPLZ.TextLength = 0 Then
                    ' A postcode is required only when no range is given. Either this branch or
                    ' the range branch emits the ")" that closes the main WHERE group.
                    strSel.Append("AND  IIf(IsNull([ADRPLZPostfach]),[ADrPlzStraße],[AdrPlzPostfach])  IS NOT NULL) ")
                    strWhere = strWhere & " OR  IIf(IsNull([ADRPLZPostfach]),[ADrPlzStraße],[AdrPlzPostfach])  IS NULL)"
                Else
                    strSel.Append(") ")
                    strWhere = strWhere & ")"
                End If


            Case mcSerienfax
                ' Only recipients with the computed fax number are kept; rows without one go to
                ' the exclusion query.
                strSel.Append("AND IIF(IsNull(ADRFirma1), KPPrivatTelefax, IIF(IsNull(KPTelefax),IIF(IsNull(ADRTelefax),   Null, TRIM(ADRVorwahl & ' ' & ADRTelefax)),TRIM(ADRVorwahl) & ' '  & KPTelefax)) IS NOT NULL) ")
                strWhere = strWhere & " OR IIF(IsNull(ADRFirma1), KPPrivatTelefax, IIF(IsNull(KPTelefax),IIF(IsNull(ADRTelefax),   Null, TRIM(ADRVorwahl & ' ' & ADRTelefax)),TRIM(ADRVorwahl) & ' '  & KPTelefax)) IS NULL)"

            Case mcSerienemail
                ' Private mailings use KPPrivatEMail; others use the computed Email column.
                If mAdressenart = mcPrivat Then
                    strSel.Append("AND KPPrivatEMail IS NOT NULL) ")
                    strWhere = strWhere & " OR KPPrivatEMail IS NULL)"
                Else
                    strSel.Append("AND IIF(IsNull(ADRFirma1), ADREmail, IIF(IsNull(KPEmail),ADREmail, KPEmail)) IS NOT NULL) ")

                    ' Business e-mail writes its exclusion condition and both closing parentheses
                    ' directly, leaving strWhere empty. The exclusion here requires both ADREMail
                    ' and KPEmail to be null.
                    strNon_Adressen.Append(" OR (ADREMail IS NULL AND KPEmail IS NULL)) ")
                End If

        End Select

        'Schlussklammer für ausschluss where setzen, falls nocht nicht vorhanden
        If strWhere.Length > 0 AndAlso Not strWhere.EndsWith(")") Then
            strWhere = strWhere & ") "
        End If


        ' The exclusion's closing part goes in before the shared filters, so they are ANDed onto
        ' the whole parenthesised group.
        strNon_Adressen.Append(strWhere)


        'Bedingung Branche/Land/PLZ/Ort wählen, jene, die nicht übertragen wurden.
        If lboLaender.SelectedItems.Count > 0 Then
            strWhere = GetWhereLaender()
            strSel.Append(strWhere)
            strNon_Adressen.Append(strWhere)
        End If


        If lboBranchen.SelectedItems.Count > 0 Then
            strWhere = GetWhereBranchen()
            strSel.Append(strWhere)
            strNon_Adressen.Append(strWhere)
        End If

        If tboVonPLZ.TextLength > 0 Or tboBisPLZ.TextLength > 0 Then
            strWhere = GetWherePLZ()
            strSel.Append(strWhere)
            strNon_Adressen.Append(strWhere)
        End If

        If tboOrt.TextLength > 0 Then
            strWhere = GetWhereOrt()
            strSel.Append(strWhere)
            strNon_Adressen.Append(strWhere)
        End If

        ' OR linking applies only when both category lists have selections and the OR option is
        ' checked. The address helper then opens "AND (" and the person helper closes it with
        ' "))", so the two calls must keep this order. Categories 3 and 5 with selection 7 give "
        ' AND (AKKTGNR IN(3,5) OR KSSELNr IN(7)) ".
        If lboAdressenkategorien.SelectedItems.Count > 0 AndAlso lboPersonenkategorien.SelectedItems.Count > 0 AndAlso _
        rbtVerknuepfungOder.Checked Then
            IsOderVerknuepfung = True
        End If

        If lboAdressenkategorien.SelectedItems.Count > 0 Then
            strWhere = GetWhereAdressenkategorien(IsOderVerknuepfung)
            strSel.Append(strWhere)
            strNon_Adressen.Append(strWhere)
        End If

        If lboPersonenkategorien.SelectedItems.Count > 0 Then
            strWhere = GetWherePersonenkategorien(IsOderVerknuepfung)
            strSel.Append(strWhere)
            strNon_Adressen.Append(strWhere)
        End If


        ' The ORDER BY comes last and is the same for both queries; it may be empty.
        strOrderPart = GetOrderByString()


        strSel.Append(strOrderPart)
        strNon_Adressen.Append(strOrderPart)

        ' SaveDatenquelle reads these two fields, so they must be set before saving.
        mSQL = strSel.ToString()
        mSQLAusschluss = strNon_Adressen.ToString()

    End Sub

    'Liefert die Orderunterscheidung (Firma/Person) und die Sortierart aus
    Private Function GetOrderByString() As String
        Dim strOrderBy As String = ""
        ' The upper-cased mAdressenart is matched against the kind constants. An unmatched kind or
        ' no checked sort option returns "", leaving the queries unsorted.
        Select Case mAdressenart.ToUpper
            Case mcGeschaeftlich, mcPersoenlich
                If rbtSortLandPLZ.Checked Then
                    strOrderBy = "ORDER BY " & _
                    " IIf(LCase([ADRLand])='d' Or LCase([AdrLand])='deutschland',Null,[ADRLand])  " & _
                    ",  IIf(IsNull([ADRPLZPostfach]),[ADrPlzStraße],[AdrPlzPostfach]) " & _
                    ", TAdresse.ADRStraße, TAdresse.ADRSuchbegriff "
                ElseIf rbtSortNachname.Checked Then
                    strOrderBy = "ORDER BY KPNachname, KPVorname"
                ElseIf rbtSortFirmenname.Checked Then
                    strOrderBy = "ORDER BY ADRFirma1, ADRFirma2"
                ElseIf rbtSortSuchbegriff.Checked Then
                    strOrderBy = "ORDER BY ADRSuchbegriff"
                End If
            Case mcPrivat
                If rbtSortLandPLZ.Checked Then
                    ' Private sorting uses the contact's private country, postcode and place
                    ' instead of the company address. A company-name sort falls back to
                    ' ADRSuchbegriff here.
                    strOrderBy = "ORDER BY IIf(LCase([KPPrivatLand])='d' Or LCase([KPPrivatLand])='deutschland',Null,[KPPrivatLand]), KPPrivatPLZ, KPPrivatOrt "
                ElseIf rbtSortNachname.Checked Then
                    strOrderBy = "ORDER BY KPNachname, KPVorname"
                ElseIf rbtSortFirmenname.Checked Then
                    strOrderBy = "ORDER BY ADRSuchbegriff"
                ElseIf rbtSortSuchbegriff.Checked Then
                    strOrderBy = "ORDER BY ADRSuchbegriff"
                End If
            Case mcFirma
                If rbtSortLandPLZ.Checked Then
                    strOrderBy = "ORDER BY" & _
                    " IIf(LCase([AdrLand])='d' Or LCase([AdrLand])='deutschland',Null,[ADRLand]), IIf(IsNull([ADRPLZPOstfach]),[ADrPlzStraße],[AdrPlzPostfach]), TAdresse.ADRStraße, TAdresse.ADRSuchbegriff "
                ElseIf rbtSortNachname.Checked Then
                    ' Address lists of companies have no person, so the surname option sorts by
                    ' company name.
                    strOrderBy = "ORDER BY ADRFirma1, ADRFirma2"
                ElseIf rbtSortFirmenname.Checked Then
                    strOrderBy = "ORDER BY ADRFirma1, ADRFirma2"
                ElseIf rbtSortSuchbegriff.Checked Then
                    strOrderBy = "ORDER BY ADRSuchbegriff"
                End If
        End Select
        Return strOrderBy

    End Function

    'Liefert die Sortierart auf Deutsch aus
    Private Function GetSortedByLiteral() As String
        ' Gives a German label for the chosen sort, checked in the same order as GetOrderByString,
        ' or an empty string when none is checked.
        Dim strOrderBy As String = String.Empty
        If rbtSortLandPLZ.Checked Then
            strOrderBy = "Land, PLZ und Straße"
        ElseIf rbtSortNachname.Checked Then
            strOrderBy = "Nachname und Vorname"
        ElseIf rbtSortFirmenname.Checked Then
            strOrderBy = "Firmenname"
        ElseIf rbtSortSuchbegriff.Checked Then
            strOrderBy = "Suchbegriff"
        End If

        Return strOrderBy
    End Function

    'Gibt die Bedingung für die Adressenkategorien heraus
    Private Function GetWhereAdressenkategorien(ByVal IsOderVerknuepfung As Boolean) As String
        ' Builds " AND AKKTGNR IN(a,b) " from column 0 of each selected row, unquoted, so the keys
        ' are spliced in as numbers. In OR mode it opens a parenthesis that
        ' GetWherePersonenkategorien closes.
        Dim WhereKategorien As String = ""


        If IsOderVerknuepfung Then
            WhereKategorien = " AND ("
        Else
            WhereKategorien = " AND "
        End If
        WhereKategorien = WhereKategorien & "AKKTGNR IN("


        For Each lbiItem As DataRowView In lboAdressenkategorien.SelectedItems
            WhereKategorien = WhereKategorien & lbiItem(0).ToString & ","
        Next
        ' Drops the last comma: "IN(3,5," becomes "IN(3,5". The caller runs this only with at
        ' least one selection, so the list is never empty.
        If WhereKategorien.EndsWith(",") Then
            WhereKategorien = WhereKategorien.Remove(WhereKategorien.Length - ",".Length)
        End If
        WhereKategorien = WhereKategorien & ") "

        Return WhereKategorien
    End Function

    'Gibt die Bedingung für die Personenkategorien heraus
    Private Function GetWherePersonenkategorien(ByVal IsOderVerknuepfung As Boolean) As String
        ' Same pattern on KSSELNr. In OR mode the fragment starts with OR and ends with "))",
        ' closing the group opened by the address-category fragment.
        Dim WherePersonenkategorien As String = ""

        If IsOderVerknuepfung Then
            WherePersonenkategorien = " OR "
        Else
            WherePersonenkategorien = " AND "
        End If

        WherePersonenkategorien = WherePersonenkategorien & "KSSELNr IN("

        For Each lbiItem As DataRowView In lboPersonenkategorien.SelectedItems
            WherePersonenkategorien = WherePersonenkategorien & lbiItem(0).ToString & ","
        Next
        If WherePersonenkategorien.EndsWith(",") Then
            WherePersonenkategorien = WherePersonenkategorien.Remove(WherePersonenkategorien.Length - ",".Length)
        End If

        If IsOderVerknuepfung Then
            WherePersonenkategorien = WherePersonenkategorien & ")) "
        Else
            WherePersonenkategorien = WherePersonenkategorien & ") "
        End If

        Return WherePersonenkategorien

    End Function

    'Liefert die Bedingung für Länder
    Private Function GetWhereLaender() As String
        ' Country names are text, so each is quoted with its single quotes doubled: two selections
        ' give " AND ADRLand IN('A','B') ".
        Dim WhereLaender As String = ""


        WhereLaender = " AND ADRLand IN('"

        For Each lbiItem As DataRowView In lboLaender.SelectedItems
            WhereLaender = WhereLaender & lbiItem(0).ToString.Replace("'", "''") & "','"
        Next
        ' Removes the separator after the last name, so that only the closing "') " is appended
        ' next.
        If WhereLaender.EndsWith("','") Then
            WhereLaender = WhereLaender.Remove(WhereLaender.Length - "','".Length)
        End If
        WhereLaender = WhereLaender & "') "

        Return WhereLaender

    End Function

    'Liefert die Bedingung für Branchen
    Private Function GetWhereBranchen() As String
        ' Sector keys are spliced in unquoted. The fragment ends without a space; fragments that
        ' follow begin with one.
        Dim WhereBranchen As String = ""


        WhereBranchen = " AND ADRBranche IN("

        For Each lbiItem As DataRowView In lboBranchen.SelectedItems
            WhereBranchen = WhereBranchen & lbiItem(0).ToString & ","
        Next
        If WhereBranchen.EndsWith(",") Then
            WhereBranchen = WhereBranchen.Remove(WhereBranchen.Length - ",".Length)
        End If
        WhereBranchen = WhereBranchen & ")"

        Return WhereBranchen

    End Function
    'Liefert die Bedingung für PLZ
    Private Function GetWherePLZ() As String
        ' Three cases: only a start gives >=, both give BETWEEN, and only an end gives <=.
        ' Postcodes are compared as quoted text, so '9' sorts after '10000'. The caller runs this
        ' only when at least one box is filled.
        Dim WherePLZ As String = " AND "

        If mAdressenart = mcPrivat Then
            With Me
                If .tboVonPLZ.TextLength > 0 Then
                    If .tboBisPLZ.TextLength = 0 Then
                        WherePLZ = WherePLZ & "KPPrivatPLZ>='" & .tboVonPLZ.Text.Replace("'", "''") & "' "
                    Else
                        WherePLZ = WherePLZ & "KPPrivatPLZ BETWEEN '" & .tboVonPLZ.Text.Replace("'", "''") & "' AND '" & .tboBisPLZ.Text.Replace("'", "''") & "' "
                    End If
                Else
                    WherePLZ = WherePLZ & "KPPrivatPLZ<='" & .tboBisPLZ.Text.Replace("'", "''") & "' "
                End If
            End With
        Else
            With Me
                If .tboVonPLZ.TextLength > 0 Then
                    If .tboBisPLZ.TextLength = 0 Then
                        ' Non-private kinds compare the same PO-box-first postcode expression that
                        ' the PLZ column shows.
                        WherePLZ = WherePLZ & " IIf(IsNull([ADRPLZPostfach]),[ADrPlzStraße],[AdrPlzPostfach]) >='" & .tboVonPLZ.Text.Replace("'", "''") & "' "
                    Else
                        WherePLZ = WherePLZ & " IIf(IsNull([ADRPLZPostfach]),[ADrPlzStraße],[AdrPlzPostfach])  BETWEEN '" & .tboVonPLZ.Text.Replace("'", "''") & "' AND '" & .tboBisPLZ.Text.Replace("'", "''") & "' "
                    End If
                Else
                    WherePLZ = WherePLZ & " IIf(IsNull([ADRPLZPostfach]),[ADrPlzStraße],[AdrPlzPostfach]) <='" & .tboBisPLZ.Text.Replace("'", "''") & "' "
                End If
            End With
        End If

        Return WherePLZ
    End Function

    'Liefert die Bedingung für Orte
    Private Function GetWhereOrt() As String
        ' The place must match exactly, using KPPrivatOrt for private mailings and ADROrt
        ' otherwise.
        Dim WhereOrt As String = " AND "
        If mAdressenart = mcPrivat Then
            With Me
                WhereOrt = WhereOrt & "KPPrivatOrt='" & .tboOrt.Text.Replace("'", "''") & "' "
            End With
        Else
            With Me
                WhereOrt = WhereOrt & "ADROrt='" & .tboOrt.Text.Replace("'", "''") & "' "
            End With
        End If

        Return WhereOrt
    End Function

    ''' <summary>
    ''' Speichert die Datenquelle in der Tabelle TSerienbrief ab.
    ''' </summary>
    Private Function SaveDatenquelle() As Boolean
        Dim Successful As Boolean = True


        ' The connection string is the prefix pcConnectionStringAccess followed by the database
        ' path in mAccessDatabase.
        Dim strCon As String = pcConnectionStringAccess & mAccessDatabase
        Dim cmdString As String


        Using con As New OleDb.OleDbConnection(strCon)


            Try
                con.Open()

                ' Successful is still True at this point, so the insert always runs once the
                ' connection is open.
                If Successful Then

                    'Datenquelle sichern
                    cmdString = "INSERT INTO TSerienbrief " & _
                    "(SbBezeichnung, SbBeschreibung, SbMailingart, SbAdressenart, SbSQL, SbSQLAusschluss, SbDDE, SbErfassungUser) " & _
                    " VALUES " & _
                    "(@Bezeichnung, @Beschreibung,@Mailingart, @Adressenart, @SQL, @SQLAusschluss, @DDE, @ErfassungUser)"


                    ' OleDb binds parameters by position, not by name, so the AddWithValue calls
                    ' must keep the order of the column list.
                    Using cmd As New OleDb.OleDbCommand(cmdString, con)
                        Try
                            cmd.Parameters.AddWithValue("@Bezeichnung", tboDatenquelleName.Text)
                            cmd.Parameters.AddWithValue("@Beschreibung", mAbfragebeschreibung)
                            cmd.Parameters.AddWithValue("@Mailingart", mMailingart)
                            cmd.Parameters.AddWithValue("@Adressenart", mAdressenart)
                            cmd.Parameters.AddWithValue("@SQL", mSQL)
                            cmd.Parameters.AddWithValue("@SQLAusschluss", mSQLAusschluss)
                            cmd.Parameters.AddWithValue("@DDE", mDDE)
                            ' Records the signed-in Windows user name as the author of the data
                            ' source.
                            cmd.Parameters.AddWithValue("@ErfassungUser", Environment.UserName)

                            cmd.ExecuteNonQuery()

                            ' An older data source of the same name, which the user agreed to
                            ' replace, goes only now that the new one is stored.
                            Using cmdDelete As New OleDb.OleDbCommand("DELETE FROM TSerienbrief WHERE SbBezeichnung = ? AND SbID < (SELECT MAX(SbID) FROM TSerienbrief WHERE SbBezeichnung = ?)", con)
                                ' Both "?" placeholders take the same name, one for the outer
                                ' filter and one for the subquery. Every row of that name except
                                ' the one with the highest SbID is deleted, so rows 4 and 9 leave
                                ' only 9.
                                cmdDelete.Parameters.AddWithValue("?", tboDatenquelleName.Text)
                                cmdDelete.Parameters.AddWithValue("?", tboDatenquelleName.Text)
                                cmdDelete.ExecuteNonQuery()
                            End Using
                        Catch exp As OleDb.OleDbException
                            Successful = False
                            MessageBox.Show(String.Format("Fehler beim Speichern der Datenquelle: {0}", exp.Message), "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Catch exp As Exception
                            Successful = False
                            MessageBox.Show(exp.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End Using
                End If

            Catch exp As OleDb.OleDbException
                Successful = False
                MessageBox.Show(String.Format("Fehler beim Aufbau der Verbindung zur Datenbank: {0}", exp.Message), "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch exp As Exception
                Successful = False
                MessageBox.Show(exp.Message, "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' Closes an open connection even after an error; the Using block then disposes it.
                If con.State = ConnectionState.Open Then
                    con.Close()
                End If
            End Try
        End Using

        ' True only if opening, inserting and deleting all completed without an exception.
        Return Successful
    End Function

    ''' <summary>
    ''' Asks before replacing an existing data source, with No as the default button. On Yes it
    ''' drops the view named after the data source and deletes its TSerienbrief rows. The result
    ''' reflects only the user's answer, not whether these statements succeeded.
    ''' </summary>
    Private Function DeleteView() As Boolean
        Dim Successful As Boolean = True

        If MessageBox.Show("Die Datenquelle  <" & tboDatenquelleName.Text & "> existiert schon. " & _
        vbCrLf & "Soll Sie vorher gelöscht werden?", _
        "AddressKit", _
        MessageBoxButtons.YesNo, _
        MessageBoxIcon.Question, _
        MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

            ' The data source name is used directly as the view name in the DROP VIEW statement.
            AddressKit.ExecuteSQL(mAccessDatabase, "DROP VIEW " & tboDatenquelleName.Text)
            'View ist gelöscht
            If AddressKit.ExecuteSQL(mAccessDatabase, "DELETE FROM TSerienbrief " & _
             " WHERE SbBezeichnung='" & tboDatenquelleName.Text.Replace("'", "''") & "'") = 0 Then
                'Datenquelle aus DB nicht gelöscht
            End If

        Else
            ' Declining returns False so the caller can stop without saving.
            Successful = False
        End If

        Return Successful
    End Function

End Class
