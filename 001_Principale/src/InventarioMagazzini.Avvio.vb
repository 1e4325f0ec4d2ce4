Imports System.Data.OleDb

Partial Public Class InventarioMagazzini
    Inherits System.Windows.Forms.Form

    'LE COLONNE DELLA LISTA SEGUONO I CAMPI SCELTI PER LA STAMPA
    Private Sub controllocheck()
        ' Columns 0, 1, 4 and 14 keep whatever visibility they have; CheckBox7 drives both column
        ' 9 and column 15, so those two show or hide together.
        DataGridView1.Columns(2).Visible = CheckBox4.Checked
        DataGridView1.Columns(3).Visible = CheckBox5.Checked
        DataGridView1.Columns(5).Visible = CheckBox2.Checked
        DataGridView1.Columns(6).Visible = CheckBox9.Checked
        DataGridView1.Columns(7).Visible = CheckBox10.Checked
        DataGridView1.Columns(8).Visible = CheckBox11.Checked
        DataGridView1.Columns(9).Visible = CheckBox7.Checked
        DataGridView1.Columns(10).Visible = CheckBox3.Checked
        DataGridView1.Columns(11).Visible = CheckBox12.Checked
        DataGridView1.Columns(12).Visible = CheckBox13.Checked
        DataGridView1.Columns(13).Visible = CheckBox14.Checked
        DataGridView1.Columns(15).Visible = CheckBox7.Checked
    End Sub

    'MAGAZZINI: "Tutti" e ciascun magazzino; articoli per pagina di stampa
    Private Sub InventarioMagazzini_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Grid rows per printed page; Button2_Click divides the row count by it to get NumPagine.
        SRighe = 18
        ComboBox1.Items.Add("Tutti")
        ' The leading 0 sits under "Tutti", so MAGAZZINO(ComboBox1.SelectedIndex) pairs each combo
        ' entry with the warehouse ID read in the same Nome order.
        Dim magazzini As New List(Of Integer) From {0}
        Dim dr As OleDbDataReader = Leggi(objConnection, "SELECT ID,Nome FROM Magazzino ORDER BY Nome")
        While dr.Read()
            ComboBox1.Items.Add(dr(1).ToString)
            magazzini.Add(CInt(dr(0)))
        End While
        dr.Close()
        objConnection.Close()
        MAGAZZINO = magazzini.ToArray()
        ComboBox1.SelectedIndex = 0
    End Sub

    'ANTEPRIMA DI STAMPA DELLA LISTA
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Paging counters are reset on each click so every preview starts again from page one.
        STARTC = 0
        ENDC = 0
        NumPagParziale = 1
        NumeroRighe = DataGridView1.Rows.Count
        ' Rounds rows over SRighe up: 36 rows at 18 give Int(2.99) = 2 pages, 37 rows give
        ' Int(3.0456) = 3, and an empty grid gives Int(0.99) = 0, which the next line raises to 1.
        NumPagine = Int(1 + ((DataGridView1.Rows.Count / SRighe) - 0.01))
        If NumPagine = 0 Then NumPagine = 1
        RIGHEfatte = 0
        Dim anteprima As New PrintPreviewDialog With {.Document = PrintDocument1}
        ' Mono's preview leaves its print controller on the document: cleared, this preview draws its pages.
        PrintDocument1.PrintController = Nothing
        anteprima.ShowDialog()
    End Sub
End Class
