''' <summary>
''' Windows Forms form whose body here adds nothing beyond inheriting Form.
''' </summary>
Public Class InsRinnovoProdotto
    Inherits System.Windows.Forms.Form
End Class
