Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' A strongly typed class for looking up the images of My/Resources.resx.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("AddressKit_Outlook.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property openfolderHS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("openfolderHS"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZalraRen_Logo300() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZalraRen_Logo300"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
