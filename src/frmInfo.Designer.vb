<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfo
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
    'Kann mit dem Windows Form-Designer bearbeitet werden.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHerausgeber = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.pboLogo = New System.Windows.Forms.PictureBox
        Me.llbAddressKit = New System.Windows.Forms.LinkLabel
        Me.llbHomepage = New System.Windows.Forms.LinkLabel
        Me.lblAddressKit = New System.Windows.Forms.Label
        Me.lblHomepage = New System.Windows.Forms.Label
        Me.lblEmail = New System.Windows.Forms.Label
        Me.llbEmail = New System.Windows.Forms.LinkLabel
        Me.lblAdresse = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTelefon = New System.Windows.Forms.Label
        Me.lblFax = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        CType(Me.pboLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblHerausgeber
        '
        Me.lblHerausgeber.AutoSize = True
        Me.lblHerausgeber.Location = New System.Drawing.Point(9, 134)
        Me.lblHerausgeber.Name = "lblHerausgeber"
        Me.lblHerausgeber.Size = New System.Drawing.Size(211, 13)
        Me.lblHerausgeber.TabIndex = 0
        Me.lblHerausgeber.Text = "Musterfirma Software GmbH"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(86, 316)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(89, 23)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'pboLogo
        '
        Me.pboLogo.Image = Global.AddressKit_Outlook.My.Resources.Resources.ZalraRen_Logo300
        Me.pboLogo.Location = New System.Drawing.Point(12, 2)
        Me.pboLogo.Name = "pboLogo"
        Me.pboLogo.Size = New System.Drawing.Size(230, 99)
        Me.pboLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pboLogo.TabIndex = 2
        Me.pboLogo.TabStop = False
        '
        'llbAddressKit
        '
        Me.llbAddressKit.AutoSize = True
        Me.llbAddressKit.Location = New System.Drawing.Point(130, 261)
        Me.llbAddressKit.Name = "llbAddressKit"
        Me.llbAddressKit.Size = New System.Drawing.Size(97, 13)
        Me.llbAddressKit.TabIndex = 9
        Me.llbAddressKit.TabStop = True
        Me.llbAddressKit.Text = "www.addresskit.example"
        '
        'llbHomepage
        '
        Me.llbHomepage.AutoSize = True
        Me.llbHomepage.Location = New System.Drawing.Point(130, 239)
        Me.llbHomepage.Name = "llbHomepage"
        Me.llbHomepage.Size = New System.Drawing.Size(112, 13)
        Me.llbHomepage.TabIndex = 7
        Me.llbHomepage.TabStop = True
        Me.llbHomepage.Text = "www.musterfirma.example"
        '
        'lblAddressKit
        '
        Me.lblAddressKit.AutoSize = True
        Me.lblAddressKit.Location = New System.Drawing.Point(9, 261)
        Me.lblAddressKit.Name = "lblAddressKit"
        Me.lblAddressKit.Size = New System.Drawing.Size(115, 13)
        Me.lblAddressKit.TabIndex = 8
        Me.lblAddressKit.Text = "AddressKit-Homepage:"
        '
        'lblHomepage
        '
        Me.lblHomepage.AutoSize = True
        Me.lblHomepage.Location = New System.Drawing.Point(9, 239)
        Me.lblHomepage.Name = "lblHomepage"
        Me.lblHomepage.Size = New System.Drawing.Size(62, 13)
        Me.lblHomepage.TabIndex = 6
        Me.lblHomepage.Text = "Homepage:"
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Location = New System.Drawing.Point(9, 284)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(39, 13)
        Me.lblEmail.TabIndex = 10
        Me.lblEmail.Text = "E-Mail:"
        '
        'llbEmail
        '
        Me.llbEmail.AutoSize = True
        Me.llbEmail.Location = New System.Drawing.Point(130, 284)
        Me.llbEmail.Name = "llbEmail"
        Me.llbEmail.Size = New System.Drawing.Size(113, 13)
        Me.llbEmail.TabIndex = 11
        Me.llbEmail.TabStop = True
        Me.llbEmail.Text = "info@musterfirma.example"
        '
        'lblAdresse
        '
        Me.lblAdresse.AutoSize = True
        Me.lblAdresse.Location = New System.Drawing.Point(9, 152)
        Me.lblAdresse.Name = "lblAdresse"
        Me.lblAdresse.Size = New System.Drawing.Size(67, 13)
        Me.lblAdresse.TabIndex = 1
        Me.lblAdresse.Text = "Musterstr. 1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 170)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "12345 Musterstadt"
        '
        'lblTelefon
        '
        Me.lblTelefon.AutoSize = True
        Me.lblTelefon.Location = New System.Drawing.Point(9, 188)
        Me.lblTelefon.Name = "lblTelefon"
        Me.lblTelefon.Size = New System.Drawing.Size(123, 13)
        Me.lblTelefon.TabIndex = 4
        Me.lblTelefon.Text = "Tel. 01 23 / 45 67 8- 0"
        '
        'lblFax
        '
        Me.lblFax.AutoSize = True
        Me.lblFax.Location = New System.Drawing.Point(9, 206)
        Me.lblFax.Name = "lblFax"
        Me.lblFax.Size = New System.Drawing.Size(128, 13)
        Me.lblFax.TabIndex = 5
        Me.lblFax.Text = "Fax 01 23 / 45 67 8- 10"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(9, 104)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(115, 15)
        Me.lblVersion.TabIndex = 0
        Me.lblVersion.Text = "AddressKit Vers. "
        '
        'frmInfo
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(261, 351)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblFax)
        Me.Controls.Add(Me.lblTelefon)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblAdresse)
        Me.Controls.Add(Me.lblEmail)
        Me.Controls.Add(Me.llbEmail)
        Me.Controls.Add(Me.lblHomepage)
        Me.Controls.Add(Me.lblAddressKit)
        Me.Controls.Add(Me.llbHomepage)
        Me.Controls.Add(Me.llbAddressKit)
        Me.Controls.Add(Me.pboLogo)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblHerausgeber)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AddressKit - Information"
        CType(Me.pboLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHerausgeber As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents pboLogo As System.Windows.Forms.PictureBox
    Friend WithEvents llbAddressKit As System.Windows.Forms.LinkLabel
    Friend WithEvents llbHomepage As System.Windows.Forms.LinkLabel
    Friend WithEvents lblAddressKit As System.Windows.Forms.Label
    Friend WithEvents lblHomepage As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents llbEmail As System.Windows.Forms.LinkLabel
    Friend WithEvents lblAdresse As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTelefon As System.Windows.Forms.Label
    Friend WithEvents lblFax As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
End Class
