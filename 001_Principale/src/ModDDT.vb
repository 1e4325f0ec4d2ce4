''' <summary>
''' Declares the ModDDT window type, which derives from the Windows Forms Form class.
''' </summary>
Public Class ModDDT
    Inherits System.Windows.Forms.Form
End Class
