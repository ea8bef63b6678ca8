Partial Class BitmapAnzeige
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Picture As System.Windows.Forms.PictureBox
End Class
