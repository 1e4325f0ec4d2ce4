''' <summary>
''' Windows Forms form class inheriting from Form, with an empty class body.
''' </summary>
Public Class StoricoMerce
    Inherits System.Windows.Forms.Form
End Class
