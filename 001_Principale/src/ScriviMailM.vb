''' <summary>
''' Defines a window class that inherits Form and declares nothing further.
''' </summary>
Public Class ScriviMailM
    Inherits System.Windows.Forms.Form
End Class
