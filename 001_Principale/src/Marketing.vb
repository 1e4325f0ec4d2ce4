''' <summary>
''' Declares the Marketing window type, which derives from the Windows Forms Form class.
''' </summary>
Public Class Marketing
    Inherits System.Windows.Forms.Form
End Class
