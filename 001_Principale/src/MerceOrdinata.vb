''' <summary>
''' Declares the MerceOrdinata window type, which derives from the Windows Forms Form class.
''' </summary>
Public Class MerceOrdinata
    Inherits System.Windows.Forms.Form
End Class
