Public Class Scadenzario
    Inherits System.Windows.Forms.Form

    Friend WithEvents DateTimePicker1 As New DateTimePicker
    Friend WithEvents TextBox10 As New TextBox

    Public Sub New()
        Controls.AddRange(New Control() {DateTimePicker1, TextBox10})
        TextBox10.Top = 30
    End Sub
End Class
