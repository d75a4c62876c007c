''' <summary>
''' Keeps a typed list of clsSearchParameter on top of CollectionBase. Add returns the new item's
''' index, and the indexer casts items back from the untyped inner List.
''' </summary>
Public Class clsSearchParameters
    Inherits CollectionBase

#Region "Create"
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

#Region "Methods"
    Public Overridable Function Add(ByVal sp As clsSearchParameter) As Integer
        Return List.Add(sp)
    End Function

    Default Public Overridable Property Item(ByVal Index As Integer) As clsSearchParameter
        Get
            Return CType(List(Index), clsSearchParameter)
        End Get
        Set(ByVal Value As clsSearchParameter)
            List(Index) = Value
        End Set
    End Property

    Public Sub RemoveAt(ByVal index As Integer)
        List.RemoveAt(index)
    End Sub
#End Region
End Class
