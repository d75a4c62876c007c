' Stand-in for Microsoft.Office.Tools.Outlook: the base of the add-in class that Outlook loads.
' The host hands in its Outlook Application, which the add-in takes with GetHostItem, and raises
' Startup and Shutdown.
Namespace Microsoft.Office.Tools.Outlook

    Public MustInherit Class OutlookAddInBase
        Private _hostApplication As Object

        Public Event Startup As EventHandler
        Public Event Shutdown As EventHandler

        ''' <summary>Called by the host when it loads the add-in.</summary>
        Public Sub Start(ByVal hostApplication As Object)
            _hostApplication = hostApplication
            Initialize()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Called by the host when it closes.</summary>
        Public Sub [Stop]()
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub

        Protected Overridable Sub Initialize()
        End Sub

        Protected Function GetHostItem(Of T)(ByVal type As Type, ByVal primaryCookie As String) As T
            Return CType(_hostApplication, T)
        End Function
    End Class

End Namespace
