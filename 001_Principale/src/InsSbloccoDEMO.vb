''' <summary>
''' Windows Forms form whose body here only sets Form as its base.
''' </summary>
Public Class InsSbloccoDEMO
    Inherits System.Windows.Forms.Form
End Class
