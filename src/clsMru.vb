''' <summary>
''' Keeps a most-recently-used list in registry values named Term followed by 1 up to MaxEntries,
''' with slot 1 the newest. Term and MaxEntries must be set before either method is called, and
''' KeyValue before AddEntry.
''' </summary>
Public Class clsMru

    Private _MaxEntries As Integer
    Private _Reg As clsRegistry

    Private _Term As String
    Private _KeyValue As String

    Public Property MaxEntries() As Integer
        Get
            MaxEntries = _MaxEntries
        End Get
        Set(ByVal value As Integer)
            _MaxEntries = value
        End Set
    End Property

    Public Property Term() As String
        Get
            Term = _Term
        End Get
        Set(ByVal value As String)
            _Term = value
        End Set
    End Property

    Public Property KeyValue() As String
        Get
            KeyValue = _KeyValue
        End Get
        Set(ByVal value As String)
            _KeyValue = value
        End Set
    End Property

    Public Sub New()

        _Reg = New clsRegistry

    End Sub

    Public Sub AddEntry()

        Dim colList As New System.Collections.Generic.Dictionary(Of String, Integer)
        Dim strSource As String
        Dim strTarget As String

        strTarget = _KeyValue

        ' Pushes KeyValue into slot 1 and shifts older entries down until it reaches the slot that
        ' already held it, matching without regard to case. A,B,C plus C gives C,A,B; plus D gives
        ' D,A,B and drops C.
        For i As Integer = 1 To MaxEntries

            With _Reg

                strSource = .GetRegistryValue(_Term & i)

                If String.Compare(strTarget, strSource, True) = 0 Then Exit For

                If Not colList.ContainsKey(strTarget) Then

                    'Neue Einträge hinzufügen 
                    .CreateRegistryKey(_Term & i, strTarget)
                    colList.Add(strTarget, i)

                    'MRU entsprechend verschieben
                    strTarget = strSource

                End If

            End With

        Next

    End Sub

    Public Sub DeleteEntry(ByVal Index As Integer)

        Dim strSource As String

        With _Reg

            ' Shifts the entries after Index up by one and removes the last slot, so deleting 1
            ' from A,B,C leaves B,C.
            For i As Integer = Index To MaxEntries

                If i + 1 <= MaxEntries Then

                    strSource = .GetRegistryValue(_Term & i + 1)

                    If Not String.IsNullOrEmpty(strSource) Then

                        .CreateRegistryKey(_Term & i, strSource)

                    Else

                        .DeleteRegistryValue(_Term & i)

                    End If

                Else

                    .DeleteRegistryValue(_Term & i)

                End If

            Next

        End With

    End Sub

End Class
