''' <summary>
''' Shows one of two images picked by a Boolean state. Initial stores the checked and unchecked
''' images, and setting Checked puts the matching one in Image. Call Initial first, or Checked puts
''' Nothing into Image.
''' </summary>
Public Class CheckPictureBox
    Inherits System.Windows.Forms.PictureBox
    Private ImageCk As System.Drawing.Image
    Private ImageUck As System.Drawing.Image
    Private CheckedStatus As Boolean
    Public Sub Initial(ByVal CheckedImage As System.Drawing.Image, ByVal UncheckedImage As System.Drawing.Image)
        ImageCk = CheckedImage
        ImageUck = UncheckedImage
    End Sub
    Property Checked() As Boolean
        Get
            Return CheckedStatus
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                Me.Image = ImageCk
            Else
                Me.Image = ImageUck
            End If
            CheckedStatus = Value
        End Set
    End Property
End Class
