Partial Public Class ModMerce
    Inherits System.Windows.Forms.Form

    Dim LUNGHEZZA As Integer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox

    'SALVATAGGIO POSSIBILE CON UNA VARIANTE SCELTA E UN MAGAZZINO (come in Carico Merce)
    Private Sub provabottone()
        Dim qta As Object = TextBox13.Text
        If TextBox13.Text = "" Then qta = "0"
        If (Int(qta) > 0 And ComboBox1.Enabled And ComboBox1.Text <> "" And TextBox1.Text.Length = LUNGHEZZA Or TextBox1.Text.Length = 12 Or TextBox2.Text <> "" And ComboBox1.Enabled) Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    Private Sub canc2()
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = "0,00"
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = "0,00"
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = "0"
        TextBox26.Text = ""
    End Sub

    Private Sub calcolagiacenza()
        TextBox14.Text = GiacenzaMerce(objConnection, TextBox1.Text, TextBox2.Text, TextBox6.Text, TextBox5.Text, ComboBox1.Text)
    End Sub
End Class
