''' <summary>
''' Windows Forms window with nothing of its own beyond its base class.
''' </summary>
Public Class PrimaNota
    Inherits System.Windows.Forms.Form
End Class
