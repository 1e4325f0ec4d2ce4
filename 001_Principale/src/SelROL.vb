''' <summary>
''' Defines a window class that inherits Form and declares nothing further.
''' </summary>
Public Class SelROL
    Inherits System.Windows.Forms.Form
End Class
