<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAusgabe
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
        Me.lblDatenquelle = New System.Windows.Forms.Label
        Me.tboDatasource = New System.Windows.Forms.TextBox
        Me.tboCountRecords = New System.Windows.Forms.TextBox
        Me.lblAnzahl = New System.Windows.Forms.Label
        Me.tboCountRecordsExclusion = New System.Windows.Forms.TextBox
        Me.lblAnzahlAusschluss = New System.Windows.Forms.Label
        Me.chkExport = New System.Windows.Forms.CheckBox
        Me.chkExportExclusion = New System.Windows.Forms.CheckBox
        Me.btnExport = New System.Windows.Forms.Button
        Me.btnAbbrechen = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblDatenquelle
        '
        Me.lblDatenquelle.AutoSize = True
        Me.lblDatenquelle.Location = New System.Drawing.Point(13, 13)
        Me.lblDatenquelle.Name = "lblDatenquelle"
        Me.lblDatenquelle.Size = New System.Drawing.Size(64, 13)
        Me.lblDatenquelle.TabIndex = 0
        Me.lblDatenquelle.Text = "Datenquelle"
        '
        'tboDatasource
        '
        Me.tboDatasource.Location = New System.Drawing.Point(16, 30)
        Me.tboDatasource.Name = "tboDatasource"
        Me.tboDatasource.ReadOnly = True
        Me.tboDatasource.Size = New System.Drawing.Size(363, 20)
        Me.tboDatasource.TabIndex = 1
        Me.tboDatasource.TabStop = False
        '
        'tboCountRecords
        '
        Me.tboCountRecords.Location = New System.Drawing.Point(16, 70)
        Me.tboCountRecords.Name = "tboCountRecords"
        Me.tboCountRecords.ReadOnly = True
        Me.tboCountRecords.Size = New System.Drawing.Size(363, 20)
        Me.tboCountRecords.TabIndex = 3
        Me.tboCountRecords.TabStop = False
        '
        'lblAnzahl
        '
        Me.lblAnzahl.AutoSize = True
        Me.lblAnzahl.Location = New System.Drawing.Point(13, 53)
        Me.lblAnzahl.Name = "lblAnzahl"
        Me.lblAnzahl.Size = New System.Drawing.Size(189, 13)
        Me.lblAnzahl.TabIndex = 2
        Me.lblAnzahl.Text = "Anzahl der berücksichtigen Empfänger"
        '
        'tboCountRecordsExclusion
        '
        Me.tboCountRecordsExclusion.Location = New System.Drawing.Point(16, 110)
        Me.tboCountRecordsExclusion.Name = "tboCountRecordsExclusion"
        Me.tboCountRecordsExclusion.ReadOnly = True
        Me.tboCountRecordsExclusion.Size = New System.Drawing.Size(363, 20)
        Me.tboCountRecordsExclusion.TabIndex = 5
        Me.tboCountRecordsExclusion.TabStop = False
        '
        'lblAnzahlAusschluss
        '
        Me.lblAnzahlAusschluss.AutoSize = True
        Me.lblAnzahlAusschluss.Location = New System.Drawing.Point(13, 93)
        Me.lblAnzahlAusschluss.Name = "lblAnzahlAusschluss"
        Me.lblAnzahlAusschluss.Size = New System.Drawing.Size(201, 13)
        Me.lblAnzahlAusschluss.TabIndex = 4
        Me.lblAnzahlAusschluss.Text = "Anzahl der unberücksichtigen Empfänger"
        '
        'chkExport
        '
        Me.chkExport.AutoSize = True
        Me.chkExport.Location = New System.Drawing.Point(16, 146)
        Me.chkExport.Name = "chkExport"
        Me.chkExport.Size = New System.Drawing.Size(311, 17)
        Me.chkExport.TabIndex = 6
        Me.chkExport.Text = "Export der berücksichtigten Empfänger nach Microsoft Excel"
        Me.chkExport.UseVisualStyleBackColor = True
        '
        'chkExportExclusion
        '
        Me.chkExportExclusion.AutoSize = True
        Me.chkExportExclusion.Location = New System.Drawing.Point(16, 169)
        Me.chkExportExclusion.Name = "chkExportExclusion"
        Me.chkExportExclusion.Size = New System.Drawing.Size(323, 17)
        Me.chkExportExclusion.TabIndex = 7
        Me.chkExportExclusion.Text = "Export der unberücksichtigten Empfänger nach Microsoft Excel"
        Me.chkExportExclusion.UseVisualStyleBackColor = True
        '
        'btnExport
        '
        Me.btnExport.Location = New System.Drawing.Point(16, 206)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(103, 23)
        Me.btnExport.TabIndex = 8
        Me.btnExport.Text = "&Exportieren"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnAbbrechen
        '
        Me.btnAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbbrechen.Location = New System.Drawing.Point(280, 206)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(99, 23)
        Me.btnAbbrechen.TabIndex = 9
        Me.btnAbbrechen.Text = "&Abbrechen"
        Me.btnAbbrechen.UseVisualStyleBackColor = True
        '
        'frmAusgabe
        '
        Me.AcceptButton = Me.btnExport
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAbbrechen
        Me.ClientSize = New System.Drawing.Size(423, 241)
        Me.Controls.Add(Me.btnAbbrechen)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.chkExportExclusion)
        Me.Controls.Add(Me.chkExport)
        Me.Controls.Add(Me.tboCountRecordsExclusion)
        Me.Controls.Add(Me.lblAnzahlAusschluss)
        Me.Controls.Add(Me.tboCountRecords)
        Me.Controls.Add(Me.lblAnzahl)
        Me.Controls.Add(Me.tboDatasource)
        Me.Controls.Add(Me.lblDatenquelle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmAusgabe"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AddressKit - Export Empfänger"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDatenquelle As System.Windows.Forms.Label
    Friend WithEvents tboDatasource As System.Windows.Forms.TextBox
    Friend WithEvents tboCountRecords As System.Windows.Forms.TextBox
    Friend WithEvents lblAnzahl As System.Windows.Forms.Label
    Friend WithEvents tboCountRecordsExclusion As System.Windows.Forms.TextBox
    Friend WithEvents lblAnzahlAusschluss As System.Windows.Forms.Label
    Friend WithEvents chkExport As System.Windows.Forms.CheckBox
    Friend WithEvents chkExportExclusion As System.Windows.Forms.CheckBox
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnAbbrechen As System.Windows.Forms.Button
End Class
