''' <summary>
''' Inherits AxHost only to reach its protected shared picture converters. The private constructor
''' keeps it from being created.
''' </summary>
Class clsPictureConverter

    Inherits System.Windows.Forms.AxHost

    'This class has no constructor, so a dummy constructor is added here.

    'Implicit constructors have public access in Visual Basic.

    Private Sub New()

        ' The empty class id is never used, because no instance is made.
        MyBase.New(String.Empty)

    End Sub

    'This subroutine convert an image to an IPictureDisp object 
    'suitable for assigning to a Windows Forms control's Image property.

    Public Shared Function ImageToPictureDisp(ByVal image As System.Drawing.Image) As stdole.IPictureDisp

        Return CType(GetIPictureDispFromPicture(image), stdole.IPictureDisp)

    End Function 'ImageToPictureDisp


    'This subroutine convert an icon to an IPictureDisp object suitable

    ' for assigning to a Windows Forms control's Image property.

    Public Shared Function IconToPictureDisp(ByVal icon As System.Drawing.Icon) As stdole.IPictureDisp

        Return ImageToPictureDisp(icon.ToBitmap)

    End Function 'IconToPictureDisp


    'This subroutine convert an IPictureDisp object to an Image object.

    Public Shared Function PictureDispToImage(ByVal picture As stdole.IPictureDisp) As System.Drawing.Image

        Return GetPictureFromIPicture(picture)

    End Function

End Class
