' Stand-in for stdole: the OLE picture type that clsPictureConverter converts to and from.
Namespace stdole

    Public Interface IPictureDisp
    End Interface

End Namespace
