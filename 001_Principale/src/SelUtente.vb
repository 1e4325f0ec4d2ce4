Imports System.Data.OleDb

' The user's choice when several are active: the chosen user's password lets the software start
' for that user (Principale.AvviaUtente).
Public Class SelUtente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uses the same database path as the main form, taken from Principale.TextBox5 when this form
    ''' is created.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' DropDownList allows picking only names loaded from Utente, never typed text.
    ''' </summary>
    Friend WithEvents ComboBox1 As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents TextBox1 As New TextBox With {.PasswordChar = "*"c}
    Friend WithEvents Button1 As New Button With {.Text = "Connetti"}

    Public Sub New()
        Text = "Seleziona Utente"
        ClientSize = New Size(270, 100)
        Campo(Me, "Utente", ComboBox1, 0, 0)
        Campo(Me, "Password", TextBox1, 0, 1)
        Campo(Me, "", Button1, 0, 2, 100)
        ' Pressing Enter in the password box runs Button1_Click.
        AcceptButton = Button1
    End Sub

    'UTENTI ATTIVI
    Private Sub SelUtente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Riempi(objConnection, ComboBox1, "SELECT Nome FROM Utente WHERE Attivo='SI' ORDER BY Nome")
        ' The first active user is preselected. With no active users the box stays empty, and the
        ' login query below then finds no row.
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
    End Sub

    'LA PASSWORD DELL'UTENTE SCELTO: il software si avvia per lui
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Name and password are passed as ? values. Password is bracketed because it is a reserved
        ' word in Access SQL, and Attivo='SI' is checked again so that an inactive user cannot log
        ' in.
        Dim dr As OleDbDataReader = Leggi(objConnection, "SELECT Ruolo FROM Utente WHERE Nome=? AND [Password]=? AND Attivo='SI'", ComboBox1.Text, TextBox1.Text)
        Dim trovato As Boolean = dr.Read()
        Dim ruolo As String = If(trovato, dr(0).ToString, "")
        dr.Close()
        objConnection.Close()
        ' A wrong password clears the box and keeps this form open for another try.
        If Not trovato Then
            MsgBox("Password errata.", MsgBoxStyle.Exclamation)
            TextBox1.Text = ""
            Exit Sub
        End If
        Principale.AvviaUtente(ComboBox1.Text, ruolo)
        Close()
    End Sub
End Class
