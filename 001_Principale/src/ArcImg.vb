' The program's picture archive: blank placeholder images in place of the
' print background (PictureBox1), the default background (PictureBox8), the
' custom background (PictureBox9, loaded from Sfondo.<ext>) and the alarm icons.
Public Class ArcImg
    Inherits System.Windows.Forms.Form

    Friend WithEvents PictureBox1 As New PictureBox With {.Image = New Bitmap(800, 1200)}
    Friend WithEvents PictureBox8 As New PictureBox With {.Image = New Bitmap(800, 600)}
    Friend WithEvents PictureBox9 As New ImmagineDaFile
    Friend WithEvents PictureBox10 As New PictureBox With {.Image = New Bitmap(16, 16)}
    Friend WithEvents PictureBox11 As New PictureBox With {.Image = New Bitmap(16, 16)}
End Class

' A picture box whose Load reads the file through managed IO, which takes the program's "\" paths
' here (MONO_IOMAP), and not through GDI+, which does not.
Public Class ImmagineDaFile
    Inherits PictureBox

    Public Shadows Sub Load(ByVal url As String)
        Image = Drawing.Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(url)))
    End Sub
End Class
