''' <summary>
''' Shows a personnel photo at its real size. Form1 sets the bitmap, the size and the title.
''' </summary>
Public Class GercekBoyut

End Class
