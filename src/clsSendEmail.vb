''' <summary>
''' Sends one Outlook mail per recipient row. The caller sets the template mail, the Recipients
''' table and the column names, then calls Send. Send keeps only the rows flagged for sending and
''' copies the template for each one. It fills in the address, the subject and an optional
''' salutation, sends the copy and raises ItemSend after each success. Failures on a row are added
''' to ErrorMessage and CountErrors and do not stop the run, while the module-level cancel flag ends
''' the loop early; TestRun walks the rows without sending, and a test email sends only the row
''' matching RowID, to the address GetEmailAddress returns.
''' </summary>
Public Class clsSendEmail
#Region "Constants"
    Private Const _cColumnVersenden As String = "SendEmail"
    Private Const _cTableName As String = "Recipients"
    Private Const _cRegExCharacter As String = "\w+"
    Private Const _cColon As String = ": "
    Private Const _cComma As String = ", "
    Private Const _cDot As String = "."
    Private Const _cSemicolon As Char = ";"c
    Private Const _cQuestionmark As String = "?"
    Private Const _cPercent As String = "%"

    Private Const _cErrorNoEmailAddress As String = "E-Mail-Adresse fehlt"
    Private Const _cCancelledByUser As String = "Abbruch durch Anwender"
#End Region

#Region "Variables"
    ''' <summary>
    ''' Send uses this field as its loop variable, so GetBodytext and ColumnExists read the row
    ''' being processed.
    ''' </summary>
    Private _drv As DataRowView
    ''' <summary>
    ''' Send never resets either counter, so repeated calls on one instance add up.
    ''' </summary>
    Private _CountSendMails As Integer
    Private _CountErrors As Integer
    Private _ErrorMessage As String
    ''' <summary>
    ''' Holds the error of the current row only; it is cleared at the start of each row and decides
    ''' afterwards whether the row counts as sent or failed.
    ''' </summary>
    Private _ErrorMessageRow As String
    ''' <summary>
    ''' Serves as the template: Send copies it for each recipient and reads its Subject, but never
    ''' sends it.
    ''' </summary>
    Private _olMail As Microsoft.Office.Interop.Outlook.MailItem
    Private _EmailColumn As String
    Private _SalutationColumn As String
    ''' <summary>
    ''' Send uses this column both to pick the test row, by comparing it with RowID, and to number
    ''' rows in error messages.
    ''' </summary>
    Private _IDColumn As String
    Private _RowID As Integer
    Private _PersonalSalutation As Boolean
    Private _Recipients As DataTable
    Private _TestRun As Boolean
    ''' <summary>
    ''' When this is False, sent copies are marked DeleteAfterSubmit, so they do not stay among the
    ''' sent items.
    ''' </summary>
    Private _CopyInSendObjects As Boolean
    Private _NewSubject As String
    Private _NewHtmlBody As String
#End Region

#Region "Properties"
    Public Property TestRun() As Boolean
        Get
            Return _TestRun
        End Get
        Set(ByVal value As Boolean)
            _TestRun = value
        End Set
    End Property
    ReadOnly Property CountSendmails() As Integer
        Get
            Return _CountSendMails
        End Get
    End Property

    ReadOnly Property CountErrors() As Integer
        Get
            Return _CountErrors
        End Get
    End Property

    ReadOnly Property ErrorMessage() As String
        Get
            Return _ErrorMessage
        End Get
    End Property

    WriteOnly Property olMail() As Microsoft.Office.Interop.Outlook.MailItem
        Set(ByVal value As Microsoft.Office.Interop.Outlook.MailItem)
            _olMail = value
        End Set
    End Property

    Property EmailColumn() As String
        Get
            Return _EmailColumn
        End Get
        Set(ByVal value As String)
            _EmailColumn = value
        End Set
    End Property

    Property SalutationColumn() As String
        Get
            Return _SalutationColumn
        End Get
        Set(ByVal value As String)
            _SalutationColumn = value
        End Set
    End Property

    Property IDcolumn() As String
        Get
            Return _IDColumn
        End Get
        Set(ByVal value As String)
            _IDColumn = value
        End Set
    End Property

    Property RowID() As Integer
        Get
            Return _RowID
        End Get
        Set(ByVal value As Integer)
            _RowID = value
        End Set
    End Property

    Property PersonalSalutation() As Boolean
        Get
            Return _PersonalSalutation
        End Get
        Set(ByVal value As Boolean)
            _PersonalSalutation = value
        End Set
    End Property

    Property Recipients() As DataTable
        Get
            Return _Recipients
        End Get
        Set(ByVal value As DataTable)
            _Recipients = value
        End Set
    End Property

    Property CopyInSendObjects() As Boolean
        Get
            Return _CopyInSendObjects
        End Get
        Set(ByVal value As Boolean)
            _CopyInSendObjects = value
        End Set
    End Property
#End Region

#Region "Events"
    ''' <summary>
    ''' Counter is the 1-based position among the filtered rows and Count is the filtered total,
    ''' which lets a listener show progress.
    ''' </summary>
    Public Event ItemSend(ByVal EmailAddress As String, ByVal Counter As Integer, ByVal Count As Integer)
#End Region

#Region "Functions"
    Public Sub SetOutlookOffline()
        Try

        Catch ex As Exception
            _ErrorMessage = ex.Message
        End Try
    End Sub

    Public Sub Send(Optional ByVal TestEmail As Boolean = False)
        Dim lCounter As Integer
        Dim lTestReceiver As String = Nothing
        Dim lNewMail As Microsoft.Office.Interop.Outlook.MailItem
        Dim lFilter As String
        Dim lLaufendeNummer As Integer

        Try
            If TestEmail Then
                lTestReceiver = AddressKit.GetEmailAddress()
            End If

            Dim ldv As New DataView
            ' The rename happens on the caller's table, because Recipients holds the same
            ' reference.
            _Recipients.TableName = _cTableName

            ' Both 1 and -1 count as flagged. With TestEmail, IDColumn "ID" and RowID 7, the
            ' filter becomes "SendEmail IN (1, -1)  AND ID = 7".
            lFilter = _cColumnVersenden & " IN (1, -1) "

            If TestEmail Then
                lFilter = lFilter & (" AND " & _cPercent & " = ").Replace(_cPercent, _IDColumn) & _RowID.ToString
            End If

            With ldv
                .Table = _Recipients
                .RowFilter = lFilter
            End With

            For Each _drv In ldv
                ' The flag is read only between rows, so a mail that is already being sent
                ' finishes before the cancel takes effect.
                If Not pIsSendingCancelled Then
                    ' Every visited row is counted, failed ones too, so the Counter passed to
                    ' ItemSend can skip values.
                    lCounter = lCounter + 1
                    _ErrorMessageRow = Nothing
                    _NewHtmlBody = Nothing

                    ' Testen, ob E-Mail-Adresse vorhanden ist
                    If _drv(_EmailColumn) IsNot DBNull.Value Then

                        If String.IsNullOrEmpty(_ErrorMessageRow) Then

                            ' In a TestRun no mail is copied or sent, but the row still counts as
                            ' sent and ItemSend still fires.
                            If Not _TestRun Then
                                ' Objekt kopieren
                                lNewMail = _olMail.Copy

                                With lNewMail
                                    If Not TestEmail Then
                                        .To = _drv(_EmailColumn).ToString()
                                        .Subject = _olMail.Subject
                                    Else
                                        .To = lTestReceiver
                                        ' The mail goes to the test receiver, and the subject is
                                        ' prefixed with the row's real address.
                                        .Subject = "Test-E-Mail " & _drv(_EmailColumn).ToString() & _cColon & _olMail.Subject
                                    End If

                                    If _PersonalSalutation Then
                                        ' The placeholder is replaced in the copy's own HTML body
                                        ' with this row's salutation.
                                        .HTMLBody = GetBodytext(.HTMLBody)
                                    End If

                                    Try
                                        If Not TestEmail Then
                                            ' Test mails are always kept; normal mails are kept
                                            ' only when CopyInSendObjects is True.
                                            .DeleteAfterSubmit = Not _CopyInSendObjects
                                        Else
                                            .DeleteAfterSubmit = False
                                        End If
                                        .Send()
                                        ' The event is raised after Send, so a failed send raises
                                        ' no event.
                                        If Not TestEmail Then RaiseEvent ItemSend(_drv(_EmailColumn).ToString(), lCounter, ldv.Count)
                                    Catch ex As Exception
                                        ' A failed send is recorded for this row, and the loop
                                        ' continues with the next one.
                                        _ErrorMessageRow = ex.Message
                                    End Try
                                End With
                            ElseIf Not TestEmail Then
                                RaiseEvent ItemSend(_drv(_EmailColumn).ToString, lCounter, ldv.Count)
                            End If
                        End If
                    Else
                        _ErrorMessageRow = _cErrorNoEmailAddress
                    End If

                    If String.IsNullOrEmpty(_ErrorMessageRow) Then
                        _CountSendMails = _CountSendMails + 1
                    Else
                        If Not TestEmail Then
                            ' The row number shown is the ID value plus one, so ID 4 gives "Zeile
                            ' 5". A value that does not convert to Integer throws to the outer
                            ' Catch, which ends the run.
                            lLaufendeNummer = CType(_drv(_IDColumn), Integer) + 1
                            _ErrorMessage = _ErrorMessage & Environment.NewLine & "Zeile " & lLaufendeNummer.ToString _
                                & " in Datenquelle, " & " E-Mail-Adresse: " & _drv(_EmailColumn).ToString() & _cComma _
                                & _ErrorMessageRow
                        Else
                            ' For a test email the message is replaced, not appended.
                            _ErrorMessage = "Fehler: " & _ErrorMessageRow
                        End If
                        _CountErrors = _CountErrors + 1
                    End If
                Else
                    ' A cancel is logged as a line of its own but does not raise CountErrors.
                    _ErrorMessage = _ErrorMessage + Environment.NewLine + _cCancelledByUser
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' Errors outside the per-row handling, such as an invalid filter or a missing column,
            ' end the loop; the counts up to that row are kept.
            _ErrorMessage = _ErrorMessage & Environment.NewLine & ex.Message
        End Try
    End Sub

    Public Sub SendTestMail()
        Try

        Catch ex As Exception
            _ErrorMessage = ex.Message
        End Try
    End Sub

    Private Function GetBodytext(ByVal Body As String) As String
        ' Depends on _drv, so it works only inside Send's loop. Every occurrence of the
        ' placeholder is replaced, and a DBNull salutation turns into an empty string.
        Return Body.Replace(pcAnredeformel, _drv(_SalutationColumn).ToString)
    End Function

    ''' <summary>
    ''' Compares the column names of the current row's table without regard to case; like
    ''' GetBodytext, it needs _drv to be set.
    ''' </summary>
    Private Function ColumnExists(ByVal ColumnName As String) As Boolean
        Dim lOK As Boolean = False

        For Each dc As DataColumn In _drv.Row.Table.Columns
            If String.Compare(dc.ColumnName, ColumnName, True) = 0 Then
                lOK = True
                Exit For
            End If
        Next

        Return lOK
    End Function
#End Region
End Class
