''' <summary>
''' Holds the picture shown beside the profile tree on the Easy Interface; frmEasyInterface moves
''' PictureBox1 out of this form into its profile bar and finds it there by name.
''' </summary>
Public Class Form2

End Class
