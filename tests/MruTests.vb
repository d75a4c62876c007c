''' <summary>
''' The recently-used database list of the Serien-E-Mail wizard (page 1).
''' </summary>
Public Class MruTests

    Private Function NewList() As clsMru
        ' MaxEntries 3 matches the three values TestDatenbank1 to TestDatenbank3 that Entries
        ' reads. NewList deletes them so each test starts from an empty list.
        Dim mru As New clsMru With {.Term = "TestDatenbank", .MaxEntries = 3}
        Dim reg As New clsRegistry
        For i As Integer = 1 To 3
            reg.DeleteRegistryValue("TestDatenbank" & i)
        Next
        Return mru
    End Function

    Private Function Entries() As String()
        Dim reg As New clsRegistry
        Return {reg.GetRegistryValue("TestDatenbank1"), reg.GetRegistryValue("TestDatenbank2"), reg.GetRegistryValue("TestDatenbank3")}
    End Function

    Private Sub Add(ByVal mru As clsMru, ByVal ParamArray values() As String)
        For Each v As String In values
            mru.KeyValue = v
            mru.AddEntry()
        Next
    End Sub

    <Fact>
    Public Sub NewestFirstOldestDroppedAndRepeatMovesToTop()
        Dim mru As clsMru = NewList()
        Add(mru, "C", "B", "A")
        Assert.Equal({"A", "B", "C"}, Entries())
        Add(mru, "D")
        ' The list is full, so adding D pushes out C, the oldest entry.
        Assert.Equal({"D", "A", "B"}, Entries())
        Add(mru, "B")
        ' Adding B again moves it from third place to the top without duplicating it.
        Assert.Equal({"B", "D", "A"}, Entries())
    End Sub

    <Fact>
    Public Sub DeleteMovesTheLaterEntriesUp()
        Dim mru As clsMru = NewList()
        Add(mru, "C", "B", "A")
        ' Removing slot 2 (B) moves C up, and the freed third value reads as an empty string.
        mru.DeleteEntry(2)
        Assert.Equal({"A", "C", ""}, Entries())
    End Sub

End Class
