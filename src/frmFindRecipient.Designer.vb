<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFindRecipient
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblNachname = New System.Windows.Forms.Label
        Me.tboNachname = New System.Windows.Forms.TextBox
        Me.lblVorname = New System.Windows.Forms.Label
        Me.tboVorname = New System.Windows.Forms.TextBox
        Me.lblFirma = New System.Windows.Forms.Label
        Me.tboFirma = New System.Windows.Forms.TextBox
        Me.lblOrt = New System.Windows.Forms.Label
        Me.tboOrt = New System.Windows.Forms.TextBox
        Me.chkNurMitEmail = New System.Windows.Forms.CheckBox
        Me.btnSuchen = New System.Windows.Forms.Button
        Me.btnHilfe = New System.Windows.Forms.Button
        Me.dgvEmpfaenger = New System.Windows.Forms.DataGridView
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnAbbrechen = New System.Windows.Forms.Button
        CType(Me.dgvEmpfaenger, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblNachname
        '
        Me.lblNachname.AutoSize = True
        Me.lblNachname.Location = New System.Drawing.Point(12, 15)
        Me.lblNachname.Name = "lblNachname"
        Me.lblNachname.Text = "Nachname:"
        '
        'tboNachname
        '
        Me.tboNachname.Location = New System.Drawing.Point(90, 12)
        Me.tboNachname.Name = "tboNachname"
        Me.tboNachname.Size = New System.Drawing.Size(180, 20)
        Me.tboNachname.TabIndex = 0
        '
        'lblVorname
        '
        Me.lblVorname.AutoSize = True
        Me.lblVorname.Location = New System.Drawing.Point(290, 15)
        Me.lblVorname.Name = "lblVorname"
        Me.lblVorname.Text = "Vorname:"
        '
        'tboVorname
        '
        Me.tboVorname.Location = New System.Drawing.Point(360, 12)
        Me.tboVorname.Name = "tboVorname"
        Me.tboVorname.Size = New System.Drawing.Size(180, 20)
        Me.tboVorname.TabIndex = 1
        '
        'lblFirma
        '
        Me.lblFirma.AutoSize = True
        Me.lblFirma.Location = New System.Drawing.Point(12, 41)
        Me.lblFirma.Name = "lblFirma"
        Me.lblFirma.Text = "Firma:"
        '
        'tboFirma
        '
        Me.tboFirma.Location = New System.Drawing.Point(90, 38)
        Me.tboFirma.Name = "tboFirma"
        Me.tboFirma.Size = New System.Drawing.Size(180, 20)
        Me.tboFirma.TabIndex = 2
        '
        'lblOrt
        '
        Me.lblOrt.AutoSize = True
        Me.lblOrt.Location = New System.Drawing.Point(290, 41)
        Me.lblOrt.Name = "lblOrt"
        Me.lblOrt.Text = "Ort:"
        '
        'tboOrt
        '
        Me.tboOrt.Location = New System.Drawing.Point(360, 38)
        Me.tboOrt.Name = "tboOrt"
        Me.tboOrt.Size = New System.Drawing.Size(180, 20)
        Me.tboOrt.TabIndex = 3
        '
        'chkNurMitEmail
        '
        Me.chkNurMitEmail.AutoSize = True
        Me.chkNurMitEmail.Checked = True
        Me.chkNurMitEmail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNurMitEmail.Location = New System.Drawing.Point(90, 66)
        Me.chkNurMitEmail.Name = "chkNurMitEmail"
        Me.chkNurMitEmail.TabIndex = 4
        Me.chkNurMitEmail.Text = "nur mit E-Mail/Adresse?"
        '
        'btnSuchen
        '
        Me.btnSuchen.Location = New System.Drawing.Point(560, 10)
        Me.btnSuchen.Name = "btnSuchen"
        Me.btnSuchen.Size = New System.Drawing.Size(90, 23)
        Me.btnSuchen.TabIndex = 5
        Me.btnSuchen.Text = "Suchen"
        '
        'btnHilfe
        '
        Me.btnHilfe.Location = New System.Drawing.Point(560, 36)
        Me.btnHilfe.Name = "btnHilfe"
        Me.btnHilfe.Size = New System.Drawing.Size(90, 23)
        Me.btnHilfe.TabIndex = 6
        Me.btnHilfe.Text = "Hilfe"
        '
        'dgvEmpfaenger
        '
        Me.dgvEmpfaenger.AllowUserToAddRows = False
        Me.dgvEmpfaenger.AllowUserToDeleteRows = False
        Me.dgvEmpfaenger.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvEmpfaenger.Location = New System.Drawing.Point(12, 94)
        Me.dgvEmpfaenger.Name = "dgvEmpfaenger"
        Me.dgvEmpfaenger.ReadOnly = True
        Me.dgvEmpfaenger.RowHeadersVisible = False
        Me.dgvEmpfaenger.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvEmpfaenger.Size = New System.Drawing.Size(638, 260)
        Me.dgvEmpfaenger.TabIndex = 7
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(464, 366)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 23)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "OK"
        '
        'btnAbbrechen
        '
        Me.btnAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbbrechen.Location = New System.Drawing.Point(560, 366)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(90, 23)
        Me.btnAbbrechen.TabIndex = 9
        Me.btnAbbrechen.Text = "Abbrechen"
        '
        'frmFindRecipient
        '
        Me.AcceptButton = Me.btnSuchen
        Me.CancelButton = Me.btnAbbrechen
        Me.ClientSize = New System.Drawing.Size(662, 401)
        Me.Controls.Add(Me.lblNachname)
        Me.Controls.Add(Me.tboNachname)
        Me.Controls.Add(Me.lblVorname)
        Me.Controls.Add(Me.tboVorname)
        Me.Controls.Add(Me.lblFirma)
        Me.Controls.Add(Me.tboFirma)
        Me.Controls.Add(Me.lblOrt)
        Me.Controls.Add(Me.tboOrt)
        Me.Controls.Add(Me.chkNurMitEmail)
        Me.Controls.Add(Me.btnSuchen)
        Me.Controls.Add(Me.btnHilfe)
        Me.Controls.Add(Me.dgvEmpfaenger)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnAbbrechen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFindRecipient"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Empfänger suchen"
        CType(Me.dgvEmpfaenger, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNachname As System.Windows.Forms.Label
    Friend WithEvents tboNachname As System.Windows.Forms.TextBox
    Friend WithEvents lblVorname As System.Windows.Forms.Label
    Friend WithEvents tboVorname As System.Windows.Forms.TextBox
    Friend WithEvents lblFirma As System.Windows.Forms.Label
    Friend WithEvents tboFirma As System.Windows.Forms.TextBox
    Friend WithEvents lblOrt As System.Windows.Forms.Label
    Friend WithEvents tboOrt As System.Windows.Forms.TextBox
    Friend WithEvents chkNurMitEmail As System.Windows.Forms.CheckBox
    Friend WithEvents btnSuchen As System.Windows.Forms.Button
    Friend WithEvents btnHilfe As System.Windows.Forms.Button
    Friend WithEvents dgvEmpfaenger As System.Windows.Forms.DataGridView
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnAbbrechen As System.Windows.Forms.Button
End Class
