-- A small set of sample data to try every job of the add-in.

INSERT INTO TBranche (BrnID, BrnBezeichnung) VALUES (1, 'Handel'), (2, 'Industrie'), (3, 'Dienstleistung');
INSERT INTO TLand (LdBezeichnung) VALUES ('Deutschland'), ('Österreich'), ('Schweiz');
INSERT INTO TKatAdresse (KtgNr, KtgBezeichnung) VALUES (1, 'Kunden'), (2, 'Lieferanten'), (3, 'Partner');
INSERT INTO TSelektion (SelNr, SelBez) VALUES (1, 'Newsletter'), (2, 'Weihnachtsgruß');

INSERT INTO TAdresse (ADRNr, ADRSuchbegriff, ADRFirma1, ADRFirma2, ADRStraße, ADRPlzStraße, ADRPostfach, ADRPLZPostfach, ADROrt, ADRLand, ADRVorwahl, ADRTelefax, ADREMail, ADRBranche, ADRBriefkopf, ADRSperre) VALUES
    (1, 'MUSTER', 'Muster GmbH', 'Zentrale', 'Hauptstraße 1', '10115', NULL, NULL, 'Berlin', 'Deutschland', '030', '1234567', 'einkauf@muster-gmbh.de', 1, 0, 0),
    (2, 'BEISPIEL', 'Beispiel AG', NULL, 'Industrieweg 5', '80333', '12 34 56', '80331', 'München', 'D', '089', '7654321', NULL, 2, 0, 0),
    (3, 'GESPERRT', 'Gesperrt KG', NULL, 'Domplatz 3', '50667', NULL, NULL, 'Köln', 'Deutschland', NULL, NULL, 'info@gesperrt-kg.de', 3, 0, -1),
    (4, 'ROSEN', 'Rosen OHG', NULL, 'Ringstraße 7', '1010', NULL, NULL, 'Wien', 'Österreich', NULL, NULL, 'vertrieb@rosen-ohg.at', 1, 0, 0),
    (5, 'NEUMANN', NULL, NULL, 'Gartenweg 2', '20095', NULL, NULL, 'Hamburg', 'Deutschland', NULL, NULL, NULL, NULL, 0, 0);

INSERT INTO TKontaktperson (KPZähler, KPADRNr, KPGeschlecht, KPTitel, KPVorname, KPNachname, KPAnredeVor, KPAnredevorGrussformel, KPFunktionstitelInGrussformel, KPAbteilung, KPEmail, KPPrivatStraße, KPPrivatPLZ, KPPrivatOrt, KPPrivatLand, KPPrivatEMail, KPSperre) VALUES
    (1, 1, 'w', 'Dr.', 'Anna', 'Schmidt', NULL, NULL, 0, 'Einkauf', 'anna.schmidt@muster-gmbh.de', 'Lindenallee 4', '10117', 'Berlin', 'Deutschland', 'anna@schmidt-privat.de', 0),
    (2, 1, 'm', NULL, 'Peter', 'Müller', NULL, 'Direktor', 2, 'Geschäftsleitung', 'peter.mueller@muster-gmbh.de', NULL, NULL, NULL, NULL, NULL, 0),
    (3, 2, 'w', 'Prof.', 'Julia', 'Weber', NULL, NULL, 0, NULL, 'julia.weber@beispiel-ag.de', 'Seestraße 9', '80335', 'München', 'D', 'julia.weber@web.example', 0),
    (4, 2, 'm', NULL, 'Thomas', 'Becker', NULL, NULL, 0, 'Lager', NULL, NULL, NULL, NULL, NULL, NULL, 0),
    (5, 2, 'm', NULL, 'Klaus', 'Fischer jun.', NULL, NULL, 0, 'Vertrieb', 'k.fischer@beispiel', NULL, NULL, NULL, NULL, NULL, 0),
    (6, 1, 'w', NULL, 'Maria', 'Hoffmann', NULL, NULL, 0, NULL, 'maria.hoffmann@muster-gmbh.de', NULL, NULL, NULL, NULL, NULL, -1),
    (7, 4, 'w', NULL, 'Sabine', 'Wagner', NULL, NULL, 0, NULL, 'office@rosen-ohg.at', NULL, NULL, NULL, NULL, NULL, 0),
    (8, 4, 'm', NULL, 'Stefan', 'Wagner', NULL, NULL, 0, NULL, 'office@rosen-ohg.at', NULL, NULL, NULL, NULL, NULL, 0),
    (9, 3, 'm', NULL, 'Karl', 'Klein', NULL, NULL, 0, NULL, 'k.klein@gesperrt-kg.de', NULL, NULL, NULL, NULL, NULL, 0),
    (10, 5, 'w', NULL, 'Eva', 'Neumann', NULL, NULL, 0, NULL, NULL, 'Gartenweg 2', '20095', 'Hamburg', 'Deutschland', 'eva.neumann@mail.example', 0);

INSERT INTO TAdresseKategorie (AKADRNr, AKKTGNr) VALUES (1, 1), (2, 2), (3, 1), (4, 1), (4, 3);
INSERT INTO TKontaktpersonSelektion (KSKPZähler, KSSELNr) VALUES (1, 1), (2, 1), (2, 2), (3, 2), (7, 1), (10, 2);
