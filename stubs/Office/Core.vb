' Stand-in for Microsoft.Office.Core: the command bars that the add-in adds to a compose window.
' The host shows each button of a bar and calls Execute when it is clicked.
Namespace Microsoft.Office.Core

    Public Enum MsoControlType
        msoControlButton = 1
    End Enum

    Public Enum MsoBarPosition
        msoBarTop = 1
    End Enum

    Public Enum MsoButtonStyle
        msoButtonCaption = 2
    End Enum

    Public Class CommandBars
        Implements IEnumerable(Of CommandBar)

        Private ReadOnly _bars As New List(Of CommandBar)

        Public Function Add(Optional ByVal Name As Object = Nothing, Optional ByVal Position As Object = Nothing,
                            Optional ByVal MenuBar As Object = Nothing, Optional ByVal Temporary As Object = Nothing) As CommandBar
            ' Position, MenuBar and Temporary are ignored and the bar is only added to this list,
            ' while Office places the bar where Position asks.
            Dim bar As New CommandBar(CStr(Name))
            _bars.Add(bar)
            Return bar
        End Function

        Public Function GetEnumerator() As IEnumerator(Of CommandBar) Implements IEnumerable(Of CommandBar).GetEnumerator
            Return _bars.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _bars.GetEnumerator()
        End Function
    End Class

    Public Class CommandBar
        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
        Public Property Visible As Boolean
        Public ReadOnly Property Controls As New CommandBarControls
    End Class

    Public Class CommandBarControls
        Implements IEnumerable(Of CommandBarControl)

        Private ReadOnly _controls As New List(Of CommandBarControl)

        Public Function Add(Optional ByVal Type As Object = Nothing, Optional ByVal Id As Object = Nothing,
                            Optional ByVal Parameter As Object = Nothing, Optional ByVal Before As Object = Nothing,
                            Optional ByVal Temporary As Object = Nothing) As CommandBarControl
            ' Every argument is ignored: each call appends a new button, whereas Office creates
            ' the control type at the position asked for.
            Dim control As New CommandBarButton
            _controls.Add(control)
            Return control
        End Function

        Public Function GetEnumerator() As IEnumerator(Of CommandBarControl) Implements IEnumerable(Of CommandBarControl).GetEnumerator
            Return _controls.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _controls.GetEnumerator()
        End Function
    End Class

    Public Class CommandBarControl
        Public Property Caption As String

        ''' <summary>Runs the control's action, as a click does.</summary>
        Public Overridable Sub Execute()
        End Sub
    End Class

    Public Delegate Sub _CommandBarButtonEvents_ClickEventHandler(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)

    Public Class CommandBarButton
        Inherits CommandBarControl

        Public Property Style As MsoButtonStyle
        Public Event Click As _CommandBarButtonEvents_ClickEventHandler

        Public Overrides Sub Execute()
            Dim cancel As Boolean = False
            RaiseEvent Click(Me, cancel)
        End Sub
    End Class

End Namespace
