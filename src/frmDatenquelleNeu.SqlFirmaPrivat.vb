' Builds two Access-style SQL strings for a serial mailing from the form's filter controls. One
' selects the recipients; the other lists the records left out because they are blocked or lack
' the field the mailing needs. CompileSQLFirma works on company addresses in TAdresse, while
' CompileSQLPrivat works on contact persons joined to their address and uses their private fields.
' Each method builds a SELECT, FROM and WHERE in two builders side by side, then appends the same
' GetWhere fragments and ORDER BY to both, so both queries cover the same selection. Both methods
' overwrite the same pair of fields, mSQL and mSQLAusschluss.
Imports System.Text

Partial Public Class frmDatenquelleNeu
    Inherits System.Windows.Forms.Form

#Region " Private Methods "

    ''' <summary>
    ''' Which conditions are built depends on mMailingart and mAdressenart, so both must be set
    ''' before this is called.
    ''' </summary>
    Private Sub CompileSQLFirma()
        Dim strSqlString As New StringBuilder
        Dim strSqlStringAusschluss As New StringBuilder
        Dim strWherePart As String
        Dim strWhereAusschluss As String = ""

        ' Teil 1: Der SELECT-Teil...
        strSqlString.Append("SELECT DISTINCTROW 'FI' AS Typ, ")
        ' The mailing type is written into the query as a literal, so every result row carries it.
        strSqlString.Append("'" & mMailingart & "' AS Mailingart, ADRFirma1 AS Empfänger_1, ")
        strSqlString.Append("ADRFirma2 AS Empfänger_2, ADRFirma3 AS Empfänger_3, ")
        strSqlString.Append("ADRFirma1 & Space(1) & ADRFirma2 & SPACE(1) & ADRFirma3 AS Firma, ")
        ' wenn eine Abteilung angegeben wurde
        If tboAbteilung.TextLength > 0 Then
            ' Quotes in the department text are doubled so the SQL literal stays valid. The
            ' department appears only on rows whose ADRBriefkopf is False; other rows get Null.
            strSqlString.Append("IIf([ADRBriefkopf]=False,'" & tboAbteilung.Text.Replace("'", "''") & "', NULL)  AS Abteilung, ")
        Else
            strSqlString.Append("NULL AS Abteilung, ")
        End If
        ' Keeps the neutral greeting, wrapped in single quotes, in a field for use outside this
        ' query.
        mAnredeformel = "'" & tboGrussformelNeutral.Text & "'"
        strSqlString.Append("'" & tboGrussformelNeutral.Text.Replace("'", "''") & "' AS Grussformel, ")

        ' Straße_Postfach uses the street when ADRPLZPostfach is empty. With a postbox postcode
        ' and ADRPostfach 12 it reads "Postfach 12". With a postbox postcode but no ADRPostfach,
        ' the inner IIf has no false part and gives Null. Land is Null for "D" or "deutschland" in
        ' any letter case. Fax is Null when there is no fax number.
        strSqlString.Append(" IIf(IsNull([ADRPLZPostfach]),[AdrStraße],IIf(Not IsNull([ADRPostfach]),'Postfach ' & [AdrPostfach]))  AS Straße_Postfach, " _
             & " IIf(IsNull([ADRPLZPostfach]),[AdrPlzstraße] & ' ' & [AdrOrt],[ADRPLZPostfach] & ' ' & [AdrOrt])  AS PLZ_Ort, " _
             & " IIf(LCase([ADRLand])='d' Or LCase([AdrLand])='deutschland',Null,[ADRLand])   AS Land, " _
             & " IIf(IsNull([AdrTelefax]),Null,Trim([AdrVorwahl] & ' ' & [AdrTelefax]))  AS Fax, ")

        strSqlString.Append("ADRStraße, ADROrt AS Ort, ADRSuchbegriff, ADREMail AS Email, ADRNr ")

        ' The exclusion query has its own shorter column list and includes ADRSperre, so each
        ' listed row shows whether it was blocked.
        strSqlStringAusschluss.Append("SELECT DISTINCTROW 'FI' AS Typ, ADRNr, [AdrFirma1] & ' ' & [AdrFirma2] " _
         & " & ' ' & [AdrFirma3] AS Firma, " _
         & "IIf(LCase([ADRLand])='d' Or LCase([AdrLand])='deutschland',Null,[ADRLand])   AS Land , " _
         & " IIf(IsNull([ADRPLZPostfach]),[AdrStraße],IIf(Not IsNull([ADRPostfach]),'Postfach ' & [AdrPostfach]))  AS Straße_Postfach, " _
         & " IIf(IsNull([ADRPLZPostfach]),[AdrPlzstraße] & ' ' & [AdrOrt],[ADRPLZPostfach] & ' ' & [AdrOrt])  AS PLZ_Ort, " _
         & "ADROrt AS Ort, ADRSperre ,  ADREmail as EMail ")

        ' Teil 2: Der FROM-Teil
        strSqlString.Append(" FROM TAdresse ")

        strSqlStringAusschluss.Append(" FROM TAdresse ")

        ' The category table is joined only when categories are selected. With LEFT JOIN,
        ' DISTINCTROW keeps an address from repeating once for each matching category row.
        If lboAdressenkategorien.SelectedItems.Count > 0 Then
            strSqlString.Append("LEFT JOIN TAdresseKategorie ON TAdresse.ADRNr = TAdresseKategorie.AKADRNr ")
            strSqlStringAusschluss.Append("LEFT JOIN TAdresseKategorie ON TAdresse.ADRNr = TAdresseKategorie.AKADRNr ")
        End If

        ' Teil 3 Der WHERE-Teil
        ' Hier wird zuerst der "Standard-Teil" angeheftet.
        ' Der soll "oder" bedeuten
        strSqlString.Append("WHERE ADRFirma1 IS NOT NULL AND (ADRSperre=No Or ADRSperre IS NULL) ")

        ' Als Ausschlussbedingung aus beiden anderen Teilen
        ' muss dieser Teil parallel zum "oder" aufgebaut werden...
        strWhereAusschluss = "WHERE ADRFirma1 IS NOT NULL AND (ADRSperre=TRUE"

        Select Case mMailingart
            Case mcSerienbrief
                ' The location is required here only when no location was typed into tboOrt.
                If tboOrt.TextLength = 0 Then
                    strSqlString.Append("AND ADROrt IS NOT NULL ")
                    strWhereAusschluss += " OR ADROrt IS NULL"
                End If
                ' The postcode tested is the postbox postcode if present, otherwise the street
                ' postcode. It is required only when neither PLZ bound is given, and this branch
                ' closes the exclusion parenthesis.
                If tboVonPLZ.TextLength = 0 AndAlso tboBisPLZ.TextLength = 0 Then
                    strSqlString.Append("AND  IIf(IsNull([ADRPLZPostfach]),[ADrPlzStraße],[AdrPlzPostfach])  IS NOT NULL ")
                    strWhereAusschluss += " OR  IIf(IsNull([ADRPLZPostfach]),[ADrPlzStraße],[AdrPlzPostfach])  IS NULL)"
                End If
            Case mcSerienfax
                ' For fax mailings the same area-code-plus-fax expression as the Fax column must
                ' not be Null.
                strSqlString.Append("AND  IIf(IsNull([AdrTelefax]),Null,Trim([AdrVorwahl] & ' ' & [AdrTelefax]))  IS NOT NULL ")
                strWhereAusschluss += " OR  IIf(IsNull([AdrTelefax]),Null,Trim([AdrVorwahl] & ' ' & [AdrTelefax]))  IS  NULL)"
            Case mcSerienemail
                ' For the private address type the private e-mail field is tested instead of
                ' ADREMail.
                If mAdressenart = mcPrivat Then
                    strSqlString.Append("AND KPPrivatEMail IS NOT NULL ")
                    strWhereAusschluss += " OR KPPrivatEMail IS NULL)"
                Else
                    strSqlString.Append("AND ADREMail IS NOT NULL ")
                    strWhereAusschluss += " OR ADREMail IS NULL)"
                End If
        End Select

        ' Closing trace: with tboOrt empty and a PLZ range given, the string ends in "ADROrt IS
        ' NULL" and gets ") ". With both boxes filled it ends in "(ADRSperre=TRUE" and also gets
        ' ") ". With both empty it already ends in ")".
        If strWhereAusschluss.Length > 0 AndAlso Not strWhereAusschluss.EndsWith(")") Then

            ' Die Portion Ausschluss noch ein wenig "schließen"
            strWhereAusschluss += ") "
        End If

        ' Diese Teil dient als Eintrag in den Verwaltungsdatensatz für den Benutzer
        strSqlStringAusschluss.Append(strWhereAusschluss)

        ' Hier sind einige "und-Verknüpfungen" einzubauen:
        If lboLaender.SelectedItems.Count > 0 Then
            ' From here on, each optional filter is appended to both builders in the same order,
            ' after the closed base condition.
            strWherePart = GetWhereLaender()
            strSqlString.Append(strWherePart)
            strSqlStringAusschluss.Append(strWherePart)
        End If

        If lboBranchen.SelectedItems.Count > 0 Then
            strWherePart = GetWhereBranchen()
            strSqlString.Append(strWherePart)
            strSqlStringAusschluss.Append(strWherePart)
        End If


        ' Both queries get this condition, so the exclusion list keeps to the chosen categories.
        If lboAdressenkategorien.SelectedItems.Count > 0 Then
            ' Companies have no person categories, so the category condition is always built with
            ' False.
            strWherePart = GetWhereAdressenkategorien(False)
            strSqlString.Append(strWherePart)
            strSqlStringAusschluss.Append(strWherePart)
        End If

        If tboVonPLZ.TextLength > 0 Or tboBisPLZ.TextLength > 0 Then
            strWherePart = GetWherePLZ()
            strSqlString.Append(strWherePart)
            strSqlStringAusschluss.Append(strWherePart)
        End If

        If tboOrt.TextLength > 0 Then
            strWherePart = GetWhereOrt()
            strSqlString.Append(strWherePart)
            strSqlStringAusschluss.Append(strWherePart)
        End If

        ' Both queries share one ORDER BY string.
        Dim strOrderPart As String = GetOrderByString()
        strSqlString.Append(strOrderPart)
        strSqlStringAusschluss.Append(strOrderPart)

        ' The fields are assigned only after both strings are complete, so an exception earlier
        ' leaves their previous values in place.
        mSQL = strSqlString.ToString
        mSQLAusschluss = strSqlStringAusschluss.ToString
    End Sub

    ''' <summary>
    ''' Person variant: salutation, greeting and address come from the contact person's private
    ''' fields, and blocks on either the address or the person exclude a row.
    ''' </summary>
    Private Sub CompileSQLPrivat()

        Dim strSqlString As New StringBuilder
        Dim strSqlStringAusschluss As New StringBuilder
        Dim strWherePart As String
        Dim IsOderVerknuepfung As Boolean = False

        strSqlString.Append("SELECT DISTINCTROW 'PR' AS Typ, ")
        strSqlString.Append("'" & mMailingart & "' AS Mailingart, ")
        ' Empfänger_1 takes the female text box when KPGeschlecht is "w" (any case), otherwise the
        ' male one, followed by KPAnredeVor. Empfänger_2 puts KPTitel, when present, before first
        ' name, last name and KPParlament.
        strSqlString.Append("Trim(IIf(LCase([KPGeschlecht])='w','" & tboAnredeWeiblich.Text.Trim.Replace("'", "''") _
        & "','" & tboAnredeMaennlich.Text.Trim.Replace("'", "''") & "') & ' ' & [KPAnredeVor]) AS Empfänger_1, " _
        & " IIf(IsNull([KPTitel]),Trim([KPVorname] & ' ' & [KPNachname] & ' ' " _
        & " & [KPParlament]),[KPTitel] & ' ' & Trim([KPVorname] & ' ' & [KPNachname] " _
        & " & ' ' & [KPParlament])) AS Empfänger_2, " _
        & "  KPAnredeNach AS Empfänger_3, " _
        & " KPNachname, KPVorname, KPGeschlecht, ")

        ' Example: last name Meier, no first name, KPGeschlecht "w" gives "Meier, Frau". With
        ' first name Anna and title Dr. it gives "Meier, Anna, Dr.".
        strSqlString.Append("[KPNachname] & ', ' & IIf(IsNull([KPVorname]),IIf([KPGeschlecht]='w','Frau','Herr'),[KPVorname] " _
                            & "& IIf(IsNull([KPTitel]),'',', ' & [KpTitel])) AS Person, ")

        ' This opens an IIf whose female and male literals are appended further down. The
        ' exclusion SELECT built in between goes to the other builder and does not interrupt it.
        strSqlString.Append(" IIf(LCase([KPGeschlecht])='w','")
        'Anrede
        'name
        ' land
        ' plz_ort
        'straße_postfach
        ' ort
        'email
        strSqlStringAusschluss.Append("SELECT DISTINCTROW 'PR' As Typ, KPZähler, " _
                 & " IIf(LCase([KPGeschlecht])='w','Frau','Herr') AS Anrede, " _
                 & " Trim([KPTitel] & ' ' & Trim([KPVorname] & ' ' & [KPNachname] & ' ' & [KPParlament])) AS Person, " _
                 & " IIf(LCase([KPPrivatLand])='d' Or LCase([KPPrivatLand])='deutschland',Null,[KPPrivatLand])   As Land, " _
                 & " TRim([KPPrivatPlz] & ' ' & [KPPrivatOrt]) AS PLZ_Ort, " _
                 & " KPPrivatStraße, " _
                 & " KPPrivatOrt AS Ort, " _
                 & " KPSperre, KPPrivatEmail AS Email ")

        ' A trailing comma is dropped, so "Sehr geehrte Frau," becomes "Sehr geehrte Frau". An
        ' empty box falls back to the default text.
        If tboGrussformelWeiblich.TextLength > 0 Then
            If tboGrussformelWeiblich.Text.EndsWith(",") Then
                strSqlString.Append(tboGrussformelWeiblich.Text.Remove(tboGrussformelWeiblich.Text.Length - 1).Replace("'", "''"))
            Else
                strSqlString.Append(tboGrussformelWeiblich.Text.Replace("'", "''"))
            End If
        Else
            strSqlString.Append("Sehr geehrte Frau")
        End If
        ' This closes the female literal and opens the male one of the IIf.
        strSqlString.Append("' ,'")

        If tboGrussformelMaennlich.TextLength > 0 Then
            If tboGrussformelMaennlich.Text.EndsWith(",") Then
                strSqlString.Append(tboGrussformelMaennlich.Text.Remove(tboGrussformelMaennlich.Text.Length - 1).Replace("'", "''"))
            Else
                strSqlString.Append(tboGrussformelMaennlich.Text.Replace("'", "''"))
            End If
        Else
            strSqlString.Append("Sehr geehrter Herr")
        End If
        ' This closes the greeting IIf. The branches below complete the expression and name it
        ' Grussformel.
        strSqlString.Append("') ")

        ' Switch on KPFunktionstitelInGrussformel: 0 gives title plus surname, 1 gives
        ' KPAnredevorGrussformel, and 2 gives that plus surname. Laenge strips suffixes: "Schmidt
        ' jun." has 12 characters minus 5, so Left keeps "Schmidt". Titel prefers "Professor "
        ' over "Dr. ", giving e.g. "Sehr geehrte Frau Dr. Schmidt".
        If rbtErgaenzungNachname.Checked Then
            strSqlString.Append("&' ' &  Switch([KPFunktionstitelInGrussformel]=0,Trim([Titel] & '' & Left([KPNachname],[Laenge])), " _
             & " [KPFunktionstitelInGrussformel]=1,[KPAnredevorGrussformel], " _
             & " [KPFunktionstitelInGrussformel]=2,[KPAnredevorGrussformel] & Space(1) & [KPNachname]) AS Grussformel , " _
             & "IIf(InStr([KPNachname],' jr.')>0   Or InStr([KPNachname],' jun.')>0 Or InStr([KPNachname],' sen.')>0,True,False)  " _
             & "AS Jr, Len([KPNachname])-IIf(InStr([KPNachname],' jr.')>0,4, " _
             & " IIf(InStr([KPNachname],' jun.')>0 Or InStr([KPNachname],' sen.')>0,5,0))  AS Laenge , " _
             & "IIf(InStr([KPTitel],'Prof.')>0,'Professor ', " _
             & " IIf(InStr([KPTitel],'Dr.')>0,'Dr. ')) AS Titel , ")
        ElseIf rbtErgaenzungVorname.Checked Then
            ' The first-name variant appends KPVorname to the greeting.
            strSqlString.Append(" & ' ' & KPVorname AS Grussformel, ")
        End If

        If chkGrussformelPartner.Checked Then
            ' The partner greeting column is added only when the check box is set.
            strSqlString.Append(" KPPrivatPartnerGruss as Grussformel_Partner, ")
        End If

        strSqlString.Append("KPPrivatStraße AS Straße_Postfach, " _
         & " KPPrivatPLZ, [KPPrivatPlz] & ' ' & [KPPrivatOrt] AS PLZ_Ort, " _
          & " IIf(LCase([KPPrivatLand])='d' Or LCase([KPPrivatLand])='deutschland',Null,[KPPrivatLand])   AS Land, " _
         & " KPPrivatOrt AS Ort, ")

        ' ADRSperre is also selected so each row shows the address block.
        strSqlString.Append("ADRSuchbegriff, ADRNr, ADRSperre, ")

        strSqlString.Append("KPPrivatEmail As Email, TKontaktperson.KPPrivatTelefax as Fax, " _
         & " TKontaktperson.KPSperre, TKontaktperson.KPPrivatOrt, " _
         & " TKontaktperson.KPGeburtsdatum, KPZähler ")

        ' Teil 2: Der FROM-Teil
        ' Beziehung zwischen Kontakt und Adresse herstellen.
        If lboAdressenkategorien.SelectedItems.Count = 0 Then
            If lboPersonenkategorien.SelectedItems.Count = 0 Then
                strSqlString.Append(" FROM TAdresse INNER JOIN TKontaktperson ON TAdresse.ADRNr=TKontaktperson.KPADRNR ")
                strSqlStringAusschluss.Append(" FROM TAdresse INNER JOIN TKontaktperson ON TAdresse.ADRNr=TKontaktperson.KPADRNR ")
            Else
                strSqlString.Append(" FROM (TAdresse INNER JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr) " _
                 & " INNER JOIN TKontaktpersonSelektion ON TKontaktperson.KPZähler = " _
                 & " TKontaktpersonSelektion.KSKPZähler ")
                strSqlStringAusschluss.Append(" FROM (TAdresse INNER JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr) " _
                & " INNER JOIN TKontaktpersonSelektion ON TKontaktperson.KPZähler = " _
                & " TKontaktpersonSelektion.KSKPZähler ")
            End If
        Else
            ' Abfragenzugehörigkeit in Adressenkategorien.
            If lboPersonenkategorien.SelectedItems.Count = 0 Then
                strSqlString.Append(" FROM (TAdresse INNER JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr) INNER JOIN TAdresseKategorie ON TAdresse.ADRNr = TAdresseKategorie.AKADRNr ")
                strSqlStringAusschluss.Append(" FROM (TAdresse INNER JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr) INNER JOIN TAdresseKategorie ON TAdresse.ADRNr = TAdresseKategorie.AKADRNr ")

            Else
                strSqlString.Append(" FROM ((TAdresse INNER JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr) INNER JOIN TKontaktpersonSelektion ON TKontaktperson.KPZähler = TKontaktpersonSelektion.KSKPZähler) " _
                 & " INNER JOIN TAdresseKategorie ON TAdresse.ADRNr = TAdresseKategorie.AKADRNr ")
                strSqlStringAusschluss.Append(" FROM ((TAdresse INNER JOIN TKontaktperson ON TAdresse.ADRNr = TKontaktperson.KPADRNr) INNER JOIN TKontaktpersonSelektion ON TKontaktperson.KPZähler = TKontaktpersonSelektion.KSKPZähler) " _
                 & " INNER JOIN TAdresseKategorie ON TAdresse.ADRNr = TAdresseKategorie.AKADRNr ")
            End If
        End If

        ' Teil 3: Der WHERE-Teil
        ' Hier wird zuerst der "Standard-Teil" angeheftet.
        ' Der soll "oder" bedeuten
        strSqlString.Append("WHERE ((ADRSperre IS NULL OR ADRSperre =NO) AND (KPSperre IS NULL OR KPSperre=NO) ")

        ' Als Ausschlussbedingung aus beiden anderen Teilen
        ' muss dieser Teil parallel zum "oder" aufgebaut werden...
        strSqlStringAusschluss.Append("WHERE (ADRSperre = TRUE OR KPSPerre = TRUE ")


        ' Each branch adds the required private fields: street, PLZ and town for letters, fax for
        ' fax and e-mail for e-mail. The same fields are ORed as missing into the exclusion query.
        Select Case mMailingart
            Case mcSerienbrief
                strSqlString.Append("AND KPPrivatStraße Is Not Null AND " _
                         & " KPPrivatPLZ Is Not Null AND " _
                         & " KPPrivatOrt Is Not Null) ")
                strSqlStringAusschluss.Append(" OR KPPrivatStraße IS NULL OR KPPrivatPLZ IS NULL " _
                         & " OR KPPrivatOrt IS NULL) ")

            Case mcSerienfax
                strSqlString.Append("AND KPPrivatFAX IS NOT NULL) ")
                strSqlStringAusschluss.Append(" OR KPPrivatfax IS NULL) ")
            Case mcSerienemail
                strSqlString.Append("AND KPPrivatEmail IS NOT NULL) ")
                strSqlStringAusschluss.Append(" OR KPPrivatEmail IS NULL) ")
        End Select

        ' Hier sind einige "und-Verknüpfungen" einzubauen:
        If lboLaender.SelectedItems.Count > 0 Then
            strWherePart = GetWhereLaender()
            strSqlString.Append(strWherePart)
            strSqlStringAusschluss.Append(strWherePart)
        End If

        If lboBranchen.SelectedItems.Count > 0 Then
            strWherePart = GetWhereBranchen()
            strSqlString.Append(strWherePart)
            strSqlStringAusschluss.Append(strWherePart)
        End If

        If tboVonPLZ.TextLength > 0 Or tboBisPLZ.TextLength > 0 Then
            strWherePart = GetWherePLZ()
            strSqlString.Append(strWherePart)
            strSqlStringAusschluss.Append(strWherePart)
        End If

        If tboOrt.TextLength > 0 Then
            strWherePart = GetWhereOrt()
            strSqlString.Append(strWherePart)
            strSqlStringAusschluss.Append(strWherePart)
        End If

        ' Personenkategorien werden needeed, wobei die Zuweisungstabelle zu der Personenkategorie
        ' oder Adresskategorie oder auch beide mit dem Parameter 'IsOderVerknuepfung = True' 'angeschlossen' werden
        ' müssen.
        If lboAdressenkategorien.SelectedItems.Count > 0 AndAlso lboPersonenkategorien.SelectedItems.Count > 0 _
         AndAlso rbtVerknuepfungOder.Checked Then
            IsOderVerknuepfung = True
        End If

        If lboAdressenkategorien.SelectedItems.Count > 0 Then
            strWherePart = GetWhereAdressenkategorien(IsOderVerknuepfung)
            strSqlString.Append(strWherePart)
            strSqlStringAusschluss.Append(strWherePart)

        End If

        ' The person category condition is appended after the address categories, so the helpers
        ' see the same flag in a fixed order.
        If lboPersonenkategorien.SelectedItems.Count > 0 Then
            strWherePart = GetWherePersonenkategorien(IsOderVerknuepfung)
            strSqlString.Append(strWherePart)
            strSqlStringAusschluss.Append(strWherePart)
        End If

        ' Like the company query, both strings end with the same ORDER BY and are stored only once
        ' complete.
        Dim strOrderPart As String = GetOrderByString()
        strSqlString.Append(strOrderPart)
        strSqlStringAusschluss.Append(strOrderPart)

        mSQL = strSqlString.ToString
        mSQLAusschluss = strSqlStringAusschluss.ToString
    End Sub


#End Region

End Class
