Imports System.Data.OleDb

Partial Public Class ModMerce
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox

    'SALVATAGGIO POSSIBILE CON UNA VARIANTE SCELTA E UN MAGAZZINO
    Private Sub provabottone()
        Button1.Enabled = TextBox15.Text <> "" And ComboBox1.Text <> ""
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

    'MAGAZZINI E FORNITORI; la sincronizzazione ROL segue il modulo del Principale
    Private Sub ModMerce_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ModuloROL = If(Principale.RicercaOnLineToolStripMenuItem.Enabled, 1, 0)
        Riempi(objConnection, ComboBox1, "SELECT Nome FROM Magazzino ORDER BY Nome")
        Dim fornitori As New List(Of Object)
        Dim dr As OleDbDataReader = Leggi(objConnection, "SELECT ID,RagioneSociale FROM Fornitori")
        While dr.Read()
            ComboBox2.Items.Add(dr(1).ToString)
            fornitori.Add(dr(0))
        End While
        dr.Close()
        FornitoriID = fornitori.ToArray()
        objConnection.Close()
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
    End Sub

    'LE VARIANTI (ID, taglia, colore) DEL CODICE A BARRE O INTERNO SCRITTO
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Button3.Text = If(TextBox1.Text.Length = 12, "Stampa UPC", "Stampa EAN-13")
        ' A row being loaded from the grid keeps the grid and the connection its reader is on.
        If CaricoDaMerce = 1 Then Exit Sub
        TextBox15.Text = ""
        Varianti(objConnection, DataGridView1, TextBox1.Text, TextBox1.Text)
        provabottone()
    End Sub

    'SALVA LA VARIANTE SCELTA; una quantità maggiore di zero è caricata nel magazzino
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox15.Text = "" Then
            MsgBox("Scegliere un articolo nell'elenco.", vbExclamation)
            Exit Sub
        End If
        controlloCODEST()
        caricamerce()
        caricaMateriale()
        If Val(TextBox13.Text) > 0 Then movimento()
        TextBox13.Text = "0"
        calcolagiacenza()
        MsgBox("La merce è stata modificata.")
    End Sub
End Class
