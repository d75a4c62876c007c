<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilterRecords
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
    Me.gboDatasource = New System.Windows.Forms.GroupBox
    Me.tboCountRecords = New System.Windows.Forms.TextBox
    Me.lblCountRecords = New System.Windows.Forms.Label
    Me.tboDatasource = New System.Windows.Forms.TextBox
    Me.lblDatasource = New System.Windows.Forms.Label
    Me.tboDatabase = New System.Windows.Forms.TextBox
    Me.lblDatabase = New System.Windows.Forms.Label
    Me.gboFilter = New System.Windows.Forms.GroupBox
    Me.tboTo = New System.Windows.Forms.TextBox
    Me.lblTo = New System.Windows.Forms.Label
    Me.tboFrom = New System.Windows.Forms.TextBox
    Me.lblFrom = New System.Windows.Forms.Label
    Me.btnOK = New System.Windows.Forms.Button
    Me.btnCancel = New System.Windows.Forms.Button
    Me.gboDatasource.SuspendLayout()
    Me.gboFilter.SuspendLayout()
    Me.SuspendLayout()
    '
    'gboDatasource
    '
    Me.gboDatasource.Controls.Add(Me.tboCountRecords)
    Me.gboDatasource.Controls.Add(Me.lblCountRecords)
    Me.gboDatasource.Controls.Add(Me.tboDatasource)
    Me.gboDatasource.Controls.Add(Me.lblDatasource)
    Me.gboDatasource.Controls.Add(Me.tboDatabase)
    Me.gboDatasource.Controls.Add(Me.lblDatabase)
    Me.gboDatasource.Location = New System.Drawing.Point(12, 12)
    Me.gboDatasource.Name = "gboDatasource"
    Me.gboDatasource.Size = New System.Drawing.Size(546, 106)
    Me.gboDatasource.TabIndex = 6
    Me.gboDatasource.TabStop = False
    Me.gboDatasource.Text = "Datenquelle"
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
    'gboFilter
    '
    Me.gboFilter.Controls.Add(Me.tboTo)
    Me.gboFilter.Controls.Add(Me.lblTo)
    Me.gboFilter.Controls.Add(Me.tboFrom)
    Me.gboFilter.Controls.Add(Me.lblFrom)
    Me.gboFilter.Location = New System.Drawing.Point(12, 125)
    Me.gboFilter.Name = "gboFilter"
    Me.gboFilter.Size = New System.Drawing.Size(200, 80)
    Me.gboFilter.TabIndex = 7
    Me.gboFilter.TabStop = False
    Me.gboFilter.Text = "Filter"
    '
    'tboTo
    '
    Me.tboTo.Location = New System.Drawing.Point(94, 46)
    Me.tboTo.Name = "tboTo"
    Me.tboTo.Size = New System.Drawing.Size(74, 20)
    Me.tboTo.TabIndex = 3
    Me.tboTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'lblTo
    '
    Me.lblTo.AutoSize = True
    Me.lblTo.Location = New System.Drawing.Point(10, 46)
    Me.lblTo.Name = "lblTo"
    Me.lblTo.Size = New System.Drawing.Size(71, 13)
    Me.lblTo.TabIndex = 2
    Me.lblTo.Text = "bis Datensatz"
    '
    'tboFrom
    '
    Me.tboFrom.Location = New System.Drawing.Point(94, 20)
    Me.tboFrom.Name = "tboFrom"
    Me.tboFrom.Size = New System.Drawing.Size(74, 20)
    Me.tboFrom.TabIndex = 1
    Me.tboFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'lblFrom
    '
    Me.lblFrom.AutoSize = True
    Me.lblFrom.Location = New System.Drawing.Point(10, 20)
    Me.lblFrom.Name = "lblFrom"
    Me.lblFrom.Size = New System.Drawing.Size(76, 13)
    Me.lblFrom.TabIndex = 0
    Me.lblFrom.Text = "von Datensatz"
    '
    'btnOK
    '
    Me.btnOK.Location = New System.Drawing.Point(174, 230)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(95, 23)
    Me.btnOK.TabIndex = 8
    Me.btnOK.Text = "&OK"
    Me.btnOK.UseVisualStyleBackColor = True
    '
    'btnCancel
    '
    Me.btnCancel.Location = New System.Drawing.Point(325, 230)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(95, 23)
    Me.btnCancel.TabIndex = 9
    Me.btnCancel.Text = "&Abbrechen"
    Me.btnCancel.UseVisualStyleBackColor = True
    '
    'frmFilterRecords
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(590, 265)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.btnOK)
    Me.Controls.Add(Me.gboFilter)
    Me.Controls.Add(Me.gboDatasource)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Name = "frmFilterRecords"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Datensätze filtern"
    Me.gboDatasource.ResumeLayout(False)
    Me.gboDatasource.PerformLayout()
    Me.gboFilter.ResumeLayout(False)
    Me.gboFilter.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents gboDatasource As System.Windows.Forms.GroupBox
  Friend WithEvents tboCountRecords As System.Windows.Forms.TextBox
  Friend WithEvents lblCountRecords As System.Windows.Forms.Label
  Friend WithEvents tboDatasource As System.Windows.Forms.TextBox
  Friend WithEvents lblDatasource As System.Windows.Forms.Label
  Friend WithEvents tboDatabase As System.Windows.Forms.TextBox
  Friend WithEvents lblDatabase As System.Windows.Forms.Label
  Friend WithEvents gboFilter As System.Windows.Forms.GroupBox
  Friend WithEvents tboTo As System.Windows.Forms.TextBox
  Friend WithEvents lblTo As System.Windows.Forms.Label
  Friend WithEvents tboFrom As System.Windows.Forms.TextBox
  Friend WithEvents lblFrom As System.Windows.Forms.Label
  Friend WithEvents btnOK As System.Windows.Forms.Button
  Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
