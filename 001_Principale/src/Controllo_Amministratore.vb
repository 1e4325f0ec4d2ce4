' Opened when the user form closes: the main window checks its active users again, so that the
' first administrator unlocks the menus.
Public Class Controllo_Amministratore
    Inherits System.Windows.Forms.Form

    Private Sub Controllo_Amministratore_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principale.ControlloUtenti()
        BeginInvoke(New MethodInvoker(AddressOf Close))
    End Sub
End Class
