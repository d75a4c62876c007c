<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatenbank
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
        Me.ofdDatenbank = New System.Windows.Forms.OpenFileDialog
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnAbbrechen = New System.Windows.Forms.Button
        Me.lblAccessDatabase = New System.Windows.Forms.Label
        Me.tboAccessDatabase = New System.Windows.Forms.TextBox
        Me.gbo = New System.Windows.Forms.GroupBox
        Me.btnDatabaseAccess = New System.Windows.Forms.Button
        Me.gbo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(145, 83)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 23)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnAbbrechen
        '
        Me.btnAbbrechen.Location = New System.Drawing.Point(265, 83)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(90, 23)
        Me.btnAbbrechen.TabIndex = 13
        Me.btnAbbrechen.Text = "&Abbrechen"
        Me.btnAbbrechen.UseVisualStyleBackColor = True
        '
        'lblAccessDatabase
        '
        Me.lblAccessDatabase.AutoSize = True
        Me.lblAccessDatabase.Location = New System.Drawing.Point(7, 22)
        Me.lblAccessDatabase.Name = "lblAccessDatabase"
        Me.lblAccessDatabase.Size = New System.Drawing.Size(98, 13)
        Me.lblAccessDatabase.TabIndex = 8
        Me.lblAccessDatabase.Text = "Access-Datenbank"
        '
        'tboAccessDatabase
        '
        Me.tboAccessDatabase.Location = New System.Drawing.Point(133, 19)
        Me.tboAccessDatabase.Name = "tboAccessDatabase"
        Me.tboAccessDatabase.Size = New System.Drawing.Size(345, 20)
        Me.tboAccessDatabase.TabIndex = 9
        '
        'gbo
        '
        Me.gbo.Controls.Add(Me.tboAccessDatabase)
        Me.gbo.Controls.Add(Me.lblAccessDatabase)
        Me.gbo.Controls.Add(Me.btnDatabaseAccess)
        Me.gbo.Location = New System.Drawing.Point(12, 12)
        Me.gbo.Name = "gbo"
        Me.gbo.Size = New System.Drawing.Size(525, 52)
        Me.gbo.TabIndex = 2
        Me.gbo.TabStop = False
        Me.gbo.Text = "AddressKit-Datenbank"
        '
        'btnDatabaseAccess
        '
        Me.btnDatabaseAccess.Image = My.Resources.Resources.openfolderHS
        Me.btnDatabaseAccess.Location = New System.Drawing.Point(484, 19)
        Me.btnDatabaseAccess.Name = "btnDatabaseAccess"
        Me.btnDatabaseAccess.Size = New System.Drawing.Size(34, 23)
        Me.btnDatabaseAccess.TabIndex = 15
        Me.btnDatabaseAccess.UseVisualStyleBackColor = True
        '
        'frmDatenbank
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(571, 126)
        Me.Controls.Add(Me.gbo)
        Me.Controls.Add(Me.btnAbbrechen)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmDatenbank"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AddressKit - Konfiguration"
        Me.gbo.ResumeLayout(False)
        Me.gbo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ofdDatenbank As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnAbbrechen As System.Windows.Forms.Button
    Friend WithEvents lblAccessDatabase As System.Windows.Forms.Label
    Friend WithEvents tboAccessDatabase As System.Windows.Forms.TextBox
    Friend WithEvents btnDatabaseAccess As System.Windows.Forms.Button
    Friend WithEvents gbo As System.Windows.Forms.GroupBox
End Class
