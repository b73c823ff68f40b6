Imports System.Windows.Forms

''' <summary>
''' Setting VoucherBitmap resizes the form so the picture box matches the image size.
''' </summary>
Public Class frmDebugImage


    ' Gets/Sets the Voucher image.
    Public Property VoucherBitmap As Image
        Get
            Return Me.pbImage.Image
        End Get
        Set(value As Image)

            ' Get dimensions swelling.
            Dim szSwell As Size = Me.Size - Me.pbImage.Size

            ' Resize form to fit bitmap.
            Me.Size = value.Size + szSwell

            ' Set image: a 32-bit copy, since Mono's PictureBox paints nothing of a 24-bit image.
            Me.pbImage.Image = New Bitmap(value)
        End Set
    End Property
End Class
