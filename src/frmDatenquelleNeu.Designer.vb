Partial Class frmDatenquelleNeu
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatenquelleNeu))
        Me.flp_bar = New System.Windows.Forms.FlowLayoutPanel()
        Me.b_1 = New System.Windows.Forms.Button()
        Me.il_bar = New System.Windows.Forms.ImageList(Me.components)
        Me.b_2 = New System.Windows.Forms.Button()
        Me.b_3 = New System.Windows.Forms.Button()
        Me.b_4 = New System.Windows.Forms.Button()
        Me.b_5 = New System.Windows.Forms.Button()
        Me.b_6 = New System.Windows.Forms.Button()
        Me.b_7 = New System.Windows.Forms.Button()
        Me.p_1 = New System.Windows.Forms.Panel()
        Me.gboAnrede = New System.Windows.Forms.GroupBox()
        Me.rbtPersoenlich = New System.Windows.Forms.RadioButton()
        Me.rbtGeschaeftlich = New System.Windows.Forms.RadioButton()
        Me.gboEmpfaenger = New System.Windows.Forms.GroupBox()
        Me.rbtPrivat = New System.Windows.Forms.RadioButton()
        Me.rbtPersonFirma = New System.Windows.Forms.RadioButton()
        Me.rbtFirma = New System.Windows.Forms.RadioButton()
        Me.rbtnFirmaPerson = New System.Windows.Forms.RadioButton()
        Me.gboMailingart = New System.Windows.Forms.GroupBox()
        Me.rbtSerienemail = New System.Windows.Forms.RadioButton()
        Me.rbtSerienfax = New System.Windows.Forms.RadioButton()
        Me.rbtSerienbrief = New System.Windows.Forms.RadioButton()
        Me.lblCaptionMailingart = New System.Windows.Forms.Label()
        Me.btnWeiter = New System.Windows.Forms.Button()
        Me.btnZurueck = New System.Windows.Forms.Button()
        Me.p_2 = New System.Windows.Forms.Panel()
        Me.lblAdressenkategorien = New System.Windows.Forms.Label()
        Me.lboAdressenkategorien = New System.Windows.Forms.ListBox()
        Me.lblCaptionAdressenkategorien = New System.Windows.Forms.Label()
        Me.p_3 = New System.Windows.Forms.Panel()
        Me.lblPersonenkategorien = New System.Windows.Forms.Label()
        Me.lboPersonenkategorien = New System.Windows.Forms.ListBox()
        Me.lblCaptionPersonenkategorien = New System.Windows.Forms.Label()
        Me.p_6 = New System.Windows.Forms.Panel()
        Me.lblCaptioWeitereAngaben = New System.Windows.Forms.Label()
        Me.gboVerknüpfungsart = New System.Windows.Forms.GroupBox()
        Me.rbtVerknuepfungUnd = New System.Windows.Forms.RadioButton()
        Me.rbtVerknuepfungOder = New System.Windows.Forms.RadioButton()
        Me.tboHinweisVerknuepfung = New System.Windows.Forms.TextBox()
        Me.tboAbteilung = New System.Windows.Forms.TextBox()
        Me.lblAbteilung = New System.Windows.Forms.Label()
        Me.gboSortierung = New System.Windows.Forms.GroupBox()
        Me.rbtSortSuchbegriff = New System.Windows.Forms.RadioButton()
        Me.rbtSortFirmenname = New System.Windows.Forms.RadioButton()
        Me.rbtSortNachname = New System.Windows.Forms.RadioButton()
        Me.rbtSortLandPLZ = New System.Windows.Forms.RadioButton()
        Me.p_5 = New System.Windows.Forms.Panel()
        Me.btnStandardMusteradresse = New System.Windows.Forms.Button()
        Me.btnAnzeigenMusteradresse = New System.Windows.Forms.Button()
        Me.tboMusterAnredeFirmen = New System.Windows.Forms.TextBox()
        Me.lblMusterAnredeFirma = New System.Windows.Forms.Label()
        Me.tboMusterAnredeHerren = New System.Windows.Forms.TextBox()
        Me.lblMusterAnredeMaennlich = New System.Windows.Forms.Label()
        Me.tboHInweisGrussformel = New System.Windows.Forms.TextBox()
        Me.tblHinweisGrussformel = New System.Windows.Forms.Label()
        Me.tboMusterAnredeDamen = New System.Windows.Forms.TextBox()
        Me.lblMusterAnredeWeiblich = New System.Windows.Forms.Label()
        Me.chkGrussformelPartner = New System.Windows.Forms.CheckBox()
        Me.gboGrussformelErgaenzung = New System.Windows.Forms.GroupBox()
        Me.rbtErgaenzungVorname = New System.Windows.Forms.RadioButton()
        Me.rbtErgaenzungNachname = New System.Windows.Forms.RadioButton()
        Me.rbtErgaenzungKeine = New System.Windows.Forms.RadioButton()
        Me.gboGrussformel = New System.Windows.Forms.GroupBox()
        Me.tboGrussformelNeutral = New System.Windows.Forms.TextBox()
        Me.lblGrussformelNeutral = New System.Windows.Forms.Label()
        Me.tboGrussformelMaennlich = New System.Windows.Forms.TextBox()
        Me.lblGrussformelMaennlich = New System.Windows.Forms.Label()
        Me.tboGrussformelWeiblich = New System.Windows.Forms.TextBox()
        Me.lblGrussformelWeiblich = New System.Windows.Forms.Label()
        Me.gboAnredeform = New System.Windows.Forms.GroupBox()
        Me.tboAnredeMaennlich = New System.Windows.Forms.TextBox()
        Me.lblAnredeMaennlich = New System.Windows.Forms.Label()
        Me.tboAnredeWeiblich = New System.Windows.Forms.TextBox()
        Me.lblAnredeWeiblich = New System.Windows.Forms.Label()
        Me.lblAnredeformen = New System.Windows.Forms.Label()
        Me.btnAbbrechen = New System.Windows.Forms.Button()
        Me.p_4 = New System.Windows.Forms.Panel()
        Me.tboOrt = New System.Windows.Forms.TextBox()
        Me.lblOrt = New System.Windows.Forms.Label()
        Me.tboBisPLZ = New System.Windows.Forms.TextBox()
        Me.lblBisPLZ = New System.Windows.Forms.Label()
        Me.tboVonPLZ = New System.Windows.Forms.TextBox()
        Me.lblVonPLZ = New System.Windows.Forms.Label()
        Me.lblCaptionWeitereKriterien = New System.Windows.Forms.Label()
        Me.lboBranchen = New System.Windows.Forms.ListBox()
        Me.lblBranchen = New System.Windows.Forms.Label()
        Me.lboLaender = New System.Windows.Forms.ListBox()
        Me.lblLaender = New System.Windows.Forms.Label()
        Me.p_7 = New System.Windows.Forms.Panel()
        Me.tboDatenquelleBeschreibung = New System.Windows.Forms.TextBox()
        Me.lblDatenquelleBeschreibung = New System.Windows.Forms.Label()
        Me.tboDatenquelleName = New System.Windows.Forms.TextBox()
        Me.lblDatenquelleName = New System.Windows.Forms.Label()
        Me.lblCaptionSpeichern = New System.Windows.Forms.Label()
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.flp_bar.SuspendLayout()
        Me.p_1.SuspendLayout()
        Me.gboAnrede.SuspendLayout()
        Me.gboEmpfaenger.SuspendLayout()
        Me.gboMailingart.SuspendLayout()
        Me.p_2.SuspendLayout()
        Me.p_3.SuspendLayout()
        Me.p_6.SuspendLayout()
        Me.gboVerknüpfungsart.SuspendLayout()
        Me.gboSortierung.SuspendLayout()
        Me.p_5.SuspendLayout()
        Me.gboGrussformelErgaenzung.SuspendLayout()
        Me.gboGrussformel.SuspendLayout()
        Me.gboAnredeform.SuspendLayout()
        Me.p_4.SuspendLayout()
        Me.p_7.SuspendLayout()
        Me.SuspendLayout()
        '
        'flp_bar
        '
        Me.flp_bar.BackColor = System.Drawing.Color.White
        Me.flp_bar.Controls.Add(Me.b_1)
        Me.flp_bar.Controls.Add(Me.b_2)
        Me.flp_bar.Controls.Add(Me.b_3)
        Me.flp_bar.Controls.Add(Me.b_4)
        Me.flp_bar.Controls.Add(Me.b_5)
        Me.flp_bar.Controls.Add(Me.b_6)
        Me.flp_bar.Controls.Add(Me.b_7)
        Me.flp_bar.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flp_bar.Location = New System.Drawing.Point(9, 9)
        Me.flp_bar.Margin = New System.Windows.Forms.Padding(0)
        Me.flp_bar.Name = "flp_bar"
        Me.flp_bar.Size = New System.Drawing.Size(106, 497)
        Me.flp_bar.TabIndex = 0
        Me.flp_bar.WrapContents = False
        '
        'b_1
        '
        Me.b_1.BackColor = System.Drawing.Color.LightBlue
        Me.b_1.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.b_1.FlatAppearance.CheckedBackColor = System.Drawing.Color.PowderBlue
        Me.b_1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b_1.ImageIndex = 6
        Me.b_1.ImageList = Me.il_bar
        Me.b_1.Location = New System.Drawing.Point(3, 3)
        Me.b_1.Name = "b_1"
        Me.b_1.Size = New System.Drawing.Size(100, 65)
        Me.b_1.TabIndex = 0
        Me.b_1.Text = "Mailingart"
        Me.b_1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.b_1.UseVisualStyleBackColor = False
        '
        'il_bar
        '
        Me.il_bar.ImageStream = CType(resources.GetObject("il_bar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.il_bar.TransparentColor = System.Drawing.Color.Transparent
        Me.il_bar.Images.SetKeyName(0, "")
        Me.il_bar.Images.SetKeyName(1, "")
        Me.il_bar.Images.SetKeyName(2, "")
        Me.il_bar.Images.SetKeyName(3, "")
        Me.il_bar.Images.SetKeyName(4, "")
        Me.il_bar.Images.SetKeyName(5, "")
        Me.il_bar.Images.SetKeyName(6, "")
        Me.il_bar.Images.SetKeyName(7, "textdoc.ico")
        '
        'b_2
        '
        Me.b_2.Enabled = False
        Me.b_2.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.b_2.FlatAppearance.CheckedBackColor = System.Drawing.Color.PowderBlue
        Me.b_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b_2.ImageIndex = 0
        Me.b_2.ImageList = Me.il_bar
        Me.b_2.Location = New System.Drawing.Point(3, 74)
        Me.b_2.Name = "b_2"
        Me.b_2.Size = New System.Drawing.Size(100, 65)
        Me.b_2.TabIndex = 1
        Me.b_2.Text = "Adressenkategorien"
        Me.b_2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.b_2.UseVisualStyleBackColor = True
        '
        'b_3
        '
        Me.b_3.Enabled = False
        Me.b_3.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.b_3.FlatAppearance.CheckedBackColor = System.Drawing.Color.PowderBlue
        Me.b_3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b_3.ImageIndex = 1
        Me.b_3.ImageList = Me.il_bar
        Me.b_3.Location = New System.Drawing.Point(3, 145)
        Me.b_3.Name = "b_3"
        Me.b_3.Size = New System.Drawing.Size(100, 65)
        Me.b_3.TabIndex = 2
        Me.b_3.Text = "Personenkategorien"
        Me.b_3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.b_3.UseVisualStyleBackColor = True
        '
        'b_4
        '
        Me.b_4.Enabled = False
        Me.b_4.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.b_4.FlatAppearance.CheckedBackColor = System.Drawing.Color.PowderBlue
        Me.b_4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b_4.ImageIndex = 3
        Me.b_4.ImageList = Me.il_bar
        Me.b_4.Location = New System.Drawing.Point(3, 216)
        Me.b_4.Name = "b_4"
        Me.b_4.Size = New System.Drawing.Size(100, 65)
        Me.b_4.TabIndex = 3
        Me.b_4.Text = "Weitere Kriterien"
        Me.b_4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.b_4.UseVisualStyleBackColor = True
        '
        'b_5
        '
        Me.b_5.Enabled = False
        Me.b_5.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.b_5.FlatAppearance.CheckedBackColor = System.Drawing.Color.PowderBlue
        Me.b_5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b_5.ImageIndex = 5
        Me.b_5.ImageList = Me.il_bar
        Me.b_5.Location = New System.Drawing.Point(3, 287)
        Me.b_5.Name = "b_5"
        Me.b_5.Size = New System.Drawing.Size(100, 65)
        Me.b_5.TabIndex = 4
        Me.b_5.Text = "Anredeformen"
        Me.b_5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.b_5.UseVisualStyleBackColor = True
        '
        'b_6
        '
        Me.b_6.Enabled = False
        Me.b_6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b_6.ImageIndex = 4
        Me.b_6.ImageList = Me.il_bar
        Me.b_6.Location = New System.Drawing.Point(3, 358)
        Me.b_6.Name = "b_6"
        Me.b_6.Size = New System.Drawing.Size(100, 65)
        Me.b_6.TabIndex = 5
        Me.b_6.Text = "Weitere Angaben"
        Me.b_6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.b_6.UseVisualStyleBackColor = True
        '
        'b_7
        '
        Me.b_7.Enabled = False
        Me.b_7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b_7.ImageIndex = 7
        Me.b_7.ImageList = Me.il_bar
        Me.b_7.Location = New System.Drawing.Point(3, 429)
        Me.b_7.Name = "b_7"
        Me.b_7.Size = New System.Drawing.Size(100, 65)
        Me.b_7.TabIndex = 1
        Me.b_7.Text = "Speichern"
        Me.b_7.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.b_7.UseVisualStyleBackColor = True
        '
        'p_1
        '
        Me.p_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_1.Controls.Add(Me.gboAnrede)
        Me.p_1.Controls.Add(Me.gboEmpfaenger)
        Me.p_1.Controls.Add(Me.gboMailingart)
        Me.p_1.Controls.Add(Me.lblCaptionMailingart)
        Me.p_1.Location = New System.Drawing.Point(119, 12)
        Me.p_1.Name = "p_1"
        Me.p_1.Size = New System.Drawing.Size(515, 436)
        Me.p_1.TabIndex = 1
        '
        'gboAnrede
        '
        Me.gboAnrede.Controls.Add(Me.rbtPersoenlich)
        Me.gboAnrede.Controls.Add(Me.rbtGeschaeftlich)
        Me.gboAnrede.Enabled = False
        Me.gboAnrede.Location = New System.Drawing.Point(13, 280)
        Me.gboAnrede.Name = "gboAnrede"
        Me.gboAnrede.Size = New System.Drawing.Size(335, 66)
        Me.gboAnrede.TabIndex = 4
        Me.gboAnrede.TabStop = False
        Me.gboAnrede.Text = "Art der Anrede"
        '
        'rbtPersoenlich
        '
        Me.rbtPersoenlich.AutoSize = True
        Me.rbtPersoenlich.Location = New System.Drawing.Point(17, 43)
        Me.rbtPersoenlich.Name = "rbtPersoenlich"
        Me.rbtPersoenlich.Size = New System.Drawing.Size(74, 17)
        Me.rbtPersoenlich.TabIndex = 1
        Me.rbtPersoenlich.TabStop = True
        Me.rbtPersoenlich.Text = "Persönlich"
        Me.rbtPersoenlich.UseVisualStyleBackColor = True
        '
        'rbtGeschaeftlich
        '
        Me.rbtGeschaeftlich.AutoSize = True
        Me.rbtGeschaeftlich.Checked = True
        Me.rbtGeschaeftlich.Location = New System.Drawing.Point(17, 19)
        Me.rbtGeschaeftlich.Name = "rbtGeschaeftlich"
        Me.rbtGeschaeftlich.Size = New System.Drawing.Size(84, 17)
        Me.rbtGeschaeftlich.TabIndex = 0
        Me.rbtGeschaeftlich.TabStop = True
        Me.rbtGeschaeftlich.Text = "Geschäftlich"
        Me.rbtGeschaeftlich.UseVisualStyleBackColor = True
        '
        'gboEmpfaenger
        '
        Me.gboEmpfaenger.Controls.Add(Me.rbtPrivat)
        Me.gboEmpfaenger.Controls.Add(Me.rbtPersonFirma)
        Me.gboEmpfaenger.Controls.Add(Me.rbtFirma)
        Me.gboEmpfaenger.Controls.Add(Me.rbtnFirmaPerson)
        Me.gboEmpfaenger.Location = New System.Drawing.Point(13, 146)
        Me.gboEmpfaenger.Name = "gboEmpfaenger"
        Me.gboEmpfaenger.Size = New System.Drawing.Size(335, 118)
        Me.gboEmpfaenger.TabIndex = 2
        Me.gboEmpfaenger.TabStop = False
        Me.gboEmpfaenger.Text = "Empfänger"
        '
        'rbtPrivat
        '
        Me.rbtPrivat.AutoSize = True
        Me.rbtPrivat.Location = New System.Drawing.Point(17, 92)
        Me.rbtPrivat.Name = "rbtPrivat"
        Me.rbtPrivat.Size = New System.Drawing.Size(116, 17)
        Me.rbtPrivat.TabIndex = 3
        Me.rbtPrivat.TabStop = True
        Me.rbtPrivat.Text = "Nur Privatpersonen"
        Me.rbtPrivat.UseVisualStyleBackColor = True
        '
        'rbtPersonFirma
        '
        Me.rbtPersonFirma.AutoSize = True
        Me.rbtPersonFirma.Location = New System.Drawing.Point(17, 68)
        Me.rbtPersonFirma.Name = "rbtPersonFirma"
        Me.rbtPersonFirma.Size = New System.Drawing.Size(171, 17)
        Me.rbtPersonFirma.TabIndex = 2
        Me.rbtPersonFirma.Text = "Nur Kontaktpersonen in Firmen"
        Me.rbtPersonFirma.UseVisualStyleBackColor = True
        '
        'rbtFirma
        '
        Me.rbtFirma.AutoSize = True
        Me.rbtFirma.Location = New System.Drawing.Point(17, 44)
        Me.rbtFirma.Name = "rbtFirma"
        Me.rbtFirma.Size = New System.Drawing.Size(76, 17)
        Me.rbtFirma.TabIndex = 1
        Me.rbtFirma.Text = "Nur Firmen"
        Me.rbtFirma.UseVisualStyleBackColor = True
        '
        'rbtnFirmaPerson
        '
        Me.rbtnFirmaPerson.AutoSize = True
        Me.rbtnFirmaPerson.Checked = True
        Me.rbtnFirmaPerson.Location = New System.Drawing.Point(17, 20)
        Me.rbtnFirmaPerson.Name = "rbtnFirmaPerson"
        Me.rbtnFirmaPerson.Size = New System.Drawing.Size(161, 17)
        Me.rbtnFirmaPerson.TabIndex = 0
        Me.rbtnFirmaPerson.TabStop = True
        Me.rbtnFirmaPerson.Text = "Firmen und Kontaktpersonen"
        Me.rbtnFirmaPerson.UseVisualStyleBackColor = True
        '
        'gboMailingart
        '
        Me.gboMailingart.Controls.Add(Me.rbtSerienemail)
        Me.gboMailingart.Controls.Add(Me.rbtSerienfax)
        Me.gboMailingart.Controls.Add(Me.rbtSerienbrief)
        Me.gboMailingart.Location = New System.Drawing.Point(13, 37)
        Me.gboMailingart.Name = "gboMailingart"
        Me.gboMailingart.Size = New System.Drawing.Size(335, 94)
        Me.gboMailingart.TabIndex = 1
        Me.gboMailingart.TabStop = False
        Me.gboMailingart.Text = "Mailingart"
        '
        'rbtSerienemail
        '
        Me.rbtSerienemail.AutoSize = True
        Me.rbtSerienemail.Checked = True
        Me.rbtSerienemail.Location = New System.Drawing.Point(17, 68)
        Me.rbtSerienemail.Name = "rbtSerienemail"
        Me.rbtSerienemail.Size = New System.Drawing.Size(83, 17)
        Me.rbtSerienemail.TabIndex = 2
        Me.rbtSerienemail.TabStop = True
        Me.rbtSerienemail.Text = "Serien-Email"
        Me.rbtSerienemail.UseVisualStyleBackColor = True
        '
        'rbtSerienfax
        '
        Me.rbtSerienfax.AutoSize = True
        Me.rbtSerienfax.Enabled = False
        Me.rbtSerienfax.Location = New System.Drawing.Point(17, 44)
        Me.rbtSerienfax.Name = "rbtSerienfax"
        Me.rbtSerienfax.Size = New System.Drawing.Size(69, 17)
        Me.rbtSerienfax.TabIndex = 1
        Me.rbtSerienfax.Text = "Serienfax"
        Me.rbtSerienfax.UseVisualStyleBackColor = True
        '
        'rbtSerienbrief
        '
        Me.rbtSerienbrief.AutoSize = True
        Me.rbtSerienbrief.Enabled = False
        Me.rbtSerienbrief.Location = New System.Drawing.Point(17, 20)
        Me.rbtSerienbrief.Name = "rbtSerienbrief"
        Me.rbtSerienbrief.Size = New System.Drawing.Size(75, 17)
        Me.rbtSerienbrief.TabIndex = 0
        Me.rbtSerienbrief.Text = "Serienbrief"
        Me.rbtSerienbrief.UseVisualStyleBackColor = True
        '
        'lblCaptionMailingart
        '
        Me.lblCaptionMailingart.BackColor = System.Drawing.Color.Gainsboro
        Me.lblCaptionMailingart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCaptionMailingart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaptionMailingart.Location = New System.Drawing.Point(-1, -1)
        Me.lblCaptionMailingart.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCaptionMailingart.Name = "lblCaptionMailingart"
        Me.lblCaptionMailingart.Size = New System.Drawing.Size(515, 26)
        Me.lblCaptionMailingart.TabIndex = 0
        Me.lblCaptionMailingart.Text = "Mailingart und Empfänger"
        Me.lblCaptionMailingart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnWeiter
        '
        Me.btnWeiter.Location = New System.Drawing.Point(396, 472)
        Me.btnWeiter.Name = "btnWeiter"
        Me.btnWeiter.Size = New System.Drawing.Size(100, 25)
        Me.btnWeiter.TabIndex = 3
        Me.btnWeiter.Text = "&Weiter >"
        Me.btnWeiter.UseVisualStyleBackColor = True
        '
        'btnZurueck
        '
        Me.btnZurueck.Enabled = False
        Me.btnZurueck.Location = New System.Drawing.Point(281, 472)
        Me.btnZurueck.Name = "btnZurueck"
        Me.btnZurueck.Size = New System.Drawing.Size(100, 25)
        Me.btnZurueck.TabIndex = 4
        Me.btnZurueck.Text = "< &Zurück"
        Me.btnZurueck.UseVisualStyleBackColor = True
        '
        'p_2
        '
        Me.p_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_2.Controls.Add(Me.lblAdressenkategorien)
        Me.p_2.Controls.Add(Me.lboAdressenkategorien)
        Me.p_2.Controls.Add(Me.lblCaptionAdressenkategorien)
        Me.p_2.Location = New System.Drawing.Point(119, 12)
        Me.p_2.Name = "p_2"
        Me.p_2.Size = New System.Drawing.Size(515, 436)
        Me.p_2.TabIndex = 6
        '
        'lblAdressenkategorien
        '
        Me.lblAdressenkategorien.AutoSize = True
        Me.lblAdressenkategorien.Location = New System.Drawing.Point(15, 33)
        Me.lblAdressenkategorien.Name = "lblAdressenkategorien"
        Me.lblAdressenkategorien.Size = New System.Drawing.Size(284, 13)
        Me.lblAdressenkategorien.TabIndex = 2
        Me.lblAdressenkategorien.Text = "Welche Adressenkategorien sollen berücksichtigt werden?"
        '
        'lboAdressenkategorien
        '
        Me.lboAdressenkategorien.FormattingEnabled = True
        Me.lboAdressenkategorien.Location = New System.Drawing.Point(14, 50)
        Me.lboAdressenkategorien.Name = "lboAdressenkategorien"
        Me.lboAdressenkategorien.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lboAdressenkategorien.Size = New System.Drawing.Size(455, 329)
        Me.lboAdressenkategorien.TabIndex = 1
        '
        'lblCaptionAdressenkategorien
        '
        Me.lblCaptionAdressenkategorien.BackColor = System.Drawing.Color.Gainsboro
        Me.lblCaptionAdressenkategorien.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCaptionAdressenkategorien.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaptionAdressenkategorien.Location = New System.Drawing.Point(-1, -1)
        Me.lblCaptionAdressenkategorien.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCaptionAdressenkategorien.Name = "lblCaptionAdressenkategorien"
        Me.lblCaptionAdressenkategorien.Size = New System.Drawing.Size(515, 26)
        Me.lblCaptionAdressenkategorien.TabIndex = 0
        Me.lblCaptionAdressenkategorien.Text = "Adressenkategorien"
        Me.lblCaptionAdressenkategorien.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'p_3
        '
        Me.p_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_3.Controls.Add(Me.lblPersonenkategorien)
        Me.p_3.Controls.Add(Me.lboPersonenkategorien)
        Me.p_3.Controls.Add(Me.lblCaptionPersonenkategorien)
        Me.p_3.Location = New System.Drawing.Point(119, 12)
        Me.p_3.Name = "p_3"
        Me.p_3.Size = New System.Drawing.Size(515, 436)
        Me.p_3.TabIndex = 7
        '
        'lblPersonenkategorien
        '
        Me.lblPersonenkategorien.AutoSize = True
        Me.lblPersonenkategorien.Location = New System.Drawing.Point(15, 33)
        Me.lblPersonenkategorien.Name = "lblPersonenkategorien"
        Me.lblPersonenkategorien.Size = New System.Drawing.Size(285, 13)
        Me.lblPersonenkategorien.TabIndex = 4
        Me.lblPersonenkategorien.Text = "Welche Personenkategorien sollen berücksichtigt werden?"
        '
        'lboPersonenkategorien
        '
        Me.lboPersonenkategorien.FormattingEnabled = True
        Me.lboPersonenkategorien.Location = New System.Drawing.Point(14, 50)
        Me.lboPersonenkategorien.Name = "lboPersonenkategorien"
        Me.lboPersonenkategorien.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lboPersonenkategorien.Size = New System.Drawing.Size(455, 329)
        Me.lboPersonenkategorien.TabIndex = 3
        '
        'lblCaptionPersonenkategorien
        '
        Me.lblCaptionPersonenkategorien.BackColor = System.Drawing.Color.Gainsboro
        Me.lblCaptionPersonenkategorien.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCaptionPersonenkategorien.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaptionPersonenkategorien.Location = New System.Drawing.Point(-1, -1)
        Me.lblCaptionPersonenkategorien.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCaptionPersonenkategorien.Name = "lblCaptionPersonenkategorien"
        Me.lblCaptionPersonenkategorien.Size = New System.Drawing.Size(515, 26)
        Me.lblCaptionPersonenkategorien.TabIndex = 0
        Me.lblCaptionPersonenkategorien.Text = "Personenkategorien"
        Me.lblCaptionPersonenkategorien.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'p_6
        '
        Me.p_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_6.Controls.Add(Me.lblCaptioWeitereAngaben)
        Me.p_6.Controls.Add(Me.gboVerknüpfungsart)
        Me.p_6.Controls.Add(Me.tboHinweisVerknuepfung)
        Me.p_6.Controls.Add(Me.tboAbteilung)
        Me.p_6.Controls.Add(Me.lblAbteilung)
        Me.p_6.Controls.Add(Me.gboSortierung)
        Me.p_6.Location = New System.Drawing.Point(119, 12)
        Me.p_6.Name = "p_6"
        Me.p_6.Size = New System.Drawing.Size(515, 436)
        Me.p_6.TabIndex = 8
        '
        'lblCaptioWeitereAngaben
        '
        Me.lblCaptioWeitereAngaben.BackColor = System.Drawing.Color.Gainsboro
        Me.lblCaptioWeitereAngaben.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCaptioWeitereAngaben.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaptioWeitereAngaben.Location = New System.Drawing.Point(-1, -1)
        Me.lblCaptioWeitereAngaben.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCaptioWeitereAngaben.Name = "lblCaptioWeitereAngaben"
        Me.lblCaptioWeitereAngaben.Size = New System.Drawing.Size(515, 26)
        Me.lblCaptioWeitereAngaben.TabIndex = 0
        Me.lblCaptioWeitereAngaben.Text = "Weitere Angaben"
        Me.lblCaptioWeitereAngaben.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gboVerknüpfungsart
        '
        Me.gboVerknüpfungsart.Controls.Add(Me.rbtVerknuepfungUnd)
        Me.gboVerknüpfungsart.Controls.Add(Me.rbtVerknuepfungOder)
        Me.gboVerknüpfungsart.Location = New System.Drawing.Point(13, 313)
        Me.gboVerknüpfungsart.Name = "gboVerknüpfungsart"
        Me.gboVerknüpfungsart.Size = New System.Drawing.Size(200, 74)
        Me.gboVerknüpfungsart.TabIndex = 4
        Me.gboVerknüpfungsart.TabStop = False
        Me.gboVerknüpfungsart.Text = "Verknüpfungsart"
        '
        'rbtVerknuepfungUnd
        '
        Me.rbtVerknuepfungUnd.AutoSize = True
        Me.rbtVerknuepfungUnd.Location = New System.Drawing.Point(6, 43)
        Me.rbtVerknuepfungUnd.Name = "rbtVerknuepfungUnd"
        Me.rbtVerknuepfungUnd.Size = New System.Drawing.Size(113, 17)
        Me.rbtVerknuepfungUnd.TabIndex = 0
        Me.rbtVerknuepfungUnd.Text = "UND-Verknüpfung"
        Me.rbtVerknuepfungUnd.UseVisualStyleBackColor = True
        '
        'rbtVerknuepfungOder
        '
        Me.rbtVerknuepfungOder.AutoSize = True
        Me.rbtVerknuepfungOder.Checked = True
        Me.rbtVerknuepfungOder.Location = New System.Drawing.Point(7, 20)
        Me.rbtVerknuepfungOder.Name = "rbtVerknuepfungOder"
        Me.rbtVerknuepfungOder.Size = New System.Drawing.Size(120, 17)
        Me.rbtVerknuepfungOder.TabIndex = 0
        Me.rbtVerknuepfungOder.TabStop = True
        Me.rbtVerknuepfungOder.Text = "ODER-Verknüpfung"
        Me.rbtVerknuepfungOder.UseVisualStyleBackColor = True
        '
        'tboHinweisVerknuepfung
        '
        Me.tboHinweisVerknuepfung.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tboHinweisVerknuepfung.Enabled = False
        Me.tboHinweisVerknuepfung.Location = New System.Drawing.Point(20, 241)
        Me.tboHinweisVerknuepfung.Multiline = True
        Me.tboHinweisVerknuepfung.Name = "tboHinweisVerknuepfung"
        Me.tboHinweisVerknuepfung.ReadOnly = True
        Me.tboHinweisVerknuepfung.Size = New System.Drawing.Size(353, 65)
        Me.tboHinweisVerknuepfung.TabIndex = 3
        Me.tboHinweisVerknuepfung.Text = resources.GetString("tboHinweisVerknuepfung.Text")
        '
        'tboAbteilung
        '
        Me.tboAbteilung.Enabled = False
        Me.tboAbteilung.Location = New System.Drawing.Point(20, 209)
        Me.tboAbteilung.Name = "tboAbteilung"
        Me.tboAbteilung.Size = New System.Drawing.Size(353, 20)
        Me.tboAbteilung.TabIndex = 3
        '
        'lblAbteilung
        '
        Me.lblAbteilung.AutoSize = True
        Me.lblAbteilung.Location = New System.Drawing.Point(13, 192)
        Me.lblAbteilung.Name = "lblAbteilung"
        Me.lblAbteilung.Size = New System.Drawing.Size(357, 13)
        Me.lblAbteilung.TabIndex = 2
        Me.lblAbteilung.Text = "Welche Abteilung soll bei allen Firmen ohne Kontaktpersonen erscheinen?"
        Me.lblAbteilung.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'gboSortierung
        '
        Me.gboSortierung.Controls.Add(Me.rbtSortSuchbegriff)
        Me.gboSortierung.Controls.Add(Me.rbtSortFirmenname)
        Me.gboSortierung.Controls.Add(Me.rbtSortNachname)
        Me.gboSortierung.Controls.Add(Me.rbtSortLandPLZ)
        Me.gboSortierung.Location = New System.Drawing.Point(13, 37)
        Me.gboSortierung.Name = "gboSortierung"
        Me.gboSortierung.Size = New System.Drawing.Size(200, 136)
        Me.gboSortierung.TabIndex = 1
        Me.gboSortierung.TabStop = False
        Me.gboSortierung.Text = "Sortierung"
        '
        'rbtSortSuchbegriff
        '
        Me.rbtSortSuchbegriff.AutoSize = True
        Me.rbtSortSuchbegriff.Location = New System.Drawing.Point(7, 95)
        Me.rbtSortSuchbegriff.Name = "rbtSortSuchbegriff"
        Me.rbtSortSuchbegriff.Size = New System.Drawing.Size(106, 17)
        Me.rbtSortSuchbegriff.TabIndex = 3
        Me.rbtSortSuchbegriff.TabStop = True
        Me.rbtSortSuchbegriff.Text = "nach Suchbegriff"
        Me.rbtSortSuchbegriff.UseVisualStyleBackColor = True
        '
        'rbtSortFirmenname
        '
        Me.rbtSortFirmenname.AutoSize = True
        Me.rbtSortFirmenname.Location = New System.Drawing.Point(7, 67)
        Me.rbtSortFirmenname.Name = "rbtSortFirmenname"
        Me.rbtSortFirmenname.Size = New System.Drawing.Size(115, 17)
        Me.rbtSortFirmenname.TabIndex = 2
        Me.rbtSortFirmenname.TabStop = True
        Me.rbtSortFirmenname.Text = "nach &Firmennamen"
        Me.rbtSortFirmenname.UseVisualStyleBackColor = True
        '
        'rbtSortNachname
        '
        Me.rbtSortNachname.AutoSize = True
        Me.rbtSortNachname.Location = New System.Drawing.Point(6, 43)
        Me.rbtSortNachname.Name = "rbtSortNachname"
        Me.rbtSortNachname.Size = New System.Drawing.Size(170, 17)
        Me.rbtSortNachname.TabIndex = 1
        Me.rbtSortNachname.TabStop = True
        Me.rbtSortNachname.Text = "nach &Nachname und Vorname"
        Me.rbtSortNachname.UseVisualStyleBackColor = True
        '
        'rbtSortLandPLZ
        '
        Me.rbtSortLandPLZ.AutoSize = True
        Me.rbtSortLandPLZ.Checked = True
        Me.rbtSortLandPLZ.Location = New System.Drawing.Point(6, 19)
        Me.rbtSortLandPLZ.Name = "rbtSortLandPLZ"
        Me.rbtSortLandPLZ.Size = New System.Drawing.Size(139, 17)
        Me.rbtSortLandPLZ.TabIndex = 0
        Me.rbtSortLandPLZ.TabStop = True
        Me.rbtSortLandPLZ.Text = "nach &Land, PLZ, Straße"
        Me.rbtSortLandPLZ.UseVisualStyleBackColor = True
        '
        'p_5
        '
        Me.p_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_5.Controls.Add(Me.btnStandardMusteradresse)
        Me.p_5.Controls.Add(Me.btnAnzeigenMusteradresse)
        Me.p_5.Controls.Add(Me.tboMusterAnredeFirmen)
        Me.p_5.Controls.Add(Me.lblMusterAnredeFirma)
        Me.p_5.Controls.Add(Me.tboMusterAnredeHerren)
        Me.p_5.Controls.Add(Me.lblMusterAnredeMaennlich)
        Me.p_5.Controls.Add(Me.tboHInweisGrussformel)
        Me.p_5.Controls.Add(Me.tblHinweisGrussformel)
        Me.p_5.Controls.Add(Me.tboMusterAnredeDamen)
        Me.p_5.Controls.Add(Me.lblMusterAnredeWeiblich)
        Me.p_5.Controls.Add(Me.chkGrussformelPartner)
        Me.p_5.Controls.Add(Me.gboGrussformelErgaenzung)
        Me.p_5.Controls.Add(Me.gboGrussformel)
        Me.p_5.Controls.Add(Me.gboAnredeform)
        Me.p_5.Controls.Add(Me.lblAnredeformen)
        Me.p_5.Location = New System.Drawing.Point(119, 12)
        Me.p_5.Name = "p_5"
        Me.p_5.Size = New System.Drawing.Size(515, 436)
        Me.p_5.TabIndex = 9
        '
        'btnStandardMusteradresse
        '
        Me.btnStandardMusteradresse.Location = New System.Drawing.Point(371, 375)
        Me.btnStandardMusteradresse.Name = "btnStandardMusteradresse"
        Me.btnStandardMusteradresse.Size = New System.Drawing.Size(87, 23)
        Me.btnStandardMusteradresse.TabIndex = 14
        Me.btnStandardMusteradresse.TabStop = False
        Me.btnStandardMusteradresse.Text = "Standard"
        Me.btnStandardMusteradresse.UseVisualStyleBackColor = True
        '
        'btnAnzeigenMusteradresse
        '
        Me.btnAnzeigenMusteradresse.Location = New System.Drawing.Point(371, 347)
        Me.btnAnzeigenMusteradresse.Name = "btnAnzeigenMusteradresse"
        Me.btnAnzeigenMusteradresse.Size = New System.Drawing.Size(87, 23)
        Me.btnAnzeigenMusteradresse.TabIndex = 13
        Me.btnAnzeigenMusteradresse.TabStop = False
        Me.btnAnzeigenMusteradresse.Text = "&Musteradresse"
        Me.btnAnzeigenMusteradresse.UseVisualStyleBackColor = True
        '
        'tboMusterAnredeFirmen
        '
        Me.tboMusterAnredeFirmen.BackColor = System.Drawing.SystemColors.Info
        Me.tboMusterAnredeFirmen.Location = New System.Drawing.Point(315, 250)
        Me.tboMusterAnredeFirmen.Multiline = True
        Me.tboMusterAnredeFirmen.Name = "tboMusterAnredeFirmen"
        Me.tboMusterAnredeFirmen.ReadOnly = True
        Me.tboMusterAnredeFirmen.Size = New System.Drawing.Size(190, 86)
        Me.tboMusterAnredeFirmen.TabIndex = 12
        Me.tboMusterAnredeFirmen.TabStop = False
        '
        'lblMusterAnredeFirma
        '
        Me.lblMusterAnredeFirma.AutoSize = True
        Me.lblMusterAnredeFirma.Location = New System.Drawing.Point(312, 236)
        Me.lblMusterAnredeFirma.Name = "lblMusterAnredeFirma"
        Me.lblMusterAnredeFirma.Size = New System.Drawing.Size(90, 13)
        Me.lblMusterAnredeFirma.TabIndex = 11
        Me.lblMusterAnredeFirma.Text = "Anrede für Firmen"
        '
        'tboMusterAnredeHerren
        '
        Me.tboMusterAnredeHerren.BackColor = System.Drawing.SystemColors.Info
        Me.tboMusterAnredeHerren.Location = New System.Drawing.Point(315, 144)
        Me.tboMusterAnredeHerren.Multiline = True
        Me.tboMusterAnredeHerren.Name = "tboMusterAnredeHerren"
        Me.tboMusterAnredeHerren.ReadOnly = True
        Me.tboMusterAnredeHerren.Size = New System.Drawing.Size(190, 86)
        Me.tboMusterAnredeHerren.TabIndex = 10
        Me.tboMusterAnredeHerren.TabStop = False
        '
        'lblMusterAnredeMaennlich
        '
        Me.lblMusterAnredeMaennlich.AutoSize = True
        Me.lblMusterAnredeMaennlich.Location = New System.Drawing.Point(312, 130)
        Me.lblMusterAnredeMaennlich.Name = "lblMusterAnredeMaennlich"
        Me.lblMusterAnredeMaennlich.Size = New System.Drawing.Size(91, 13)
        Me.lblMusterAnredeMaennlich.TabIndex = 9
        Me.lblMusterAnredeMaennlich.Text = "Anrede für Herren"
        '
        'tboHInweisGrussformel
        '
        Me.tboHInweisGrussformel.BackColor = System.Drawing.SystemColors.Control
        Me.tboHInweisGrussformel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tboHInweisGrussformel.Enabled = False
        Me.tboHInweisGrussformel.Location = New System.Drawing.Point(23, 390)
        Me.tboHInweisGrussformel.Multiline = True
        Me.tboHInweisGrussformel.Name = "tboHInweisGrussformel"
        Me.tboHInweisGrussformel.ReadOnly = True
        Me.tboHInweisGrussformel.Size = New System.Drawing.Size(334, 34)
        Me.tboHInweisGrussformel.TabIndex = 8
        Me.tboHInweisGrussformel.TabStop = False
        Me.tboHInweisGrussformel.Text = "Das Satzzeichen hinter der Grußformel (, oder !) setzen Sie bitte im Nachrichten" & _
            "text Ihrer E-Mail hinter %Anredeformel%."
        '
        'tblHinweisGrussformel
        '
        Me.tblHinweisGrussformel.AutoSize = True
        Me.tblHinweisGrussformel.Location = New System.Drawing.Point(20, 377)
        Me.tblHinweisGrussformel.Name = "tblHinweisGrussformel"
        Me.tblHinweisGrussformel.Size = New System.Drawing.Size(44, 13)
        Me.tblHinweisGrussformel.TabIndex = 7
        Me.tblHinweisGrussformel.Text = "Hinweis"
        '
        'tboMusterAnredeDamen
        '
        Me.tboMusterAnredeDamen.BackColor = System.Drawing.SystemColors.Info
        Me.tboMusterAnredeDamen.Location = New System.Drawing.Point(315, 43)
        Me.tboMusterAnredeDamen.Multiline = True
        Me.tboMusterAnredeDamen.Name = "tboMusterAnredeDamen"
        Me.tboMusterAnredeDamen.ReadOnly = True
        Me.tboMusterAnredeDamen.Size = New System.Drawing.Size(190, 84)
        Me.tboMusterAnredeDamen.TabIndex = 6
        Me.tboMusterAnredeDamen.TabStop = False
        '
        'lblMusterAnredeWeiblich
        '
        Me.lblMusterAnredeWeiblich.AutoSize = True
        Me.lblMusterAnredeWeiblich.Location = New System.Drawing.Point(312, 27)
        Me.lblMusterAnredeWeiblich.Name = "lblMusterAnredeWeiblich"
        Me.lblMusterAnredeWeiblich.Size = New System.Drawing.Size(93, 13)
        Me.lblMusterAnredeWeiblich.TabIndex = 5
        Me.lblMusterAnredeWeiblich.Text = "Anrede für Damen"
        '
        'chkGrussformelPartner
        '
        Me.chkGrussformelPartner.AutoSize = True
        Me.chkGrussformelPartner.Location = New System.Drawing.Point(23, 347)
        Me.chkGrussformelPartner.Name = "chkGrussformelPartner"
        Me.chkGrussformelPartner.Size = New System.Drawing.Size(207, 17)
        Me.chkGrussformelPartner.TabIndex = 4
        Me.chkGrussformelPartner.Text = "Grußformel für Partner berücksichtigen"
        Me.chkGrussformelPartner.UseVisualStyleBackColor = True
        '
        'gboGrussformelErgaenzung
        '
        Me.gboGrussformelErgaenzung.Controls.Add(Me.rbtErgaenzungVorname)
        Me.gboGrussformelErgaenzung.Controls.Add(Me.rbtErgaenzungNachname)
        Me.gboGrussformelErgaenzung.Controls.Add(Me.rbtErgaenzungKeine)
        Me.gboGrussformelErgaenzung.Location = New System.Drawing.Point(13, 241)
        Me.gboGrussformelErgaenzung.Name = "gboGrussformelErgaenzung"
        Me.gboGrussformelErgaenzung.Size = New System.Drawing.Size(293, 100)
        Me.gboGrussformelErgaenzung.TabIndex = 3
        Me.gboGrussformelErgaenzung.TabStop = False
        Me.gboGrussformelErgaenzung.Text = "Ergänzung der Grußformel"
        '
        'rbtErgaenzungVorname
        '
        Me.rbtErgaenzungVorname.AutoSize = True
        Me.rbtErgaenzungVorname.Location = New System.Drawing.Point(10, 44)
        Me.rbtErgaenzungVorname.Name = "rbtErgaenzungVorname"
        Me.rbtErgaenzungVorname.Size = New System.Drawing.Size(67, 17)
        Me.rbtErgaenzungVorname.TabIndex = 2
        Me.rbtErgaenzungVorname.Text = "Vorname"
        Me.rbtErgaenzungVorname.UseVisualStyleBackColor = True
        '
        'rbtErgaenzungNachname
        '
        Me.rbtErgaenzungNachname.AutoSize = True
        Me.rbtErgaenzungNachname.Checked = True
        Me.rbtErgaenzungNachname.Location = New System.Drawing.Point(10, 20)
        Me.rbtErgaenzungNachname.Name = "rbtErgaenzungNachname"
        Me.rbtErgaenzungNachname.Size = New System.Drawing.Size(77, 17)
        Me.rbtErgaenzungNachname.TabIndex = 1
        Me.rbtErgaenzungNachname.TabStop = True
        Me.rbtErgaenzungNachname.Text = "&Nachname"
        Me.rbtErgaenzungNachname.UseVisualStyleBackColor = True
        '
        'rbtErgaenzungKeine
        '
        Me.rbtErgaenzungKeine.AutoSize = True
        Me.rbtErgaenzungKeine.Location = New System.Drawing.Point(10, 67)
        Me.rbtErgaenzungKeine.Name = "rbtErgaenzungKeine"
        Me.rbtErgaenzungKeine.Size = New System.Drawing.Size(105, 17)
        Me.rbtErgaenzungKeine.TabIndex = 0
        Me.rbtErgaenzungKeine.Text = "keine Ergänzung"
        Me.rbtErgaenzungKeine.UseVisualStyleBackColor = True
        '
        'gboGrussformel
        '
        Me.gboGrussformel.Controls.Add(Me.tboGrussformelNeutral)
        Me.gboGrussformel.Controls.Add(Me.lblGrussformelNeutral)
        Me.gboGrussformel.Controls.Add(Me.tboGrussformelMaennlich)
        Me.gboGrussformel.Controls.Add(Me.lblGrussformelMaennlich)
        Me.gboGrussformel.Controls.Add(Me.tboGrussformelWeiblich)
        Me.gboGrussformel.Controls.Add(Me.lblGrussformelWeiblich)
        Me.gboGrussformel.Location = New System.Drawing.Point(13, 132)
        Me.gboGrussformel.Name = "gboGrussformel"
        Me.gboGrussformel.Size = New System.Drawing.Size(293, 100)
        Me.gboGrussformel.TabIndex = 2
        Me.gboGrussformel.TabStop = False
        Me.gboGrussformel.Text = "Grußformel"
        '
        'tboGrussformelNeutral
        '
        Me.tboGrussformelNeutral.Location = New System.Drawing.Point(104, 71)
        Me.tboGrussformelNeutral.Name = "tboGrussformelNeutral"
        Me.tboGrussformelNeutral.Size = New System.Drawing.Size(181, 20)
        Me.tboGrussformelNeutral.TabIndex = 7
        Me.tboGrussformelNeutral.Text = "Sehr geehrte Damen und Herren"
        '
        'lblGrussformelNeutral
        '
        Me.lblGrussformelNeutral.AutoSize = True
        Me.lblGrussformelNeutral.Location = New System.Drawing.Point(7, 74)
        Me.lblGrussformelNeutral.Name = "lblGrussformelNeutral"
        Me.lblGrussformelNeutral.Size = New System.Drawing.Size(84, 13)
        Me.lblGrussformelNeutral.TabIndex = 6
        Me.lblGrussformelNeutral.Text = "Neutrale Anrede"
        '
        'tboGrussformelMaennlich
        '
        Me.tboGrussformelMaennlich.Location = New System.Drawing.Point(104, 45)
        Me.tboGrussformelMaennlich.Name = "tboGrussformelMaennlich"
        Me.tboGrussformelMaennlich.Size = New System.Drawing.Size(181, 20)
        Me.tboGrussformelMaennlich.TabIndex = 5
        Me.tboGrussformelMaennlich.Text = "Sehr geehrter Herr"
        '
        'lblGrussformelMaennlich
        '
        Me.lblGrussformelMaennlich.AutoSize = True
        Me.lblGrussformelMaennlich.Location = New System.Drawing.Point(7, 48)
        Me.lblGrussformelMaennlich.Name = "lblGrussformelMaennlich"
        Me.lblGrussformelMaennlich.Size = New System.Drawing.Size(93, 13)
        Me.lblGrussformelMaennlich.TabIndex = 4
        Me.lblGrussformelMaennlich.Text = "Männliche Anrede"
        '
        'tboGrussformelWeiblich
        '
        Me.tboGrussformelWeiblich.Location = New System.Drawing.Point(104, 19)
        Me.tboGrussformelWeiblich.Name = "tboGrussformelWeiblich"
        Me.tboGrussformelWeiblich.Size = New System.Drawing.Size(181, 20)
        Me.tboGrussformelWeiblich.TabIndex = 3
        Me.tboGrussformelWeiblich.Text = "Sehr geehrte Frau"
        '
        'lblGrussformelWeiblich
        '
        Me.lblGrussformelWeiblich.AutoSize = True
        Me.lblGrussformelWeiblich.Location = New System.Drawing.Point(7, 22)
        Me.lblGrussformelWeiblich.Name = "lblGrussformelWeiblich"
        Me.lblGrussformelWeiblich.Size = New System.Drawing.Size(91, 13)
        Me.lblGrussformelWeiblich.TabIndex = 2
        Me.lblGrussformelWeiblich.Text = "Weibliche Anrede"
        '
        'gboAnredeform
        '
        Me.gboAnredeform.Controls.Add(Me.tboAnredeMaennlich)
        Me.gboAnredeform.Controls.Add(Me.lblAnredeMaennlich)
        Me.gboAnredeform.Controls.Add(Me.tboAnredeWeiblich)
        Me.gboAnredeform.Controls.Add(Me.lblAnredeWeiblich)
        Me.gboAnredeform.Enabled = False
        Me.gboAnredeform.Location = New System.Drawing.Point(13, 37)
        Me.gboAnredeform.Name = "gboAnredeform"
        Me.gboAnredeform.Size = New System.Drawing.Size(293, 77)
        Me.gboAnredeform.TabIndex = 1
        Me.gboAnredeform.TabStop = False
        Me.gboAnredeform.Text = "Anrede im Briefkopf"
        '
        'tboAnredeMaennlich
        '
        Me.tboAnredeMaennlich.Location = New System.Drawing.Point(104, 45)
        Me.tboAnredeMaennlich.Name = "tboAnredeMaennlich"
        Me.tboAnredeMaennlich.Size = New System.Drawing.Size(181, 20)
        Me.tboAnredeMaennlich.TabIndex = 3
        Me.tboAnredeMaennlich.Text = "Herrn"
        '
        'lblAnredeMaennlich
        '
        Me.lblAnredeMaennlich.AutoSize = True
        Me.lblAnredeMaennlich.Location = New System.Drawing.Point(7, 48)
        Me.lblAnredeMaennlich.Name = "lblAnredeMaennlich"
        Me.lblAnredeMaennlich.Size = New System.Drawing.Size(93, 13)
        Me.lblAnredeMaennlich.TabIndex = 2
        Me.lblAnredeMaennlich.Text = "Männliche Anrede"
        '
        'tboAnredeWeiblich
        '
        Me.tboAnredeWeiblich.Location = New System.Drawing.Point(104, 18)
        Me.tboAnredeWeiblich.Name = "tboAnredeWeiblich"
        Me.tboAnredeWeiblich.Size = New System.Drawing.Size(181, 20)
        Me.tboAnredeWeiblich.TabIndex = 1
        Me.tboAnredeWeiblich.Text = "Frau"
        '
        'lblAnredeWeiblich
        '
        Me.lblAnredeWeiblich.AutoSize = True
        Me.lblAnredeWeiblich.Location = New System.Drawing.Point(7, 21)
        Me.lblAnredeWeiblich.Name = "lblAnredeWeiblich"
        Me.lblAnredeWeiblich.Size = New System.Drawing.Size(91, 13)
        Me.lblAnredeWeiblich.TabIndex = 0
        Me.lblAnredeWeiblich.Text = "Weibliche Anrede"
        '
        'lblAnredeformen
        '
        Me.lblAnredeformen.BackColor = System.Drawing.Color.Gainsboro
        Me.lblAnredeformen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAnredeformen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnredeformen.Location = New System.Drawing.Point(-1, -1)
        Me.lblAnredeformen.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAnredeformen.Name = "lblAnredeformen"
        Me.lblAnredeformen.Size = New System.Drawing.Size(515, 26)
        Me.lblAnredeformen.TabIndex = 0
        Me.lblAnredeformen.Text = "Anredeformen"
        Me.lblAnredeformen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAbbrechen
        '
        Me.btnAbbrechen.Location = New System.Drawing.Point(166, 472)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(100, 25)
        Me.btnAbbrechen.TabIndex = 10
        Me.btnAbbrechen.Text = "&Abbrechen"
        Me.btnAbbrechen.UseVisualStyleBackColor = True
        '
        'p_4
        '
        Me.p_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_4.Controls.Add(Me.tboOrt)
        Me.p_4.Controls.Add(Me.lblOrt)
        Me.p_4.Controls.Add(Me.tboBisPLZ)
        Me.p_4.Controls.Add(Me.lblBisPLZ)
        Me.p_4.Controls.Add(Me.tboVonPLZ)
        Me.p_4.Controls.Add(Me.lblVonPLZ)
        Me.p_4.Controls.Add(Me.lblCaptionWeitereKriterien)
        Me.p_4.Controls.Add(Me.lboBranchen)
        Me.p_4.Controls.Add(Me.lblBranchen)
        Me.p_4.Controls.Add(Me.lboLaender)
        Me.p_4.Controls.Add(Me.lblLaender)
        Me.p_4.Location = New System.Drawing.Point(119, 12)
        Me.p_4.Name = "p_4"
        Me.p_4.Size = New System.Drawing.Size(515, 436)
        Me.p_4.TabIndex = 11
        '
        'tboOrt
        '
        Me.tboOrt.Location = New System.Drawing.Point(248, 384)
        Me.tboOrt.MaxLength = 255
        Me.tboOrt.Name = "tboOrt"
        Me.tboOrt.Size = New System.Drawing.Size(207, 20)
        Me.tboOrt.TabIndex = 9
        '
        'lblOrt
        '
        Me.lblOrt.AutoSize = True
        Me.lblOrt.Location = New System.Drawing.Point(245, 367)
        Me.lblOrt.Name = "lblOrt"
        Me.lblOrt.Size = New System.Drawing.Size(21, 13)
        Me.lblOrt.TabIndex = 8
        Me.lblOrt.Text = "&Ort"
        '
        'tboBisPLZ
        '
        Me.tboBisPLZ.Location = New System.Drawing.Point(127, 384)
        Me.tboBisPLZ.MaxLength = 6
        Me.tboBisPLZ.Name = "tboBisPLZ"
        Me.tboBisPLZ.Size = New System.Drawing.Size(94, 20)
        Me.tboBisPLZ.TabIndex = 7
        '
        'lblBisPLZ
        '
        Me.lblBisPLZ.AutoSize = True
        Me.lblBisPLZ.Location = New System.Drawing.Point(124, 367)
        Me.lblBisPLZ.Name = "lblBisPLZ"
        Me.lblBisPLZ.Size = New System.Drawing.Size(43, 13)
        Me.lblBisPLZ.TabIndex = 6
        Me.lblBisPLZ.Text = "bis PLZ"
        '
        'tboVonPLZ
        '
        Me.tboVonPLZ.Location = New System.Drawing.Point(21, 384)
        Me.tboVonPLZ.MaxLength = 6
        Me.tboVonPLZ.Name = "tboVonPLZ"
        Me.tboVonPLZ.Size = New System.Drawing.Size(100, 20)
        Me.tboVonPLZ.TabIndex = 5
        '
        'lblVonPLZ
        '
        Me.lblVonPLZ.AutoSize = True
        Me.lblVonPLZ.Location = New System.Drawing.Point(18, 367)
        Me.lblVonPLZ.Name = "lblVonPLZ"
        Me.lblVonPLZ.Size = New System.Drawing.Size(48, 13)
        Me.lblVonPLZ.TabIndex = 4
        Me.lblVonPLZ.Text = "von PLZ"
        '
        'lblCaptionWeitereKriterien
        '
        Me.lblCaptionWeitereKriterien.BackColor = System.Drawing.Color.Gainsboro
        Me.lblCaptionWeitereKriterien.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCaptionWeitereKriterien.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaptionWeitereKriterien.Location = New System.Drawing.Point(-1, -1)
        Me.lblCaptionWeitereKriterien.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCaptionWeitereKriterien.Name = "lblCaptionWeitereKriterien"
        Me.lblCaptionWeitereKriterien.Size = New System.Drawing.Size(515, 26)
        Me.lblCaptionWeitereKriterien.TabIndex = 1
        Me.lblCaptionWeitereKriterien.Text = "Weitere Kriterien"
        Me.lblCaptionWeitereKriterien.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lboBranchen
        '
        Me.lboBranchen.FormattingEnabled = True
        Me.lboBranchen.Location = New System.Drawing.Point(248, 50)
        Me.lboBranchen.Name = "lboBranchen"
        Me.lboBranchen.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lboBranchen.Size = New System.Drawing.Size(207, 303)
        Me.lboBranchen.TabIndex = 3
        '
        'lblBranchen
        '
        Me.lblBranchen.AutoSize = True
        Me.lblBranchen.Location = New System.Drawing.Point(245, 33)
        Me.lblBranchen.Name = "lblBranchen"
        Me.lblBranchen.Size = New System.Drawing.Size(53, 13)
        Me.lblBranchen.TabIndex = 2
        Me.lblBranchen.Text = "Branchen"
        '
        'lboLaender
        '
        Me.lboLaender.FormattingEnabled = True
        Me.lboLaender.Location = New System.Drawing.Point(14, 50)
        Me.lboLaender.Name = "lboLaender"
        Me.lboLaender.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lboLaender.Size = New System.Drawing.Size(207, 303)
        Me.lboLaender.TabIndex = 1
        '
        'lblLaender
        '
        Me.lblLaender.AutoSize = True
        Me.lblLaender.Location = New System.Drawing.Point(15, 33)
        Me.lblLaender.Name = "lblLaender"
        Me.lblLaender.Size = New System.Drawing.Size(40, 13)
        Me.lblLaender.TabIndex = 0
        Me.lblLaender.Text = "Länder"
        '
        'p_7
        '
        Me.p_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_7.Controls.Add(Me.tboDatenquelleBeschreibung)
        Me.p_7.Controls.Add(Me.lblDatenquelleBeschreibung)
        Me.p_7.Controls.Add(Me.tboDatenquelleName)
        Me.p_7.Controls.Add(Me.lblDatenquelleName)
        Me.p_7.Controls.Add(Me.lblCaptionSpeichern)
        Me.p_7.Location = New System.Drawing.Point(119, 12)
        Me.p_7.Name = "p_7"
        Me.p_7.Size = New System.Drawing.Size(515, 436)
        Me.p_7.TabIndex = 12
        '
        'tboDatenquelleBeschreibung
        '
        Me.tboDatenquelleBeschreibung.Location = New System.Drawing.Point(14, 96)
        Me.tboDatenquelleBeschreibung.MaxLength = 1000
        Me.tboDatenquelleBeschreibung.Multiline = True
        Me.tboDatenquelleBeschreibung.Name = "tboDatenquelleBeschreibung"
        Me.tboDatenquelleBeschreibung.Size = New System.Drawing.Size(452, 195)
        Me.tboDatenquelleBeschreibung.TabIndex = 6
        '
        'lblDatenquelleBeschreibung
        '
        Me.lblDatenquelleBeschreibung.AutoSize = True
        Me.lblDatenquelleBeschreibung.Location = New System.Drawing.Point(14, 79)
        Me.lblDatenquelleBeschreibung.Name = "lblDatenquelleBeschreibung"
        Me.lblDatenquelleBeschreibung.Size = New System.Drawing.Size(72, 13)
        Me.lblDatenquelleBeschreibung.TabIndex = 5
        Me.lblDatenquelleBeschreibung.Text = "Beschreibung"
        '
        'tboDatenquelleName
        '
        Me.tboDatenquelleName.Location = New System.Drawing.Point(14, 47)
        Me.tboDatenquelleName.MaxLength = 60
        Me.tboDatenquelleName.Name = "tboDatenquelleName"
        Me.tboDatenquelleName.Size = New System.Drawing.Size(452, 20)
        Me.tboDatenquelleName.TabIndex = 4
        '
        'lblDatenquelleName
        '
        Me.lblDatenquelleName.AutoSize = True
        Me.lblDatenquelleName.Location = New System.Drawing.Point(14, 31)
        Me.lblDatenquelleName.Name = "lblDatenquelleName"
        Me.lblDatenquelleName.Size = New System.Drawing.Size(113, 13)
        Me.lblDatenquelleName.TabIndex = 3
        Me.lblDatenquelleName.Text = "Name der Datenquelle"
        '
        'lblCaptionSpeichern
        '
        Me.lblCaptionSpeichern.BackColor = System.Drawing.Color.Gainsboro
        Me.lblCaptionSpeichern.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCaptionSpeichern.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaptionSpeichern.Location = New System.Drawing.Point(-1, -1)
        Me.lblCaptionSpeichern.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCaptionSpeichern.Name = "lblCaptionSpeichern"
        Me.lblCaptionSpeichern.Size = New System.Drawing.Size(515, 26)
        Me.lblCaptionSpeichern.TabIndex = 2
        Me.lblCaptionSpeichern.Text = "Speichern"
        Me.lblCaptionSpeichern.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Enabled = False
        Me.btnSpeichern.Location = New System.Drawing.Point(511, 472)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(100, 25)
        Me.btnSpeichern.TabIndex = 13
        Me.btnSpeichern.Text = "Speichern"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'frmDatenquelleNeu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(648, 515)
        Me.Controls.Add(Me.flp_bar)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.btnAbbrechen)
        Me.Controls.Add(Me.p_1)
        Me.Controls.Add(Me.p_3)
        Me.Controls.Add(Me.btnZurueck)
        Me.Controls.Add(Me.btnWeiter)
        Me.Controls.Add(Me.p_7)
        Me.Controls.Add(Me.p_4)
        Me.Controls.Add(Me.p_5)
        Me.Controls.Add(Me.p_6)
        Me.Controls.Add(Me.p_2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmDatenquelleNeu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AddressKit - Neue Datenquelle anlegen"
        Me.flp_bar.ResumeLayout(False)
        Me.p_1.ResumeLayout(False)
        Me.gboAnrede.ResumeLayout(False)
        Me.gboAnrede.PerformLayout()
        Me.gboEmpfaenger.ResumeLayout(False)
        Me.gboEmpfaenger.PerformLayout()
        Me.gboMailingart.ResumeLayout(False)
        Me.gboMailingart.PerformLayout()
        Me.p_2.ResumeLayout(False)
        Me.p_2.PerformLayout()
        Me.p_3.ResumeLayout(False)
        Me.p_3.PerformLayout()
        Me.p_6.ResumeLayout(False)
        Me.p_6.PerformLayout()
        Me.gboVerknüpfungsart.ResumeLayout(False)
        Me.gboVerknüpfungsart.PerformLayout()
        Me.gboSortierung.ResumeLayout(False)
        Me.gboSortierung.PerformLayout()
        Me.p_5.ResumeLayout(False)
        Me.p_5.PerformLayout()
        Me.gboGrussformelErgaenzung.ResumeLayout(False)
        Me.gboGrussformelErgaenzung.PerformLayout()
        Me.gboGrussformel.ResumeLayout(False)
        Me.gboGrussformel.PerformLayout()
        Me.gboAnredeform.ResumeLayout(False)
        Me.gboAnredeform.PerformLayout()
        Me.p_4.ResumeLayout(False)
        Me.p_4.PerformLayout()
        Me.p_7.ResumeLayout(False)
        Me.p_7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
