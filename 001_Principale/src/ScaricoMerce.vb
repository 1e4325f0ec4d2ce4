''' <summary>
''' A Windows Forms window that adds nothing here to Form's own behaviour.
''' </summary>
Public Class ScaricoMerce
    Inherits System.Windows.Forms.Form
End Class
