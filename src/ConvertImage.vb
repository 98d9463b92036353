''' <summary>
''' Subclasses AxHost only to reach its protected GetIPictureFromPicture, exposing it as a shared
''' Convert that turns a drawing image into an OLE picture.
''' </summary>
Public Class ConvertImage
    Inherits System.Windows.Forms.AxHost

    Public Sub New()
        MyBase.New("59EE46BA-677D-4d20-BF10-8D8067CB8B32")
    End Sub

    Public Shared Function Convert(ByVal Image As System.Drawing.Image) As stdole.IPictureDisp
        Return GetIPictureFromPicture(Image)
    End Function

End Class
