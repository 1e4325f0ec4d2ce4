Public Class SelUtente
    Inherits System.Windows.Forms.Form
End Class
