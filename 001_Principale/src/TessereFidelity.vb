''' <summary>
''' Windows Forms form class deriving from Form, with an empty class body.
''' </summary>
Public Class TessereFidelity
    Inherits System.Windows.Forms.Form
End Class
