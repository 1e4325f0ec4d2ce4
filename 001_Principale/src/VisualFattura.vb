''' <summary>
''' Declares a Windows Forms window type that adds nothing to Form.
''' </summary>
Public Class VisualFattura
    Inherits System.Windows.Forms.Form
End Class
