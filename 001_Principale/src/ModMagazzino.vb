''' <summary>
''' Declares the ModMagazzino window type, which derives from the Windows Forms Form class.
''' </summary>
Public Class ModMagazzino
    Inherits System.Windows.Forms.Form
End Class
