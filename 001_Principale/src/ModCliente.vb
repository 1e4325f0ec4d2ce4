''' <summary>
''' Declares the ModCliente window type, which derives from the Windows Forms Form class.
''' </summary>
Public Class ModCliente
    Inherits System.Windows.Forms.Form
End Class
