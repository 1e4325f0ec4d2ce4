''' <summary>
''' Windows form declared here, with no members, handlers or state.
''' </summary>
Public Class RicercaMerce
    Inherits System.Windows.Forms.Form
End Class
