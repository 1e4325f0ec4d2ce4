Imports System.Data.OleDb

' The schedule: the appointments of the chosen day; choosing one opens its customer's card.
Public Class Scadenzario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Jet database path is read from the main form's TextBox5 when this form is created.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Friend WithEvents DateTimePicker1 As New DateTimePicker
    ''' <summary>
    ''' The hidden box receives the chosen appointment's customer value before the card opens.
    ''' </summary>
    Friend WithEvents TextBox10 As New TextBox With {.Visible = False}
    Friend WithEvents DataGridView1 As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
    Friend WithEvents Button1 As New Button With {.Text = "Apri Scheda", .Dock = DockStyle.Bottom}

    Public Sub New()
        Text = "Scadenzario"
        Size = New Size(500, 400)
        DateTimePicker1.Dock = DockStyle.Top
        DataGridView1.Columns.Add("Cliente", "Cliente")
        DataGridView1.Columns.Add("Ora", "Ora")
        DataGridView1.Columns.Add("Oggetto", "Oggetto")
        ' Docking follows reverse z-order, so adding the grid first docks it last. It then fills
        ' the space left between the top date picker and the bottom button.
        Controls.AddRange(New Control() {DataGridView1, DateTimePicker1, TextBox10, Button1})
    End Sub

    'APPUNTAMENTI DEL GIORNO SCELTO
    Private Sub Scadenzario_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load, DateTimePicker1.ValueChanged
        DataGridView1.Rows.Clear()
        ' Only the date part is passed, so the picker's time of day never affects the match.
        Dim dr As OleDbDataReader = Leggi(objConnection, "SELECT Cliente,Orario,Campo1 FROM Scadenzario WHERE Data=? ORDER BY Orario", DateTimePicker1.Value.Date)
        While dr.Read()
            ' Orario holds an hour, shown as "9:00" for 9.
            DataGridView1.Rows.Add(dr(0).ToString, dr(1) & ":00", dr(2).ToString)
        End While
        dr.Close()
        objConnection.Close()
    End Sub

    'APRE LA SCHEDA DEL CLIENTE DELL'APPUNTAMENTO SCELTO
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click, DataGridView1.CellDoubleClick
        ' With no selected row there is no customer to open, so the handler returns.
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        TextBox10.Text = DataGridView1.CurrentRow.Cells(0).Value
        SchedaCliente2.MdiParent = Principale
        SchedaCliente2.Show()
    End Sub
End Class
