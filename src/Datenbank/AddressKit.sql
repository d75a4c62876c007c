-- The tables of an AddressKit database with the columns that the add-in's SQL names.
-- Yes/No fields hold -1 (Ja) and 0 (Nein), as Access stores them.

CREATE TABLE TAdresse (
    ADRNr INTEGER PRIMARY KEY AUTOINCREMENT,
    ADRSuchbegriff TEXT,
    ADRFirma1 TEXT,
    ADRFirma2 TEXT,
    ADRFirma3 TEXT,
    ADRStraße TEXT,
    ADRPlzStraße TEXT,
    ADRPostfach TEXT,
    ADRPLZPostfach TEXT,
    ADROrt TEXT,
    ADRLand TEXT,
    ADRVorwahl TEXT,
    ADRTelefax TEXT,
    ADREMail TEXT,
    ADRBranche INTEGER,
    ADRBriefkopf INTEGER NOT NULL DEFAULT 0,
    ADRSperre INTEGER NOT NULL DEFAULT 0
);

CREATE TABLE TKontaktperson (
    KPZähler INTEGER PRIMARY KEY AUTOINCREMENT,
    KPADRNr INTEGER NOT NULL REFERENCES TAdresse (ADRNr),
    KPGeschlecht TEXT,
    KPTitel TEXT,
    KPVorname TEXT,
    KPNachname TEXT,
    KPParlament TEXT,
    KPAnredeVor TEXT,
    KPAnredeNach TEXT,
    KPAnredevorGrussformel TEXT,
    KPFunktionstitelInGrussformel INTEGER NOT NULL DEFAULT 0,
    KPAbteilung TEXT,
    KPTelefax TEXT,
    KPEmail TEXT,
    KPPrivatStraße TEXT,
    KPPrivatPLZ TEXT,
    KPPrivatOrt TEXT,
    KPPrivatLand TEXT,
    KPPrivatTelefax TEXT,
    KPPrivatFax TEXT,
    KPPrivatEMail TEXT,
    KPPrivatPartnerGruss TEXT,
    KPGeburtsdatum DATETIME,
    KPSperre INTEGER NOT NULL DEFAULT 0
);

CREATE TABLE TKatAdresse (
    KtgNr INTEGER PRIMARY KEY AUTOINCREMENT,
    KtgBezeichnung TEXT NOT NULL
);

CREATE TABLE TAdresseKategorie (
    AKADRNr INTEGER NOT NULL REFERENCES TAdresse (ADRNr),
    AKKTGNr INTEGER NOT NULL REFERENCES TKatAdresse (KtgNr),
    PRIMARY KEY (AKADRNr, AKKTGNr)
);

CREATE TABLE TSelektion (
    SelNr INTEGER PRIMARY KEY AUTOINCREMENT,
    SelBez TEXT NOT NULL
);

CREATE TABLE TKontaktpersonSelektion (
    KSKPZähler INTEGER NOT NULL REFERENCES TKontaktperson (KPZähler),
    KSSELNr INTEGER NOT NULL REFERENCES TSelektion (SelNr),
    PRIMARY KEY (KSKPZähler, KSSELNr)
);

CREATE TABLE TLand (
    LdBezeichnung TEXT PRIMARY KEY
);

CREATE TABLE TBranche (
    BrnID INTEGER PRIMARY KEY AUTOINCREMENT,
    BrnBezeichnung TEXT NOT NULL
);

CREATE TABLE TSerienbrief (
    SbID INTEGER PRIMARY KEY AUTOINCREMENT,
    SbBezeichnung TEXT NOT NULL,
    SbBeschreibung TEXT,
    SbMailingart TEXT,
    SbAdressenart TEXT,
    SbSQL TEXT,
    SbSQLAusschluss TEXT,
    SbDDE INTEGER NOT NULL DEFAULT 0,
    SbErfassungDatum DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
    SbErfassungUser TEXT
);
