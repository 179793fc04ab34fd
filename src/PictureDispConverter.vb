''' <summary>
''' Turns what a document's GetPreviewBitmap gives into the Image shown in PreviewPic: an Image
''' passes as it is, an OLE picture is converted through AxHost.
''' </summary>
Public Class PictureDispConverter
    Inherits System.Windows.Forms.AxHost

    Private Sub New()
        MyBase.New("")
    End Sub

    Public Shared Function Convert(ByVal obj As Object) As Image
        If TypeOf obj Is Image Then Return obj
        Return GetPictureFromIPicture(obj)
    End Function
End Class
