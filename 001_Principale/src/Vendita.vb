''' <summary>
''' Windows Forms form class that derives from Form and declares no members.
''' </summary>
Public Class Vendita
    Inherits System.Windows.Forms.Form
End Class
