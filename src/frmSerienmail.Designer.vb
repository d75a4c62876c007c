<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSerienmail
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSerienmail))
        Me.tlb_sample = New System.Windows.Forms.TableLayoutPanel()
        Me.b_4 = New System.Windows.Forms.Button()
        Me.il_sample_32 = New System.Windows.Forms.ImageList(Me.components)
        Me.b_3 = New System.Windows.Forms.Button()
        Me.b_2 = New System.Windows.Forms.Button()
        Me.b_1 = New System.Windows.Forms.Button()
        Me.b_next = New System.Windows.Forms.Button()
        Me.b_previous = New System.Windows.Forms.Button()
        Me.b_cancel = New System.Windows.Forms.Button()
        Me.p_container = New System.Windows.Forms.Panel()
        Me.p_3 = New System.Windows.Forms.Panel()
        Me.btnFilter = New System.Windows.Forms.Button()
        Me.lblSelection = New System.Windows.Forms.Label()
        Me.cboSelection = New System.Windows.Forms.ComboBox()
        Me.tboDuplicates = New System.Windows.Forms.TextBox()
        Me.lblDuplicates = New System.Windows.Forms.Label()
        Me.btnTestEmail = New System.Windows.Forms.Button()
        Me.tboErrorRecords = New System.Windows.Forms.TextBox()
        Me.lblErrorRecords = New System.Windows.Forms.Label()
        Me.tboSelected2 = New System.Windows.Forms.TextBox()
        Me.lblSelected2 = New System.Windows.Forms.Label()
        Me.tboCountRecords2 = New System.Windows.Forms.TextBox()
        Me.lblCountRecords2 = New System.Windows.Forms.Label()
        Me.btnExcludeAll = New System.Windows.Forms.Button()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.dgvRecipients = New System.Windows.Forms.DataGridView()
        Me.lblRecipients = New System.Windows.Forms.Label()
        Me.l_3 = New System.Windows.Forms.Label()
        Me.p_4 = New System.Windows.Forms.Panel()
        Me.gboHinwiese = New System.Windows.Forms.GroupBox()
        Me.tboHinweise = New System.Windows.Forms.TextBox()
        Me.gboOptions = New System.Windows.Forms.GroupBox()
        Me.chkCopy = New System.Windows.Forms.CheckBox()
        Me.lblCopy = New System.Windows.Forms.Label()
        Me.gboDatasource = New System.Windows.Forms.GroupBox()
        Me.tboSelected = New System.Windows.Forms.TextBox()
        Me.lblSelected = New System.Windows.Forms.Label()
        Me.tboCountRecords = New System.Windows.Forms.TextBox()
        Me.lblCountRecords = New System.Windows.Forms.Label()
        Me.tboDatasource = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tboFilename = New System.Windows.Forms.TextBox()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.l_4 = New System.Windows.Forms.Label()
        Me.p_1 = New System.Windows.Forms.Panel()
        Me.btnDeleteRegistryKey = New System.Windows.Forms.Button()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.tboDatabase = New System.Windows.Forms.TextBox()
        Me.lblDatabase = New System.Windows.Forms.Label()
        Me.l_workbook_recent = New System.Windows.Forms.Label()
        Me.lboMRU = New System.Windows.Forms.ListBox()
        Me.l_1 = New System.Windows.Forms.Label()
        Me.p_2 = New System.Windows.Forms.Panel()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnDeleteDatasource = New System.Windows.Forms.Button()
        Me.btnInfoDatasource = New System.Windows.Forms.Button()
        Me.btnNewDatasource = New System.Windows.Forms.Button()
        Me.tc_table = New System.Windows.Forms.TabControl()
        Me.tp_table_1 = New System.Windows.Forms.TabPage()
        Me.lboDatasources = New System.Windows.Forms.ListBox()
        Me.l_2 = New System.Windows.Forms.Label()
        Me.lblDatasource = New System.Windows.Forms.Label()
        Me.b_finish = New System.Windows.Forms.Button()
        Me.stsDatabase = New System.Windows.Forms.StatusStrip()
        Me.tslDatabase = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspSend = New System.Windows.Forms.ToolStripProgressBar()
        Me.ttSerienmail = New System.Windows.Forms.ToolTip(Me.components)
        Me.ofdDatabase = New System.Windows.Forms.OpenFileDialog()
        Me.tlb_sample.SuspendLayout()
        Me.p_container.SuspendLayout()
        Me.p_3.SuspendLayout()
        CType(Me.dgvRecipients, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.p_4.SuspendLayout()
        Me.gboHinwiese.SuspendLayout()
        Me.gboOptions.SuspendLayout()
        Me.gboDatasource.SuspendLayout()
        Me.p_1.SuspendLayout()
        Me.p_2.SuspendLayout()
        Me.tc_table.SuspendLayout()
        Me.tp_table_1.SuspendLayout()
        Me.stsDatabase.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlb_sample
        '
        Me.tlb_sample.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlb_sample.ColumnCount = 6
        Me.tlb_sample.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 126.0!))
        Me.tlb_sample.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlb_sample.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlb_sample.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlb_sample.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlb_sample.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlb_sample.Controls.Add(Me.b_4, 0, 3)
        Me.tlb_sample.Controls.Add(Me.b_3, 0, 2)
        Me.tlb_sample.Controls.Add(Me.b_2, 0, 1)
        Me.tlb_sample.Controls.Add(Me.b_1, 0, 0)
        Me.tlb_sample.Controls.Add(Me.b_next, 4, 7)
        Me.tlb_sample.Controls.Add(Me.b_previous, 3, 7)
        Me.tlb_sample.Controls.Add(Me.b_cancel, 2, 7)
        Me.tlb_sample.Controls.Add(Me.p_container, 1, 0)
        Me.tlb_sample.Controls.Add(Me.b_finish, 5, 7)
        Me.tlb_sample.Location = New System.Drawing.Point(0, 0)
        Me.tlb_sample.Margin = New System.Windows.Forms.Padding(0)
        Me.tlb_sample.Name = "tlb_sample"
        Me.tlb_sample.RowCount = 8
        Me.tlb_sample.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 83.0!))
        Me.tlb_sample.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 83.0!))
        Me.tlb_sample.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 83.0!))
        Me.tlb_sample.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 83.0!))
        Me.tlb_sample.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 83.0!))
        Me.tlb_sample.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 83.0!))
        Me.tlb_sample.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlb_sample.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.tlb_sample.Size = New System.Drawing.Size(728, 506)
        Me.tlb_sample.TabIndex = 0
        '
        'b_4
        '
        Me.b_4.BackColor = System.Drawing.Color.White
        Me.b_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b_4.Enabled = False
        Me.b_4.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.b_4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightBlue
        Me.b_4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b_4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_4.ImageIndex = 3
        Me.b_4.ImageList = Me.il_sample_32
        Me.b_4.Location = New System.Drawing.Point(5, 253)
        Me.b_4.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.b_4.Name = "b_4"
        Me.b_4.Size = New System.Drawing.Size(116, 75)
        Me.b_4.TabIndex = 11
        Me.b_4.Text = "Versand"
        Me.b_4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.b_4.UseVisualStyleBackColor = False
        '
        'il_sample_32
        '
        Me.il_sample_32.ImageStream = CType(resources.GetObject("il_sample_32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.il_sample_32.TransparentColor = System.Drawing.Color.Transparent
        Me.il_sample_32.Images.SetKeyName(0, "File_.png")
        Me.il_sample_32.Images.SetKeyName(1, "tables.png")
        Me.il_sample_32.Images.SetKeyName(2, "businesspeople2.png")
        Me.il_sample_32.Images.SetKeyName(3, "mail_forward.png")
        '
        'b_3
        '
        Me.b_3.BackColor = System.Drawing.Color.White
        Me.b_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b_3.Enabled = False
        Me.b_3.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.b_3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightBlue
        Me.b_3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b_3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_3.ImageIndex = 2
        Me.b_3.ImageList = Me.il_sample_32
        Me.b_3.Location = New System.Drawing.Point(5, 170)
        Me.b_3.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.b_3.Name = "b_3"
        Me.b_3.Size = New System.Drawing.Size(116, 75)
        Me.b_3.TabIndex = 5
        Me.b_3.Text = "Empfänger"
        Me.b_3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.b_3.UseVisualStyleBackColor = False
        '
        'b_2
        '
        Me.b_2.BackColor = System.Drawing.Color.White
        Me.b_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b_2.Enabled = False
        Me.b_2.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.b_2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightBlue
        Me.b_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b_2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_2.ImageIndex = 1
        Me.b_2.ImageList = Me.il_sample_32
        Me.b_2.Location = New System.Drawing.Point(5, 87)
        Me.b_2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.b_2.Name = "b_2"
        Me.b_2.Size = New System.Drawing.Size(116, 75)
        Me.b_2.TabIndex = 2
        Me.b_2.Text = "Datenquelle"
        Me.b_2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.b_2.UseVisualStyleBackColor = False
        '
        'b_1
        '
        Me.b_1.BackColor = System.Drawing.Color.LightBlue
        Me.b_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b_1.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.b_1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightBlue
        Me.b_1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b_1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_1.ImageIndex = 0
        Me.b_1.ImageList = Me.il_sample_32
        Me.b_1.Location = New System.Drawing.Point(5, 4)
        Me.b_1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.b_1.Name = "b_1"
        Me.b_1.Size = New System.Drawing.Size(116, 75)
        Me.b_1.TabIndex = 0
        Me.b_1.Text = "Datenbank"
        Me.b_1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.b_1.UseVisualStyleBackColor = False
        '
        'b_next
        '
        Me.b_next.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b_next.Location = New System.Drawing.Point(483, 478)
        Me.b_next.Name = "b_next"
        Me.b_next.Size = New System.Drawing.Size(118, 25)
        Me.b_next.TabIndex = 6
        Me.b_next.Text = "&Weiter >"
        Me.b_next.UseVisualStyleBackColor = True
        '
        'b_previous
        '
        Me.b_previous.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b_previous.Enabled = False
        Me.b_previous.Location = New System.Drawing.Point(359, 478)
        Me.b_previous.Name = "b_previous"
        Me.b_previous.Size = New System.Drawing.Size(118, 25)
        Me.b_previous.TabIndex = 7
        Me.b_previous.Text = "< &Zurück"
        Me.b_previous.UseVisualStyleBackColor = True
        '
        'b_cancel
        '
        Me.b_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.b_cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b_cancel.Location = New System.Drawing.Point(235, 478)
        Me.b_cancel.Name = "b_cancel"
        Me.b_cancel.Size = New System.Drawing.Size(118, 25)
        Me.b_cancel.TabIndex = 8
        Me.b_cancel.Text = "&Abbrechen"
        Me.b_cancel.UseVisualStyleBackColor = True
        '
        'p_container
        '
        Me.tlb_sample.SetColumnSpan(Me.p_container, 5)
        Me.p_container.Controls.Add(Me.p_3)
        Me.p_container.Controls.Add(Me.p_4)
        Me.p_container.Controls.Add(Me.p_1)
        Me.p_container.Controls.Add(Me.p_2)
        Me.p_container.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p_container.Location = New System.Drawing.Point(126, 0)
        Me.p_container.Margin = New System.Windows.Forms.Padding(0)
        Me.p_container.Name = "p_container"
        Me.p_container.Padding = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.tlb_sample.SetRowSpan(Me.p_container, 7)
        Me.p_container.Size = New System.Drawing.Size(602, 475)
        Me.p_container.TabIndex = 9
        '
        'p_3
        '
        Me.p_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_3.Controls.Add(Me.btnFilter)
        Me.p_3.Controls.Add(Me.lblSelection)
        Me.p_3.Controls.Add(Me.cboSelection)
        Me.p_3.Controls.Add(Me.tboDuplicates)
        Me.p_3.Controls.Add(Me.lblDuplicates)
        Me.p_3.Controls.Add(Me.btnTestEmail)
        Me.p_3.Controls.Add(Me.tboErrorRecords)
        Me.p_3.Controls.Add(Me.lblErrorRecords)
        Me.p_3.Controls.Add(Me.tboSelected2)
        Me.p_3.Controls.Add(Me.lblSelected2)
        Me.p_3.Controls.Add(Me.tboCountRecords2)
        Me.p_3.Controls.Add(Me.lblCountRecords2)
        Me.p_3.Controls.Add(Me.btnExcludeAll)
        Me.p_3.Controls.Add(Me.btnSelectAll)
        Me.p_3.Controls.Add(Me.dgvRecipients)
        Me.p_3.Controls.Add(Me.lblRecipients)
        Me.p_3.Controls.Add(Me.l_3)
        Me.p_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p_3.Location = New System.Drawing.Point(5, 4)
        Me.p_3.Margin = New System.Windows.Forms.Padding(0)
        Me.p_3.Name = "p_3"
        Me.p_3.Padding = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.p_3.Size = New System.Drawing.Size(592, 467)
        Me.p_3.TabIndex = 6
        '
        'btnFilter
        '
        Me.btnFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnFilter.Location = New System.Drawing.Point(299, 404)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(128, 23)
        Me.btnFilter.TabIndex = 31
        Me.btnFilter.Text = "&Filtern"
        Me.ttSerienmail.SetToolTip(Me.btnFilter, "Empfänger nach Datensatznummern filtern")
        Me.btnFilter.UseVisualStyleBackColor = True
        '
        'lblSelection
        '
        Me.lblSelection.AutoSize = True
        Me.lblSelection.Location = New System.Drawing.Point(9, 97)
        Me.lblSelection.Name = "lblSelection"
        Me.lblSelection.Size = New System.Drawing.Size(54, 13)
        Me.lblSelection.TabIndex = 30
        Me.lblSelection.Text = "Auswahl"
        '
        'cboSelection
        '
        Me.cboSelection.FormattingEnabled = True
        Me.cboSelection.Location = New System.Drawing.Point(69, 97)
        Me.cboSelection.Name = "cboSelection"
        Me.cboSelection.Size = New System.Drawing.Size(222, 21)
        Me.cboSelection.TabIndex = 29
        '
        'tboDuplicates
        '
        Me.tboDuplicates.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tboDuplicates.Location = New System.Drawing.Point(515, 434)
        Me.tboDuplicates.Name = "tboDuplicates"
        Me.tboDuplicates.ReadOnly = True
        Me.tboDuplicates.Size = New System.Drawing.Size(50, 21)
        Me.tboDuplicates.TabIndex = 28
        Me.tboDuplicates.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDuplicates
        '
        Me.lblDuplicates.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDuplicates.AutoSize = True
        Me.lblDuplicates.Location = New System.Drawing.Point(441, 438)
        Me.lblDuplicates.Name = "lblDuplicates"
        Me.lblDuplicates.Size = New System.Drawing.Size(61, 13)
        Me.lblDuplicates.TabIndex = 27
        Me.lblDuplicates.Text = "Duplikate"
        '
        'btnTestEmail
        '
        Me.btnTestEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTestEmail.Location = New System.Drawing.Point(441, 404)
        Me.btnTestEmail.Name = "btnTestEmail"
        Me.btnTestEmail.Size = New System.Drawing.Size(128, 23)
        Me.btnTestEmail.TabIndex = 26
        Me.btnTestEmail.Text = "&Platzhalter prüfen"
        Me.ttSerienmail.SetToolTip(Me.btnTestEmail, "E-Mail an die eigene Adresse senden, um zu prüfen, ob für den markierten Empfänge" & _
        "r der Platzhalter %Anredeformel% im Text ersetzt werden konnte")
        Me.btnTestEmail.UseVisualStyleBackColor = True
        '
        'tboErrorRecords
        '
        Me.tboErrorRecords.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tboErrorRecords.Location = New System.Drawing.Point(378, 436)
        Me.tboErrorRecords.Name = "tboErrorRecords"
        Me.tboErrorRecords.ReadOnly = True
        Me.tboErrorRecords.Size = New System.Drawing.Size(50, 21)
        Me.tboErrorRecords.TabIndex = 25
        Me.tboErrorRecords.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblErrorRecords
        '
        Me.lblErrorRecords.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblErrorRecords.AutoSize = True
        Me.lblErrorRecords.Location = New System.Drawing.Point(303, 440)
        Me.lblErrorRecords.Name = "lblErrorRecords"
        Me.lblErrorRecords.Size = New System.Drawing.Size(62, 13)
        Me.lblErrorRecords.TabIndex = 24
        Me.lblErrorRecords.Text = "fehlerhaft"
        '
        'tboSelected2
        '
        Me.tboSelected2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tboSelected2.Location = New System.Drawing.Point(240, 436)
        Me.tboSelected2.Name = "tboSelected2"
        Me.tboSelected2.ReadOnly = True
        Me.tboSelected2.Size = New System.Drawing.Size(50, 21)
        Me.tboSelected2.TabIndex = 23
        Me.tboSelected2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSelected2
        '
        Me.lblSelected2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSelected2.AutoSize = True
        Me.lblSelected2.Location = New System.Drawing.Point(156, 439)
        Me.lblSelected2.Name = "lblSelected2"
        Me.lblSelected2.Size = New System.Drawing.Size(71, 13)
        Me.lblSelected2.TabIndex = 22
        Me.lblSelected2.Text = "ausgewählt"
        '
        'tboCountRecords2
        '
        Me.tboCountRecords2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tboCountRecords2.Location = New System.Drawing.Point(93, 437)
        Me.tboCountRecords2.Name = "tboCountRecords2"
        Me.tboCountRecords2.ReadOnly = True
        Me.tboCountRecords2.Size = New System.Drawing.Size(50, 21)
        Me.tboCountRecords2.TabIndex = 21
        Me.tboCountRecords2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCountRecords2
        '
        Me.lblCountRecords2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCountRecords2.AutoSize = True
        Me.lblCountRecords2.Location = New System.Drawing.Point(11, 439)
        Me.lblCountRecords2.Name = "lblCountRecords2"
        Me.lblCountRecords2.Size = New System.Drawing.Size(68, 13)
        Me.lblCountRecords2.TabIndex = 20
        Me.lblCountRecords2.Text = "Anz. Sätze"
        '
        'btnExcludeAll
        '
        Me.btnExcludeAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExcludeAll.Location = New System.Drawing.Point(157, 404)
        Me.btnExcludeAll.Name = "btnExcludeAll"
        Me.btnExcludeAll.Size = New System.Drawing.Size(128, 23)
        Me.btnExcludeAll.TabIndex = 19
        Me.btnExcludeAll.Text = "A&lle ausschließen"
        Me.btnExcludeAll.UseVisualStyleBackColor = True
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSelectAll.Location = New System.Drawing.Point(15, 404)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(128, 23)
        Me.btnSelectAll.TabIndex = 18
        Me.btnSelectAll.Text = "Alle &einbeziehen"
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'dgvRecipients
        '
        Me.dgvRecipients.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvRecipients.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvRecipients.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRecipients.Location = New System.Drawing.Point(15, 124)
        Me.dgvRecipients.Name = "dgvRecipients"
        Me.dgvRecipients.Size = New System.Drawing.Size(554, 269)
        Me.dgvRecipients.TabIndex = 17
        '
        'lblRecipients
        '
        Me.lblRecipients.AutoSize = True
        Me.lblRecipients.Location = New System.Drawing.Point(9, 73)
        Me.lblRecipients.Name = "lblRecipients"
        Me.lblRecipients.Size = New System.Drawing.Size(415, 13)
        Me.lblRecipients.TabIndex = 16
        Me.lblRecipients.Text = "Wählen Sie die Empfänger aus, denen Sie eine E-Mail senden möchten."
        '
        'l_3
        '
        Me.l_3.BackColor = System.Drawing.Color.LightBlue
        Me.l_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.l_3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_3.ImageIndex = 3
        Me.l_3.ImageList = Me.il_sample_32
        Me.l_3.Location = New System.Drawing.Point(5, 4)
        Me.l_3.Margin = New System.Windows.Forms.Padding(0)
        Me.l_3.Name = "l_3"
        Me.l_3.Padding = New System.Windows.Forms.Padding(9, 0, 9, 0)
        Me.l_3.Size = New System.Drawing.Size(580, 48)
        Me.l_3.TabIndex = 0
        Me.l_3.Text = "Empfänger"
        Me.l_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'p_4
        '
        Me.p_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_4.Controls.Add(Me.gboHinwiese)
        Me.p_4.Controls.Add(Me.gboOptions)
        Me.p_4.Controls.Add(Me.gboDatasource)
        Me.p_4.Controls.Add(Me.l_4)
        Me.p_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p_4.Location = New System.Drawing.Point(5, 4)
        Me.p_4.Margin = New System.Windows.Forms.Padding(0)
        Me.p_4.Name = "p_4"
        Me.p_4.Padding = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.p_4.Size = New System.Drawing.Size(592, 467)
        Me.p_4.TabIndex = 7
        '
        'gboHinwiese
        '
        Me.gboHinwiese.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gboHinwiese.Controls.Add(Me.tboHinweise)
        Me.gboHinwiese.Location = New System.Drawing.Point(15, 278)
        Me.gboHinwiese.Name = "gboHinwiese"
        Me.gboHinwiese.Size = New System.Drawing.Size(546, 175)
        Me.gboHinwiese.TabIndex = 6
        Me.gboHinwiese.TabStop = False
        Me.gboHinwiese.Text = "Hinweise"
        '
        'tboHinweise
        '
        Me.tboHinweise.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tboHinweise.BackColor = System.Drawing.SystemColors.Info
        Me.tboHinweise.Location = New System.Drawing.Point(10, 20)
        Me.tboHinweise.Multiline = True
        Me.tboHinweise.Name = "tboHinweise"
        Me.tboHinweise.ReadOnly = True
        Me.tboHinweise.Size = New System.Drawing.Size(530, 139)
        Me.tboHinweise.TabIndex = 0
        '
        'gboOptions
        '
        Me.gboOptions.Controls.Add(Me.chkCopy)
        Me.gboOptions.Controls.Add(Me.lblCopy)
        Me.gboOptions.Location = New System.Drawing.Point(15, 213)
        Me.gboOptions.Name = "gboOptions"
        Me.gboOptions.Size = New System.Drawing.Size(546, 59)
        Me.gboOptions.TabIndex = 5
        Me.gboOptions.TabStop = False
        Me.gboOptions.Text = "Optionen"
        '
        'chkCopy
        '
        Me.chkCopy.AutoSize = True
        Me.chkCopy.Checked = True
        Me.chkCopy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCopy.Location = New System.Drawing.Point(88, 26)
        Me.chkCopy.Name = "chkCopy"
        Me.chkCopy.Size = New System.Drawing.Size(15, 14)
        Me.chkCopy.TabIndex = 5
        Me.ttSerienmail.SetToolTip(Me.chkCopy, "Sollen die gesendeten E-Mails in den Ordner Gesendete Objekte gespeichert werden?")
        Me.chkCopy.UseVisualStyleBackColor = True
        '
        'lblCopy
        '
        Me.lblCopy.AutoSize = True
        Me.lblCopy.Location = New System.Drawing.Point(7, 26)
        Me.lblCopy.Name = "lblCopy"
        Me.lblCopy.Size = New System.Drawing.Size(45, 13)
        Me.lblCopy.TabIndex = 4
        Me.lblCopy.Text = "Kopie?"
        Me.ttSerienmail.SetToolTip(Me.lblCopy, "Sollen die gesendeten E-Mails in den Ordner Gesendete Objekte gespeichert werden?")
        '
        'gboDatasource
        '
        Me.gboDatasource.Controls.Add(Me.tboSelected)
        Me.gboDatasource.Controls.Add(Me.lblSelected)
        Me.gboDatasource.Controls.Add(Me.tboCountRecords)
        Me.gboDatasource.Controls.Add(Me.lblCountRecords)
        Me.gboDatasource.Controls.Add(Me.tboDatasource)
        Me.gboDatasource.Controls.Add(Me.Label1)
        Me.gboDatasource.Controls.Add(Me.tboFilename)
        Me.gboDatasource.Controls.Add(Me.lblFilename)
        Me.gboDatasource.Location = New System.Drawing.Point(15, 66)
        Me.gboDatasource.Name = "gboDatasource"
        Me.gboDatasource.Size = New System.Drawing.Size(546, 141)
        Me.gboDatasource.TabIndex = 4
        Me.gboDatasource.TabStop = False
        Me.gboDatasource.Text = "Datenquelle"
        '
        'tboSelected
        '
        Me.tboSelected.Location = New System.Drawing.Point(88, 111)
        Me.tboSelected.Name = "tboSelected"
        Me.tboSelected.ReadOnly = True
        Me.tboSelected.Size = New System.Drawing.Size(61, 21)
        Me.tboSelected.TabIndex = 7
        Me.tboSelected.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSelected
        '
        Me.lblSelected.AutoSize = True
        Me.lblSelected.Location = New System.Drawing.Point(7, 111)
        Me.lblSelected.Name = "lblSelected"
        Me.lblSelected.Size = New System.Drawing.Size(71, 13)
        Me.lblSelected.TabIndex = 6
        Me.lblSelected.Text = "ausgewählt"
        '
        'tboCountRecords
        '
        Me.tboCountRecords.Location = New System.Drawing.Point(88, 81)
        Me.tboCountRecords.Name = "tboCountRecords"
        Me.tboCountRecords.ReadOnly = True
        Me.tboCountRecords.Size = New System.Drawing.Size(61, 21)
        Me.tboCountRecords.TabIndex = 5
        Me.tboCountRecords.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCountRecords
        '
        Me.lblCountRecords.AutoSize = True
        Me.lblCountRecords.Location = New System.Drawing.Point(7, 81)
        Me.lblCountRecords.Name = "lblCountRecords"
        Me.lblCountRecords.Size = New System.Drawing.Size(68, 13)
        Me.lblCountRecords.TabIndex = 4
        Me.lblCountRecords.Text = "Anz. Sätze"
        '
        'tboDatasource
        '
        Me.tboDatasource.Location = New System.Drawing.Point(88, 54)
        Me.tboDatasource.Name = "tboDatasource"
        Me.tboDatasource.ReadOnly = True
        Me.tboDatasource.Size = New System.Drawing.Size(440, 21)
        Me.tboDatasource.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Datenquelle"
        '
        'tboFilename
        '
        Me.tboFilename.Location = New System.Drawing.Point(88, 24)
        Me.tboFilename.Name = "tboFilename"
        Me.tboFilename.ReadOnly = True
        Me.tboFilename.Size = New System.Drawing.Size(440, 21)
        Me.tboFilename.TabIndex = 1
        '
        'lblFilename
        '
        Me.lblFilename.AutoSize = True
        Me.lblFilename.Location = New System.Drawing.Point(7, 24)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(69, 13)
        Me.lblFilename.TabIndex = 0
        Me.lblFilename.Text = "Dateiname"
        '
        'l_4
        '
        Me.l_4.BackColor = System.Drawing.Color.LightBlue
        Me.l_4.Dock = System.Windows.Forms.DockStyle.Top
        Me.l_4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_4.ImageIndex = 3
        Me.l_4.ImageList = Me.il_sample_32
        Me.l_4.Location = New System.Drawing.Point(5, 4)
        Me.l_4.Margin = New System.Windows.Forms.Padding(0)
        Me.l_4.Name = "l_4"
        Me.l_4.Padding = New System.Windows.Forms.Padding(9, 0, 9, 0)
        Me.l_4.Size = New System.Drawing.Size(580, 48)
        Me.l_4.TabIndex = 0
        Me.l_4.Text = "Versand"
        Me.l_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'p_1
        '
        Me.p_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_1.Controls.Add(Me.btnDeleteRegistryKey)
        Me.p_1.Controls.Add(Me.btnBrowse)
        Me.p_1.Controls.Add(Me.tboDatabase)
        Me.p_1.Controls.Add(Me.lblDatabase)
        Me.p_1.Controls.Add(Me.l_workbook_recent)
        Me.p_1.Controls.Add(Me.lboMRU)
        Me.p_1.Controls.Add(Me.l_1)
        Me.p_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p_1.Location = New System.Drawing.Point(5, 4)
        Me.p_1.Margin = New System.Windows.Forms.Padding(0)
        Me.p_1.Name = "p_1"
        Me.p_1.Padding = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.p_1.Size = New System.Drawing.Size(592, 467)
        Me.p_1.TabIndex = 2
        '
        'btnDeleteRegistryKey
        '
        Me.btnDeleteRegistryKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteRegistryKey.Location = New System.Drawing.Point(8, 423)
        Me.btnDeleteRegistryKey.Name = "btnDeleteRegistryKey"
        Me.btnDeleteRegistryKey.Size = New System.Drawing.Size(75, 23)
        Me.btnDeleteRegistryKey.TabIndex = 6
        Me.btnDeleteRegistryKey.Text = "&Löschen"
        Me.btnDeleteRegistryKey.UseVisualStyleBackColor = True
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.Image = CType(resources.GetObject("btnBrowse.Image"), System.Drawing.Image)
        Me.btnBrowse.Location = New System.Drawing.Point(507, 103)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(75, 32)
        Me.btnBrowse.TabIndex = 5
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'tboDatabase
        '
        Me.tboDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tboDatabase.Location = New System.Drawing.Point(8, 106)
        Me.tboDatabase.Name = "tboDatabase"
        Me.tboDatabase.Size = New System.Drawing.Size(490, 21)
        Me.tboDatabase.TabIndex = 4
        '
        'lblDatabase
        '
        Me.lblDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDatabase.Location = New System.Drawing.Point(8, 82)
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.Size = New System.Drawing.Size(574, 21)
        Me.lblDatabase.TabIndex = 3
        Me.lblDatabase.Text = "Wählen Sie bitte eine AddressKit-Datenbank aus."
        Me.lblDatabase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'l_workbook_recent
        '
        Me.l_workbook_recent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.l_workbook_recent.Location = New System.Drawing.Point(8, 136)
        Me.l_workbook_recent.Name = "l_workbook_recent"
        Me.l_workbook_recent.Size = New System.Drawing.Size(574, 21)
        Me.l_workbook_recent.TabIndex = 2
        Me.l_workbook_recent.Text = "Kürzlich verwendete AddressKit-Datenbanken"
        Me.l_workbook_recent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lboMRU
        '
        Me.lboMRU.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lboMRU.FormattingEnabled = True
        Me.lboMRU.Location = New System.Drawing.Point(8, 165)
        Me.lboMRU.Name = "lboMRU"
        Me.lboMRU.ScrollAlwaysVisible = True
        Me.lboMRU.Size = New System.Drawing.Size(574, 251)
        Me.lboMRU.TabIndex = 1
        '
        'l_1
        '
        Me.l_1.BackColor = System.Drawing.Color.LightBlue
        Me.l_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.l_1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_1.ImageIndex = 0
        Me.l_1.ImageList = Me.il_sample_32
        Me.l_1.Location = New System.Drawing.Point(5, 4)
        Me.l_1.Margin = New System.Windows.Forms.Padding(0)
        Me.l_1.Name = "l_1"
        Me.l_1.Padding = New System.Windows.Forms.Padding(9, 0, 9, 0)
        Me.l_1.Size = New System.Drawing.Size(580, 48)
        Me.l_1.TabIndex = 0
        Me.l_1.Text = "Datenbank"
        Me.l_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'p_2
        '
        Me.p_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_2.Controls.Add(Me.btnExport)
        Me.p_2.Controls.Add(Me.btnDeleteDatasource)
        Me.p_2.Controls.Add(Me.btnInfoDatasource)
        Me.p_2.Controls.Add(Me.btnNewDatasource)
        Me.p_2.Controls.Add(Me.tc_table)
        Me.p_2.Controls.Add(Me.l_2)
        Me.p_2.Controls.Add(Me.lblDatasource)
        Me.p_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p_2.Location = New System.Drawing.Point(5, 4)
        Me.p_2.Margin = New System.Windows.Forms.Padding(0)
        Me.p_2.Name = "p_2"
        Me.p_2.Padding = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.p_2.Size = New System.Drawing.Size(592, 467)
        Me.p_2.TabIndex = 3
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExport.Location = New System.Drawing.Point(306, 435)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(91, 23)
        Me.btnExport.TabIndex = 8
        Me.btnExport.Text = "E&xportieren"
        Me.ttSerienmail.SetToolTip(Me.btnExport, "Empfängerdaten der markierten Datenquelle nach Excel exportieren")
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnDeleteDatasource
        '
        Me.btnDeleteDatasource.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteDatasource.Location = New System.Drawing.Point(107, 435)
        Me.btnDeleteDatasource.Name = "btnDeleteDatasource"
        Me.btnDeleteDatasource.Size = New System.Drawing.Size(91, 23)
        Me.btnDeleteDatasource.TabIndex = 7
        Me.btnDeleteDatasource.Text = "L&öschen"
        Me.ttSerienmail.SetToolTip(Me.btnDeleteDatasource, "Löschen der markierten Datenquelle ")
        Me.btnDeleteDatasource.UseVisualStyleBackColor = True
        '
        'btnInfoDatasource
        '
        Me.btnInfoDatasource.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnInfoDatasource.Location = New System.Drawing.Point(206, 435)
        Me.btnInfoDatasource.Name = "btnInfoDatasource"
        Me.btnInfoDatasource.Size = New System.Drawing.Size(91, 23)
        Me.btnInfoDatasource.TabIndex = 6
        Me.btnInfoDatasource.Text = "&Information"
        Me.ttSerienmail.SetToolTip(Me.btnInfoDatasource, "Informationen zur markierten Datenquelle")
        Me.btnInfoDatasource.UseVisualStyleBackColor = True
        '
        'btnNewDatasource
        '
        Me.btnNewDatasource.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNewDatasource.Location = New System.Drawing.Point(8, 435)
        Me.btnNewDatasource.Name = "btnNewDatasource"
        Me.btnNewDatasource.Size = New System.Drawing.Size(91, 23)
        Me.btnNewDatasource.TabIndex = 5
        Me.btnNewDatasource.Text = "&Hinzufügen"
        Me.ttSerienmail.SetToolTip(Me.btnNewDatasource, "Hinzufügen einer neuen Datenquelle")
        Me.btnNewDatasource.UseVisualStyleBackColor = True
        '
        'tc_table
        '
        Me.tc_table.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc_table.Controls.Add(Me.tp_table_1)
        Me.tc_table.Location = New System.Drawing.Point(8, 107)
        Me.tc_table.Name = "tc_table"
        Me.tc_table.SelectedIndex = 0
        Me.tc_table.Size = New System.Drawing.Size(574, 320)
        Me.tc_table.TabIndex = 1
        '
        'tp_table_1
        '
        Me.tp_table_1.Controls.Add(Me.lboDatasources)
        Me.tp_table_1.Location = New System.Drawing.Point(4, 22)
        Me.tp_table_1.Name = "tp_table_1"
        Me.tp_table_1.Padding = New System.Windows.Forms.Padding(3)
        Me.tp_table_1.Size = New System.Drawing.Size(566, 294)
        Me.tp_table_1.TabIndex = 0
        Me.tp_table_1.Text = "Datenquelle"
        Me.tp_table_1.UseVisualStyleBackColor = True
        '
        'lboDatasources
        '
        Me.lboDatasources.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lboDatasources.FormattingEnabled = True
        Me.lboDatasources.Items.AddRange(New Object() {""})
        Me.lboDatasources.Location = New System.Drawing.Point(6, 13)
        Me.lboDatasources.Name = "lboDatasources"
        Me.lboDatasources.ScrollAlwaysVisible = True
        Me.lboDatasources.Size = New System.Drawing.Size(554, 251)
        Me.lboDatasources.TabIndex = 2
        '
        'l_2
        '
        Me.l_2.BackColor = System.Drawing.Color.LightBlue
        Me.l_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.l_2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_2.ImageIndex = 1
        Me.l_2.ImageList = Me.il_sample_32
        Me.l_2.Location = New System.Drawing.Point(5, 4)
        Me.l_2.Margin = New System.Windows.Forms.Padding(0)
        Me.l_2.Name = "l_2"
        Me.l_2.Padding = New System.Windows.Forms.Padding(9, 0, 9, 0)
        Me.l_2.Size = New System.Drawing.Size(580, 48)
        Me.l_2.TabIndex = 0
        Me.l_2.Text = "Datenquelle"
        Me.l_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDatasource
        '
        Me.lblDatasource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDatasource.Location = New System.Drawing.Point(8, 82)
        Me.lblDatasource.Name = "lblDatasource"
        Me.lblDatasource.Size = New System.Drawing.Size(574, 21)
        Me.lblDatasource.TabIndex = 4
        Me.lblDatasource.Text = "Wählen Sie bitte eine Datenquelle oder legen Sie eine neue an."
        Me.lblDatasource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'b_finish
        '
        Me.b_finish.Dock = System.Windows.Forms.DockStyle.Fill
        Me.b_finish.Enabled = False
        Me.b_finish.Location = New System.Drawing.Point(607, 478)
        Me.b_finish.Name = "b_finish"
        Me.b_finish.Size = New System.Drawing.Size(118, 25)
        Me.b_finish.TabIndex = 10
        Me.b_finish.Text = "&Versenden"
        Me.b_finish.UseVisualStyleBackColor = True
        '
        'stsDatabase
        '
        Me.stsDatabase.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslDatabase, Me.tspSend})
        Me.stsDatabase.Location = New System.Drawing.Point(0, 506)
        Me.stsDatabase.Name = "stsDatabase"
        Me.stsDatabase.Size = New System.Drawing.Size(728, 22)
        Me.stsDatabase.TabIndex = 12
        '
        'tslDatabase
        '
        Me.tslDatabase.Name = "tslDatabase"
        Me.tslDatabase.Size = New System.Drawing.Size(70, 17)
        Me.tslDatabase.Text = "Datenbank: "
        '
        'tspSend
        '
        Me.tspSend.Name = "tspSend"
        Me.tspSend.Size = New System.Drawing.Size(200, 16)
        Me.tspSend.Visible = False
        '
        'ttSerienmail
        '
        '
        'frmSerienmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(728, 528)
        Me.Controls.Add(Me.stsDatabase)
        Me.Controls.Add(Me.tlb_sample)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimumSize = New System.Drawing.Size(744, 566)
        Me.Name = "frmSerienmail"
        Me.tlb_sample.ResumeLayout(False)
        Me.p_container.ResumeLayout(False)
        Me.p_3.ResumeLayout(False)
        Me.p_3.PerformLayout()
        CType(Me.dgvRecipients, System.ComponentModel.ISupportInitialize).EndInit()
        Me.p_4.ResumeLayout(False)
        Me.gboHinwiese.ResumeLayout(False)
        Me.gboHinwiese.PerformLayout()
        Me.gboOptions.ResumeLayout(False)
        Me.gboOptions.PerformLayout()
        Me.gboDatasource.ResumeLayout(False)
        Me.gboDatasource.PerformLayout()
        Me.p_1.ResumeLayout(False)
        Me.p_1.PerformLayout()
        Me.p_2.ResumeLayout(False)
        Me.tc_table.ResumeLayout(False)
        Me.tp_table_1.ResumeLayout(False)
        Me.stsDatabase.ResumeLayout(False)
        Me.stsDatabase.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlb_sample As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents b_1 As System.Windows.Forms.Button
    Friend WithEvents il_sample_32 As System.Windows.Forms.ImageList
    Friend WithEvents b_2 As System.Windows.Forms.Button
    Friend WithEvents b_3 As System.Windows.Forms.Button
    Friend WithEvents p_container As System.Windows.Forms.Panel
    Friend WithEvents p_1 As System.Windows.Forms.Panel
    Friend WithEvents l_1 As System.Windows.Forms.Label
    Friend WithEvents p_3 As System.Windows.Forms.Panel
    Friend WithEvents l_3 As System.Windows.Forms.Label
    Friend WithEvents p_2 As System.Windows.Forms.Panel
    Friend WithEvents l_2 As System.Windows.Forms.Label
    Friend WithEvents b_4 As System.Windows.Forms.Button
    Friend WithEvents b_next As System.Windows.Forms.Button
    Friend WithEvents b_previous As System.Windows.Forms.Button
    Friend WithEvents b_cancel As System.Windows.Forms.Button
    Friend WithEvents b_finish As System.Windows.Forms.Button
    Friend WithEvents p_4 As System.Windows.Forms.Panel
    Friend WithEvents l_4 As System.Windows.Forms.Label
    Friend WithEvents lboMRU As System.Windows.Forms.ListBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents tboDatabase As System.Windows.Forms.TextBox
    Friend WithEvents lblDatabase As System.Windows.Forms.Label
    Friend WithEvents l_workbook_recent As System.Windows.Forms.Label
    Friend WithEvents tc_table As System.Windows.Forms.TabControl
    Friend WithEvents tp_table_1 As System.Windows.Forms.TabPage
    Friend WithEvents lboDatasources As System.Windows.Forms.ListBox
    Friend WithEvents lblDatasource As System.Windows.Forms.Label
    Friend WithEvents stsDatabase As System.Windows.Forms.StatusStrip
    Friend WithEvents btnNewDatasource As System.Windows.Forms.Button
    Friend WithEvents tslDatabase As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ttSerienmail As System.Windows.Forms.ToolTip
    Friend WithEvents btnDeleteRegistryKey As System.Windows.Forms.Button
    Friend WithEvents gboHinwiese As System.Windows.Forms.GroupBox
    Friend WithEvents tboHinweise As System.Windows.Forms.TextBox
    Friend WithEvents gboOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkCopy As System.Windows.Forms.CheckBox
    Friend WithEvents lblCopy As System.Windows.Forms.Label
    Friend WithEvents gboDatasource As System.Windows.Forms.GroupBox
    Friend WithEvents tboSelected As System.Windows.Forms.TextBox
    Friend WithEvents lblSelected As System.Windows.Forms.Label
    Friend WithEvents tboCountRecords As System.Windows.Forms.TextBox
    Friend WithEvents lblCountRecords As System.Windows.Forms.Label
    Friend WithEvents tboDatasource As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tboFilename As System.Windows.Forms.TextBox
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents lblSelection As System.Windows.Forms.Label
    Friend WithEvents cboSelection As System.Windows.Forms.ComboBox
    Friend WithEvents tboDuplicates As System.Windows.Forms.TextBox
    Friend WithEvents lblDuplicates As System.Windows.Forms.Label
    Friend WithEvents btnTestEmail As System.Windows.Forms.Button
    Friend WithEvents tboErrorRecords As System.Windows.Forms.TextBox
    Friend WithEvents lblErrorRecords As System.Windows.Forms.Label
    Friend WithEvents tboSelected2 As System.Windows.Forms.TextBox
    Friend WithEvents lblSelected2 As System.Windows.Forms.Label
    Friend WithEvents tboCountRecords2 As System.Windows.Forms.TextBox
    Friend WithEvents lblCountRecords2 As System.Windows.Forms.Label
    Friend WithEvents btnExcludeAll As System.Windows.Forms.Button
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents dgvRecipients As System.Windows.Forms.DataGridView
    Friend WithEvents lblRecipients As System.Windows.Forms.Label
    Friend WithEvents ofdDatabase As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnDeleteDatasource As System.Windows.Forms.Button
    Friend WithEvents btnInfoDatasource As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents tspSend As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents btnFilter As System.Windows.Forms.Button

End Class
