''' <summary>
''' Pairs a selection name with one of the enSelectionRecord options, storing only the two values
''' given to the constructor or set through the properties.
''' </summary>
Public Class clsRecordSelection

    Public Enum enSelectionRecord

        All
        Selected
        NonSelected
        Duplicate
        Incorrect

    End Enum

    'Properties

    Private _SelectionName As String
    ''' <summary>
    ''' Holds All, the enum's zero value, when the parameterless constructor is used.
    ''' </summary>
    Private _SelectionOption As enSelectionRecord

    Public Property SelectionName() As String
        Get
            SelectionName = _SelectionName
        End Get
        Set(ByVal value As String)
            _SelectionName = value
        End Set
    End Property

    Public Property SelectionOption() As enSelectionRecord
        Get
            SelectionOption = _SelectionOption
        End Get
        Set(ByVal value As enSelectionRecord)
            _SelectionOption = value
        End Set
    End Property

    'Methods

    Public Sub New()

    End Sub

    Public Sub New(ByVal SelectionName As String, _
               ByVal SelectionOption As enSelectionRecord)

        _SelectionName = SelectionName
        _SelectionOption = SelectionOption

    End Sub

End Class
