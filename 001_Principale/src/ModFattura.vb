''' <summary>
''' Declares the ModFattura window type, which derives from the Windows Forms Form class.
''' </summary>
Public Class ModFattura
    Inherits System.Windows.Forms.Form
End Class
