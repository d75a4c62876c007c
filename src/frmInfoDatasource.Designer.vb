<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfoDatasource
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
        Me.components = New System.ComponentModel.Container
        Me.gboDatasource = New System.Windows.Forms.GroupBox
        Me.tboCreated = New System.Windows.Forms.TextBox
        Me.lblCreated = New System.Windows.Forms.Label
        Me.tboCountRecordsExclusion = New System.Windows.Forms.TextBox
        Me.lblSelected = New System.Windows.Forms.Label
        Me.tboCountRecords = New System.Windows.Forms.TextBox
        Me.lblCountRecords = New System.Windows.Forms.Label
        Me.tboDatasource = New System.Windows.Forms.TextBox
        Me.lblDatasource = New System.Windows.Forms.Label
        Me.tboDatabase = New System.Windows.Forms.TextBox
        Me.lblDatabase = New System.Windows.Forms.Label
        Me.gboDescription = New System.Windows.Forms.GroupBox
        Me.tboDescription = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.ttInfoDatasource = New System.Windows.Forms.ToolTip(Me.components)
        Me.gboDatasource.SuspendLayout()
        Me.gboDescription.SuspendLayout()
        Me.SuspendLayout()
        '
        'gboDatasource
        '
        Me.gboDatasource.Controls.Add(Me.tboCreated)
        Me.gboDatasource.Controls.Add(Me.lblCreated)
        Me.gboDatasource.Controls.Add(Me.tboCountRecordsExclusion)
        Me.gboDatasource.Controls.Add(Me.lblSelected)
        Me.gboDatasource.Controls.Add(Me.tboCountRecords)
        Me.gboDatasource.Controls.Add(Me.lblCountRecords)
        Me.gboDatasource.Controls.Add(Me.tboDatasource)
        Me.gboDatasource.Controls.Add(Me.lblDatasource)
        Me.gboDatasource.Controls.Add(Me.tboDatabase)
        Me.gboDatasource.Controls.Add(Me.lblDatabase)
        Me.gboDatasource.Location = New System.Drawing.Point(12, 12)
        Me.gboDatasource.Name = "gboDatasource"
        Me.gboDatasource.Size = New System.Drawing.Size(546, 168)
        Me.gboDatasource.TabIndex = 5
        Me.gboDatasource.TabStop = False
        Me.gboDatasource.Text = "Datenquelle"
        '
        'tboCreated
        '
        Me.tboCreated.Location = New System.Drawing.Point(94, 136)
        Me.tboCreated.Name = "tboCreated"
        Me.tboCreated.ReadOnly = True
        Me.tboCreated.Size = New System.Drawing.Size(111, 20)
        Me.tboCreated.TabIndex = 9
        Me.tboCreated.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCreated
        '
        Me.lblCreated.AutoSize = True
        Me.lblCreated.Location = New System.Drawing.Point(7, 136)
        Me.lblCreated.Name = "lblCreated"
        Me.lblCreated.Size = New System.Drawing.Size(48, 13)
        Me.lblCreated.TabIndex = 8
        Me.lblCreated.Text = "angelegt"
        '
        'tboCountRecordsExclusion
        '
        Me.tboCountRecordsExclusion.Location = New System.Drawing.Point(94, 108)
        Me.tboCountRecordsExclusion.Name = "tboCountRecordsExclusion"
        Me.tboCountRecordsExclusion.ReadOnly = True
        Me.tboCountRecordsExclusion.Size = New System.Drawing.Size(74, 20)
        Me.tboCountRecordsExclusion.TabIndex = 7
        Me.tboCountRecordsExclusion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ttInfoDatasource.SetToolTip(Me.tboCountRecordsExclusion, "Anzahl der nicht berücksichtigten Datensätze (Gründe: Sperre, fehlende E-Mail-Adr" & _
                "esse etc.)")
        '
        'lblSelected
        '
        Me.lblSelected.AutoSize = True
        Me.lblSelected.Location = New System.Drawing.Point(7, 108)
        Me.lblSelected.Name = "lblSelected"
        Me.lblSelected.Size = New System.Drawing.Size(83, 13)
        Me.lblSelected.TabIndex = 6
        Me.lblSelected.Text = "ausgeschlossen"
        '
        'tboCountRecords
        '
        Me.tboCountRecords.Location = New System.Drawing.Point(94, 78)
        Me.tboCountRecords.Name = "tboCountRecords"
        Me.tboCountRecords.ReadOnly = True
        Me.tboCountRecords.Size = New System.Drawing.Size(74, 20)
        Me.tboCountRecords.TabIndex = 5
        Me.tboCountRecords.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCountRecords
        '
        Me.lblCountRecords.AutoSize = True
        Me.lblCountRecords.Location = New System.Drawing.Point(7, 80)
        Me.lblCountRecords.Name = "lblCountRecords"
        Me.lblCountRecords.Size = New System.Drawing.Size(58, 13)
        Me.lblCountRecords.TabIndex = 4
        Me.lblCountRecords.Text = "Anz. Sätze"
        '
        'tboDatasource
        '
        Me.tboDatasource.Location = New System.Drawing.Point(94, 52)
        Me.tboDatasource.Name = "tboDatasource"
        Me.tboDatasource.ReadOnly = True
        Me.tboDatasource.Size = New System.Drawing.Size(440, 20)
        Me.tboDatasource.TabIndex = 3
        '
        'lblDatasource
        '
        Me.lblDatasource.AutoSize = True
        Me.lblDatasource.Location = New System.Drawing.Point(7, 52)
        Me.lblDatasource.Name = "lblDatasource"
        Me.lblDatasource.Size = New System.Drawing.Size(64, 13)
        Me.lblDatasource.TabIndex = 2
        Me.lblDatasource.Text = "Datenquelle"
        '
        'tboDatabase
        '
        Me.tboDatabase.Location = New System.Drawing.Point(94, 24)
        Me.tboDatabase.Name = "tboDatabase"
        Me.tboDatabase.ReadOnly = True
        Me.tboDatabase.Size = New System.Drawing.Size(440, 20)
        Me.tboDatabase.TabIndex = 1
        '
        'lblDatabase
        '
        Me.lblDatabase.AutoSize = True
        Me.lblDatabase.Location = New System.Drawing.Point(7, 24)
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.Size = New System.Drawing.Size(60, 13)
        Me.lblDatabase.TabIndex = 0
        Me.lblDatabase.Text = "Datenbank"
        '
        'gboDescription
        '
        Me.gboDescription.Controls.Add(Me.tboDescription)
        Me.gboDescription.Location = New System.Drawing.Point(12, 186)
        Me.gboDescription.Name = "gboDescription"
        Me.gboDescription.Size = New System.Drawing.Size(546, 162)
        Me.gboDescription.TabIndex = 6
        Me.gboDescription.TabStop = False
        Me.gboDescription.Text = "Beschreibung"
        '
        'tboDescription
        '
        Me.tboDescription.Location = New System.Drawing.Point(10, 20)
        Me.tboDescription.Multiline = True
        Me.tboDescription.Name = "tboDescription"
        Me.tboDescription.ReadOnly = True
        Me.tboDescription.Size = New System.Drawing.Size(524, 116)
        Me.tboDescription.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(232, 366)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(116, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmInfoDatasource
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(574, 401)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.gboDescription)
        Me.Controls.Add(Me.gboDatasource)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmInfoDatasource"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Informationen zur Datenquelle"
        Me.gboDatasource.ResumeLayout(False)
        Me.gboDatasource.PerformLayout()
        Me.gboDescription.ResumeLayout(False)
        Me.gboDescription.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gboDatasource As System.Windows.Forms.GroupBox
    Friend WithEvents tboCreated As System.Windows.Forms.TextBox
    Friend WithEvents lblCreated As System.Windows.Forms.Label
    Friend WithEvents tboCountRecordsExclusion As System.Windows.Forms.TextBox
    Friend WithEvents lblSelected As System.Windows.Forms.Label
    Friend WithEvents tboCountRecords As System.Windows.Forms.TextBox
    Friend WithEvents lblCountRecords As System.Windows.Forms.Label
    Friend WithEvents tboDatasource As System.Windows.Forms.TextBox
    Friend WithEvents lblDatasource As System.Windows.Forms.Label
    Friend WithEvents tboDatabase As System.Windows.Forms.TextBox
    Friend WithEvents lblDatabase As System.Windows.Forms.Label
    Friend WithEvents gboDescription As System.Windows.Forms.GroupBox
    Friend WithEvents tboDescription As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents ttInfoDatasource As System.Windows.Forms.ToolTip
End Class
