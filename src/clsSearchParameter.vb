''' <summary>
''' Carries one OleDb query parameter: its name, OleDb type, optional size and value. All four are
''' fixed by the constructor and exposed read-only. Instances are gathered in clsSearchParameters.
''' </summary>
Public Class clsSearchParameter
    Private _ParameterName As String
    Private _DataType As OleDb.OleDbType
    Private _Size As Integer
    Private _Value As Object

#Region "Properties"
    ReadOnly Property Parametername() As String
        Get
            Return _ParameterName
        End Get
    End Property

    ReadOnly Property Datatype() As OleDb.OleDbType
        Get
            Return _DataType
        End Get
    End Property

    ReadOnly Property Size() As Integer
        Get
            Return _Size
        End Get
    End Property

    ReadOnly Property Value() As Object
        Get
            Return _Value
        End Get
    End Property
#End Region

#Region "Create"
    ''' <summary>
    ''' Leaves Size at 0, the Integer default; the value is stored as given.
    ''' </summary>
    Public Sub New(ByVal ParameterName As String, ByVal DataType As OleDb.OleDbType, ByVal value As Object)
        _ParameterName = ParameterName
        _DataType = DataType
        _Value = value
    End Sub

    Public Sub New(ByVal ParameterName As String, ByVal DataType As OleDb.OleDbType, ByVal Size As Integer, ByVal Value As Object)
        _ParameterName = ParameterName
        _DataType = DataType
        _Size = Size
        _Value = Value
    End Sub
#End Region
End Class
