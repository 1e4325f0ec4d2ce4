Public Class Controllo_Amministratore
    Inherits System.Windows.Forms.Form
End Class
