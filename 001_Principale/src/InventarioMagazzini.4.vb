Partial Public Class InventarioMagazzini
    Inherits System.Windows.Forms.Form

    'LE COLONNE DELLA LISTA SEGUONO I CAMPI SCELTI PER LA STAMPA
    Private Sub controllocheck()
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
End Class
