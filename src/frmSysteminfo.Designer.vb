<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSysteminfo
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim lblMachineName As System.Windows.Forms.Label = New System.Windows.Forms.Label
        Dim lblAppName As System.Windows.Forms.Label = New System.Windows.Forms.Label
        Dim lblAppDirectory As System.Windows.Forms.Label = New System.Windows.Forms.Label
        Dim lblScreenResolution As System.Windows.Forms.Label = New System.Windows.Forms.Label
        Dim lblAuthentication As System.Windows.Forms.Label = New System.Windows.Forms.Label
        Dim lblUsername As System.Windows.Forms.Label = New System.Windows.Forms.Label
        Dim lblIPAdresse As System.Windows.Forms.Label = New System.Windows.Forms.Label
        Dim lblMacAddress As System.Windows.Forms.Label = New System.Windows.Forms.Label
        Dim lblProcessorID As System.Windows.Forms.Label = New System.Windows.Forms.Label
        Me.gboBetriebssystem = New System.Windows.Forms.GroupBox
        Me.tboVersion = New System.Windows.Forms.TextBox
        Me.lblVersion = New System.Windows.Forms.Label
        Me.tboWindowsDirectory = New System.Windows.Forms.TextBox
        Me.lblWindowsDirectory = New System.Windows.Forms.Label
        Me.tboBetriebssystem = New System.Windows.Forms.TextBox
        Me.lblBetriebssystem = New System.Windows.Forms.Label
        Me.tboSystemDirectory = New System.Windows.Forms.TextBox
        Me.lblSystemDirectory = New System.Windows.Forms.Label
        Me.gpoAnwendung = New System.Windows.Forms.GroupBox
        Me.tboAppDirectory = New System.Windows.Forms.TextBox
        Me.tboAppName = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.gboOutlook = New System.Windows.Forms.GroupBox
        Me.tboDefaultStore = New System.Windows.Forms.TextBox
        Me.lblDefaultStore = New System.Windows.Forms.Label
        Me.tboProfile = New System.Windows.Forms.TextBox
        Me.lblProfile = New System.Windows.Forms.Label
        Me.tboExchangeServerName = New System.Windows.Forms.TextBox
        Me.lblExchangeServerName = New System.Windows.Forms.Label
        Me.tboOutlookStatus = New System.Windows.Forms.TextBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.tboOutlookVersion = New System.Windows.Forms.TextBox
        Me.lblOutlookVersion = New System.Windows.Forms.Label
        Me.gpoPC = New System.Windows.Forms.GroupBox
        Me.tboIPAdresse = New System.Windows.Forms.TextBox
        Me.tboScreenResolution = New System.Windows.Forms.TextBox
        Me.tboMachineName = New System.Windows.Forms.TextBox
        Me.gboUser = New System.Windows.Forms.GroupBox
        Me.tboAuthentication = New System.Windows.Forms.TextBox
        Me.tboUsername = New System.Windows.Forms.TextBox
        Me.tboMacAddress = New System.Windows.Forms.TextBox
        Me.tboProcessorID = New System.Windows.Forms.TextBox
        Me.gboBetriebssystem.SuspendLayout()
        Me.gpoAnwendung.SuspendLayout()
        Me.gboOutlook.SuspendLayout()
        Me.gpoPC.SuspendLayout()
        Me.gboUser.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblMachineName
        '
        lblMachineName.AutoSize = True
        lblMachineName.Location = New System.Drawing.Point(7, 16)
        lblMachineName.Name = "lblMachineName"
        lblMachineName.Size = New System.Drawing.Size(35, 13)
        lblMachineName.TabIndex = 0
        lblMachineName.Text = "Name"
        '
        'lblAppName
        '
        lblAppName.AutoSize = True
        lblAppName.Location = New System.Drawing.Point(7, 19)
        lblAppName.Name = "lblAppName"
        lblAppName.Size = New System.Drawing.Size(35, 13)
        lblAppName.TabIndex = 0
        lblAppName.Text = "Name"
        '
        'lblAppDirectory
        '
        lblAppDirectory.AutoSize = True
        lblAppDirectory.Location = New System.Drawing.Point(7, 45)
        lblAppDirectory.Name = "lblAppDirectory"
        lblAppDirectory.Size = New System.Drawing.Size(61, 13)
        lblAppDirectory.TabIndex = 2
        lblAppDirectory.Text = "Verzeichnis"
        '
        'lblScreenResolution
        '
        lblScreenResolution.AutoSize = True
        lblScreenResolution.Location = New System.Drawing.Point(7, 68)
        lblScreenResolution.Name = "lblScreenResolution"
        lblScreenResolution.Size = New System.Drawing.Size(100, 13)
        lblScreenResolution.TabIndex = 4
        lblScreenResolution.Text = "Bildschirmauflösung"
        '
        'lblAuthentication
        '
        lblAuthentication.AutoSize = True
        lblAuthentication.Location = New System.Drawing.Point(7, 45)
        lblAuthentication.Name = "lblAuthentication"
        lblAuthentication.Size = New System.Drawing.Size(85, 13)
        lblAuthentication.TabIndex = 2
        lblAuthentication.Text = "Authentifizierung"
        '
        'lblUsername
        '
        lblUsername.AutoSize = True
        lblUsername.Location = New System.Drawing.Point(7, 19)
        lblUsername.Name = "lblUsername"
        lblUsername.Size = New System.Drawing.Size(35, 13)
        lblUsername.TabIndex = 0
        lblUsername.Text = "Name"
        '
        'lblIPAdresse
        '
        lblIPAdresse.AutoSize = True
        lblIPAdresse.Location = New System.Drawing.Point(7, 42)
        lblIPAdresse.Name = "lblIPAdresse"
        lblIPAdresse.Size = New System.Drawing.Size(58, 13)
        lblIPAdresse.TabIndex = 2
        lblIPAdresse.Text = "IP-Adresse"
        '
        'gboBetriebssystem
        '
        Me.gboBetriebssystem.Controls.Add(Me.tboVersion)
        Me.gboBetriebssystem.Controls.Add(Me.lblVersion)
        Me.gboBetriebssystem.Controls.Add(Me.tboWindowsDirectory)
        Me.gboBetriebssystem.Controls.Add(Me.lblWindowsDirectory)
        Me.gboBetriebssystem.Controls.Add(Me.tboBetriebssystem)
        Me.gboBetriebssystem.Controls.Add(Me.lblBetriebssystem)
        Me.gboBetriebssystem.Controls.Add(Me.tboSystemDirectory)
        Me.gboBetriebssystem.Controls.Add(Me.lblSystemDirectory)
        Me.gboBetriebssystem.Location = New System.Drawing.Point(12, 165)
        Me.gboBetriebssystem.Name = "gboBetriebssystem"
        Me.gboBetriebssystem.Size = New System.Drawing.Size(398, 123)
        Me.gboBetriebssystem.TabIndex = 1
        Me.gboBetriebssystem.TabStop = False
        Me.gboBetriebssystem.Text = "Betriebssystem"
        '
        'tboVersion
        '
        Me.tboVersion.BackColor = System.Drawing.SystemColors.Info
        Me.tboVersion.Location = New System.Drawing.Point(120, 97)
        Me.tboVersion.Name = "tboVersion"
        Me.tboVersion.ReadOnly = True
        Me.tboVersion.Size = New System.Drawing.Size(262, 20)
        Me.tboVersion.TabIndex = 7
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(6, 97)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(42, 13)
        Me.lblVersion.TabIndex = 6
        Me.lblVersion.Text = "Version"
        '
        'tboWindowsDirectory
        '
        Me.tboWindowsDirectory.BackColor = System.Drawing.SystemColors.Info
        Me.tboWindowsDirectory.Location = New System.Drawing.Point(120, 45)
        Me.tboWindowsDirectory.Name = "tboWindowsDirectory"
        Me.tboWindowsDirectory.ReadOnly = True
        Me.tboWindowsDirectory.Size = New System.Drawing.Size(262, 20)
        Me.tboWindowsDirectory.TabIndex = 3
        '
        'lblWindowsDirectory
        '
        Me.lblWindowsDirectory.AutoSize = True
        Me.lblWindowsDirectory.Location = New System.Drawing.Point(6, 45)
        Me.lblWindowsDirectory.Name = "lblWindowsDirectory"
        Me.lblWindowsDirectory.Size = New System.Drawing.Size(108, 13)
        Me.lblWindowsDirectory.TabIndex = 2
        Me.lblWindowsDirectory.Text = "Windows-Verzeichnis"
        '
        'tboBetriebssystem
        '
        Me.tboBetriebssystem.BackColor = System.Drawing.SystemColors.Info
        Me.tboBetriebssystem.Location = New System.Drawing.Point(120, 19)
        Me.tboBetriebssystem.Name = "tboBetriebssystem"
        Me.tboBetriebssystem.ReadOnly = True
        Me.tboBetriebssystem.Size = New System.Drawing.Size(262, 20)
        Me.tboBetriebssystem.TabIndex = 1
        '
        'lblBetriebssystem
        '
        Me.lblBetriebssystem.AutoSize = True
        Me.lblBetriebssystem.Location = New System.Drawing.Point(6, 19)
        Me.lblBetriebssystem.Name = "lblBetriebssystem"
        Me.lblBetriebssystem.Size = New System.Drawing.Size(77, 13)
        Me.lblBetriebssystem.TabIndex = 0
        Me.lblBetriebssystem.Text = "Betriebssystem"
        '
        'tboSystemDirectory
        '
        Me.tboSystemDirectory.BackColor = System.Drawing.SystemColors.Info
        Me.tboSystemDirectory.Location = New System.Drawing.Point(120, 71)
        Me.tboSystemDirectory.Name = "tboSystemDirectory"
        Me.tboSystemDirectory.ReadOnly = True
        Me.tboSystemDirectory.Size = New System.Drawing.Size(262, 20)
        Me.tboSystemDirectory.TabIndex = 5
        '
        'lblSystemDirectory
        '
        Me.lblSystemDirectory.AutoSize = True
        Me.lblSystemDirectory.Location = New System.Drawing.Point(6, 71)
        Me.lblSystemDirectory.Name = "lblSystemDirectory"
        Me.lblSystemDirectory.Size = New System.Drawing.Size(98, 13)
        Me.lblSystemDirectory.TabIndex = 4
        Me.lblSystemDirectory.Text = "System-Verzeichnis"
        '
        'gpoAnwendung
        '
        Me.gpoAnwendung.Controls.Add(Me.tboAppDirectory)
        Me.gpoAnwendung.Controls.Add(lblAppDirectory)
        Me.gpoAnwendung.Controls.Add(Me.tboAppName)
        Me.gpoAnwendung.Controls.Add(lblAppName)
        Me.gpoAnwendung.Location = New System.Drawing.Point(11, 463)
        Me.gpoAnwendung.Name = "gpoAnwendung"
        Me.gpoAnwendung.Size = New System.Drawing.Size(399, 77)
        Me.gpoAnwendung.TabIndex = 3
        Me.gpoAnwendung.TabStop = False
        Me.gpoAnwendung.Text = "Anwendung"
        '
        'tboAppDirectory
        '
        Me.tboAppDirectory.BackColor = System.Drawing.SystemColors.Info
        Me.tboAppDirectory.Location = New System.Drawing.Point(121, 45)
        Me.tboAppDirectory.Name = "tboAppDirectory"
        Me.tboAppDirectory.ReadOnly = True
        Me.tboAppDirectory.Size = New System.Drawing.Size(262, 20)
        Me.tboAppDirectory.TabIndex = 3
        '
        'tboAppName
        '
        Me.tboAppName.BackColor = System.Drawing.SystemColors.Info
        Me.tboAppName.Location = New System.Drawing.Point(121, 19)
        Me.tboAppName.Name = "tboAppName"
        Me.tboAppName.ReadOnly = True
        Me.tboAppName.Size = New System.Drawing.Size(262, 20)
        Me.tboAppName.TabIndex = 1
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(160, 647)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'gboOutlook
        '
        Me.gboOutlook.Controls.Add(Me.tboDefaultStore)
        Me.gboOutlook.Controls.Add(Me.lblDefaultStore)
        Me.gboOutlook.Controls.Add(Me.tboProfile)
        Me.gboOutlook.Controls.Add(Me.lblProfile)
        Me.gboOutlook.Controls.Add(Me.tboExchangeServerName)
        Me.gboOutlook.Controls.Add(Me.lblExchangeServerName)
        Me.gboOutlook.Controls.Add(Me.tboOutlookStatus)
        Me.gboOutlook.Controls.Add(Me.lblStatus)
        Me.gboOutlook.Controls.Add(Me.tboOutlookVersion)
        Me.gboOutlook.Controls.Add(Me.lblOutlookVersion)
        Me.gboOutlook.Location = New System.Drawing.Point(12, 294)
        Me.gboOutlook.Name = "gboOutlook"
        Me.gboOutlook.Size = New System.Drawing.Size(398, 163)
        Me.gboOutlook.TabIndex = 2
        Me.gboOutlook.TabStop = False
        Me.gboOutlook.Text = "Outlook"
        '
        'tboDefaultStore
        '
        Me.tboDefaultStore.BackColor = System.Drawing.SystemColors.Info
        Me.tboDefaultStore.Location = New System.Drawing.Point(120, 127)
        Me.tboDefaultStore.Name = "tboDefaultStore"
        Me.tboDefaultStore.ReadOnly = True
        Me.tboDefaultStore.Size = New System.Drawing.Size(262, 20)
        Me.tboDefaultStore.TabIndex = 9
        '
        'lblDefaultStore
        '
        Me.lblDefaultStore.AutoSize = True
        Me.lblDefaultStore.Location = New System.Drawing.Point(7, 127)
        Me.lblDefaultStore.Name = "lblDefaultStore"
        Me.lblDefaultStore.Size = New System.Drawing.Size(95, 13)
        Me.lblDefaultStore.TabIndex = 8
        Me.lblDefaultStore.Text = "Standard-Postfach"
        '
        'tboProfile
        '
        Me.tboProfile.BackColor = System.Drawing.SystemColors.Info
        Me.tboProfile.Location = New System.Drawing.Point(120, 101)
        Me.tboProfile.Name = "tboProfile"
        Me.tboProfile.ReadOnly = True
        Me.tboProfile.Size = New System.Drawing.Size(262, 20)
        Me.tboProfile.TabIndex = 7
        '
        'lblProfile
        '
        Me.lblProfile.AutoSize = True
        Me.lblProfile.Location = New System.Drawing.Point(7, 101)
        Me.lblProfile.Name = "lblProfile"
        Me.lblProfile.Size = New System.Drawing.Size(30, 13)
        Me.lblProfile.TabIndex = 6
        Me.lblProfile.Text = "Profil"
        '
        'tboExchangeServerName
        '
        Me.tboExchangeServerName.BackColor = System.Drawing.SystemColors.Info
        Me.tboExchangeServerName.Location = New System.Drawing.Point(120, 73)
        Me.tboExchangeServerName.Name = "tboExchangeServerName"
        Me.tboExchangeServerName.ReadOnly = True
        Me.tboExchangeServerName.Size = New System.Drawing.Size(262, 20)
        Me.tboExchangeServerName.TabIndex = 5
        '
        'lblExchangeServerName
        '
        Me.lblExchangeServerName.AutoSize = True
        Me.lblExchangeServerName.Location = New System.Drawing.Point(7, 73)
        Me.lblExchangeServerName.Name = "lblExchangeServerName"
        Me.lblExchangeServerName.Size = New System.Drawing.Size(89, 13)
        Me.lblExchangeServerName.TabIndex = 4
        Me.lblExchangeServerName.Text = "Exchange Server"
        '
        'tboOutlookStatus
        '
        Me.tboOutlookStatus.BackColor = System.Drawing.SystemColors.Info
        Me.tboOutlookStatus.Location = New System.Drawing.Point(120, 46)
        Me.tboOutlookStatus.Name = "tboOutlookStatus"
        Me.tboOutlookStatus.ReadOnly = True
        Me.tboOutlookStatus.Size = New System.Drawing.Size(262, 20)
        Me.tboOutlookStatus.TabIndex = 3
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(6, 46)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(37, 13)
        Me.lblStatus.TabIndex = 2
        Me.lblStatus.Text = "Status"
        '
        'tboOutlookVersion
        '
        Me.tboOutlookVersion.BackColor = System.Drawing.SystemColors.Info
        Me.tboOutlookVersion.Location = New System.Drawing.Point(120, 19)
        Me.tboOutlookVersion.Name = "tboOutlookVersion"
        Me.tboOutlookVersion.ReadOnly = True
        Me.tboOutlookVersion.Size = New System.Drawing.Size(262, 20)
        Me.tboOutlookVersion.TabIndex = 1
        '
        'lblOutlookVersion
        '
        Me.lblOutlookVersion.AutoSize = True
        Me.lblOutlookVersion.Location = New System.Drawing.Point(6, 19)
        Me.lblOutlookVersion.Name = "lblOutlookVersion"
        Me.lblOutlookVersion.Size = New System.Drawing.Size(42, 13)
        Me.lblOutlookVersion.TabIndex = 0
        Me.lblOutlookVersion.Text = "Version"
        '
        'gpoPC
        '
        Me.gpoPC.Controls.Add(Me.tboProcessorID)
        Me.gpoPC.Controls.Add(lblProcessorID)
        Me.gpoPC.Controls.Add(Me.tboMacAddress)
        Me.gpoPC.Controls.Add(lblMacAddress)
        Me.gpoPC.Controls.Add(Me.tboIPAdresse)
        Me.gpoPC.Controls.Add(lblIPAdresse)
        Me.gpoPC.Controls.Add(Me.tboScreenResolution)
        Me.gpoPC.Controls.Add(lblScreenResolution)
        Me.gpoPC.Controls.Add(Me.tboMachineName)
        Me.gpoPC.Controls.Add(lblMachineName)
        Me.gpoPC.Location = New System.Drawing.Point(12, 12)
        Me.gpoPC.Name = "gpoPC"
        Me.gpoPC.Size = New System.Drawing.Size(398, 147)
        Me.gpoPC.TabIndex = 0
        Me.gpoPC.TabStop = False
        Me.gpoPC.Text = "PC"
        '
        'tboIPAdresse
        '
        Me.tboIPAdresse.BackColor = System.Drawing.SystemColors.Info
        Me.tboIPAdresse.Location = New System.Drawing.Point(120, 42)
        Me.tboIPAdresse.Name = "tboIPAdresse"
        Me.tboIPAdresse.ReadOnly = True
        Me.tboIPAdresse.Size = New System.Drawing.Size(262, 20)
        Me.tboIPAdresse.TabIndex = 3
        '
        'tboScreenResolution
        '
        Me.tboScreenResolution.BackColor = System.Drawing.SystemColors.Info
        Me.tboScreenResolution.Location = New System.Drawing.Point(120, 68)
        Me.tboScreenResolution.Name = "tboScreenResolution"
        Me.tboScreenResolution.ReadOnly = True
        Me.tboScreenResolution.Size = New System.Drawing.Size(262, 20)
        Me.tboScreenResolution.TabIndex = 5
        '
        'tboMachineName
        '
        Me.tboMachineName.BackColor = System.Drawing.SystemColors.Info
        Me.tboMachineName.Location = New System.Drawing.Point(120, 16)
        Me.tboMachineName.Name = "tboMachineName"
        Me.tboMachineName.ReadOnly = True
        Me.tboMachineName.Size = New System.Drawing.Size(262, 20)
        Me.tboMachineName.TabIndex = 1
        '
        'gboUser
        '
        Me.gboUser.Controls.Add(Me.tboAuthentication)
        Me.gboUser.Controls.Add(lblAuthentication)
        Me.gboUser.Controls.Add(Me.tboUsername)
        Me.gboUser.Controls.Add(lblUsername)
        Me.gboUser.Location = New System.Drawing.Point(12, 546)
        Me.gboUser.Name = "gboUser"
        Me.gboUser.Size = New System.Drawing.Size(399, 80)
        Me.gboUser.TabIndex = 4
        Me.gboUser.TabStop = False
        Me.gboUser.Text = "User"
        '
        'tboAuthentication
        '
        Me.tboAuthentication.BackColor = System.Drawing.SystemColors.Info
        Me.tboAuthentication.Location = New System.Drawing.Point(121, 45)
        Me.tboAuthentication.Name = "tboAuthentication"
        Me.tboAuthentication.ReadOnly = True
        Me.tboAuthentication.Size = New System.Drawing.Size(262, 20)
        Me.tboAuthentication.TabIndex = 3
        '
        'tboUsername
        '
        Me.tboUsername.BackColor = System.Drawing.SystemColors.Info
        Me.tboUsername.Location = New System.Drawing.Point(121, 19)
        Me.tboUsername.Name = "tboUsername"
        Me.tboUsername.ReadOnly = True
        Me.tboUsername.Size = New System.Drawing.Size(262, 20)
        Me.tboUsername.TabIndex = 1
        '
        'tboMacAddress
        '
        Me.tboMacAddress.BackColor = System.Drawing.SystemColors.Info
        Me.tboMacAddress.Location = New System.Drawing.Point(120, 94)
        Me.tboMacAddress.Name = "tboMacAddress"
        Me.tboMacAddress.ReadOnly = True
        Me.tboMacAddress.Size = New System.Drawing.Size(262, 20)
        Me.tboMacAddress.TabIndex = 7
        '
        'lblMacAddress
        '
        lblMacAddress.AutoSize = True
        lblMacAddress.Location = New System.Drawing.Point(7, 94)
        lblMacAddress.Name = "lblMacAddress"
        lblMacAddress.Size = New System.Drawing.Size(71, 13)
        lblMacAddress.TabIndex = 6
        lblMacAddress.Text = "MAC-Adresse"
        '
        'tboProcessorID
        '
        Me.tboProcessorID.BackColor = System.Drawing.SystemColors.Info
        Me.tboProcessorID.Location = New System.Drawing.Point(120, 120)
        Me.tboProcessorID.Name = "tboProcessorID"
        Me.tboProcessorID.ReadOnly = True
        Me.tboProcessorID.Size = New System.Drawing.Size(262, 20)
        Me.tboProcessorID.TabIndex = 9
        '
        'lblProcessorID
        '
        lblProcessorID.AutoSize = True
        lblProcessorID.Location = New System.Drawing.Point(7, 120)
        lblProcessorID.Name = "lblProcessorID"
        lblProcessorID.Size = New System.Drawing.Size(67, 13)
        lblProcessorID.TabIndex = 8
        lblProcessorID.Text = "Prozessor-ID"
        '
        'frmSysteminfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(438, 674)
        Me.Controls.Add(Me.gboUser)
        Me.Controls.Add(Me.gpoPC)
        Me.Controls.Add(Me.gboOutlook)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.gpoAnwendung)
        Me.Controls.Add(Me.gboBetriebssystem)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSysteminfo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Syteminformationen"
        Me.gboBetriebssystem.ResumeLayout(False)
        Me.gboBetriebssystem.PerformLayout()
        Me.gpoAnwendung.ResumeLayout(False)
        Me.gpoAnwendung.PerformLayout()
        Me.gboOutlook.ResumeLayout(False)
        Me.gboOutlook.PerformLayout()
        Me.gpoPC.ResumeLayout(False)
        Me.gpoPC.PerformLayout()
        Me.gboUser.ResumeLayout(False)
        Me.gboUser.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gboBetriebssystem As System.Windows.Forms.GroupBox
    Friend WithEvents tboSystemDirectory As System.Windows.Forms.TextBox
    Friend WithEvents lblSystemDirectory As System.Windows.Forms.Label
    Friend WithEvents gpoAnwendung As System.Windows.Forms.GroupBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents tboBetriebssystem As System.Windows.Forms.TextBox
    Friend WithEvents lblBetriebssystem As System.Windows.Forms.Label
    Friend WithEvents tboWindowsDirectory As System.Windows.Forms.TextBox
    Friend WithEvents lblWindowsDirectory As System.Windows.Forms.Label
    Friend WithEvents tboVersion As System.Windows.Forms.TextBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents gboOutlook As System.Windows.Forms.GroupBox
    Friend WithEvents tboOutlookVersion As System.Windows.Forms.TextBox
    Friend WithEvents lblOutlookVersion As System.Windows.Forms.Label
    Friend WithEvents tboOutlookStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents tboExchangeServerName As System.Windows.Forms.TextBox
    Friend WithEvents lblExchangeServerName As System.Windows.Forms.Label
    Friend WithEvents gpoPC As System.Windows.Forms.GroupBox
    Friend WithEvents tboMachineName As System.Windows.Forms.TextBox
    Friend WithEvents tboAppName As System.Windows.Forms.TextBox
    Friend WithEvents tboAppDirectory As System.Windows.Forms.TextBox
    Friend WithEvents tboScreenResolution As System.Windows.Forms.TextBox
    Friend WithEvents gboUser As System.Windows.Forms.GroupBox
    Friend WithEvents tboAuthentication As System.Windows.Forms.TextBox
    Friend WithEvents tboUsername As System.Windows.Forms.TextBox
    Friend WithEvents tboIPAdresse As System.Windows.Forms.TextBox
    Friend WithEvents tboProfile As System.Windows.Forms.TextBox
    Friend WithEvents lblProfile As System.Windows.Forms.Label
    Friend WithEvents tboDefaultStore As System.Windows.Forms.TextBox
    Friend WithEvents lblDefaultStore As System.Windows.Forms.Label
    Friend WithEvents tboProcessorID As System.Windows.Forms.TextBox
    Friend WithEvents tboMacAddress As System.Windows.Forms.TextBox

End Class
