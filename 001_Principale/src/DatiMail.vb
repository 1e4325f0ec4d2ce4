''' <summary>
''' A window type that inherits the Windows Forms Form; this declaration adds no members.
''' </summary>
Public Class DatiMail
    Inherits System.Windows.Forms.Form
End Class
