''' <summary>
''' Empty Windows Forms window class; it adds no fields, controls or code.
''' </summary>
Public Class ModificaUtente
    Inherits System.Windows.Forms.Form
End Class
