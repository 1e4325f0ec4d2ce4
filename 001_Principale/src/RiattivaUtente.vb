''' <summary>
''' Windows form declared here with no members or handlers of its own.
''' </summary>
Public Class RiattivaUtente
    Inherits System.Windows.Forms.Form
End Class
