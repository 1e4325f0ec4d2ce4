''' <summary>
''' A Windows form whose declaration here holds no members or handlers.
''' </summary>
Public Class RubricaTelefonica
    Inherits System.Windows.Forms.Form
End Class
