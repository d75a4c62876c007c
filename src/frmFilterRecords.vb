' Dialog that lets the user choose a range of record numbers, from 1 up to CountRecords, for a
' named database and data source. The caller sets Database, Datasource and CountRecords before
' showing the form. Load fills the textboxes, defaulting to the full range. Each number box is
' checked on Validating for an integer in range. OK also requires From not to exceed To, then
' stores FromRecordNumber and ToRecordNumber and closes with DialogResult.OK.
Imports System.ComponentModel

Public Class frmFilterRecords
  ''' <summary>
  ''' Lowest valid record number and the default value of the From box.
  ''' </summary>
  Private Const _cFirstRecord As Integer = 1
  ''' <summary>
  ''' Placeholder in the range message, replaced by CountRecords.
  ''' </summary>
  Private Const _cPercent As String = "%"
  Private _Database As String
  Private _Datasource As String
  ''' <summary>
  ''' Upper bound for validation and the default value of the To box, so it must be set before the
  ''' form loads.
  ''' </summary>
  Private _CountRecords As Integer
  Private _FromRecordNumber As Integer
  Private _ToRecordNumber As Integer

  Public Property Database() As String
    Get
      Return _Database
    End Get
    Set(ByVal value As String)
      _Database = value
    End Set
  End Property

  Public Property Datasource() As String
    Get
      Return _Datasource
    End Get
    Set(ByVal value As String)
      _Datasource = value
    End Set
  End Property

  Public Property CountRecords() As Integer
    Get
      Return _CountRecords
    End Get
    Set(ByVal value As Integer)
      _CountRecords = value
    End Set
  End Property

  ''' <summary>
  ''' Set only when OK is accepted; after Cancel it keeps its previous value.
  ''' </summary>
  Public ReadOnly Property FromRecordNumber() As Integer
    Get
      Return _FromRecordNumber
    End Get
  End Property

  Public ReadOnly Property ToRecordNumber() As Integer
    Get
      Return _ToRecordNumber
    End Get
  End Property

  ''' <summary>
  ''' With CountRecords 250 the boxes show "1" and "250", preselecting every record.
  ''' </summary>
  Private Sub PrepareForm()
    With Me
      .tboDatabase.Text = _Database
      .tboDatasource.Text = _Datasource
      .tboFrom.Text = _cFirstRecord.ToString()
      .tboTo.Text = _CountRecords.ToString()
    End With
  End Sub

  Private Function CheckEingaben() As Boolean
    Dim result As Boolean = True
    Dim txtMessage As String = Nothing

    With Me
      ' CInt relies on both Validating handlers having accepted the text; e.g. From 40 and To 30
      ' is rejected here.
      If CInt(.tboFrom.Text) > CInt(.tboTo.Text) Then
        txtMessage = "der Von-Wert größer ist als der Bis-Wert."
      End If
    End With
    If Not String.IsNullOrEmpty(txtMessage) Then
      result = False
      MessageBox.Show("Die Datensätze können nicht gefiltert werden, weil " & _
                      txtMessage, _
                      "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End If

    Return result
  End Function

  Private Sub ValidateTextboxOnInteger(ByVal tbo As TextBox, ByVal e As CancelEventArgs)
    Dim result As Boolean = True
    Dim transOk As Boolean
    Dim intValue As Integer

    ' IsNumeric alone would accept a decimal such as "2.5", which TryParse rejects as an Integer,
    ' and empty text fails outright.
    If tbo.TextLength > 0 AndAlso IsNumeric(tbo.Text) Then
      transOk = Int32.TryParse(tbo.Text, intValue)
      ' With CountRecords 250, "0" and "251" fail while "1" and "250" pass.
      If Not transOk OrElse intValue < _cFirstRecord OrElse intValue > _CountRecords Then
        result = False
      End If
    Else
      result = False
    End If

    If Not result Then
      tbo.SelectAll()
      MessageBox.Show("Geben Sie bitte eine ganze Zahl ein, die zwischen 1 und % liegt." _
                      .Replace(_cPercent, _CountRecords.ToString()), _
                      "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Warning)
      ' Cancelling keeps the focus in the textbox until a valid number is entered.
      e.Cancel = True
    End If
  End Sub

  Private Sub frmFilterRecords_Load(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles MyBase.Load

    Try
      PrepareForm()
      With tboFrom
        .Select()
      End With
    Catch exception As Exception
      MessageBox.Show(exception.Message, _
                      "AddressKit", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

  Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click

    If CheckEingaben() Then
      With Me
        _FromRecordNumber = CInt(.tboFrom.Text)
        _ToRecordNumber = CInt(.tboTo.Text)
        ' Setting DialogResult returns OK to a caller that opened the form with ShowDialog.
        .DialogResult = Windows.Forms.DialogResult.OK
        .Close()
      End With
    End If
  End Sub

  Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click

    ' Leaves FromRecordNumber and ToRecordNumber unchanged, so the caller should read them only
    ' after OK.
    DialogResult = Windows.Forms.DialogResult.Cancel
    Close()
  End Sub

  Private Sub tboFrom_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles tboFrom.Validating
    ValidateTextboxOnInteger(tboFrom, e)
  End Sub

  Private Sub tboTo_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles tboTo.Validating
    ValidateTextboxOnInteger(tboTo, e)
  End Sub
End Class
