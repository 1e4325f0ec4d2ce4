' Gestione > Anagrafica Clienti, then the customer card (SchedaCliente2) of the chosen customer.
Public Class SchedaClienteTests
    ''' <summary>
    ''' Builds a database that has already been through one start, then adds two customers with IDs
    ''' 1 and 2. Customer 1 has an empty company name and privacy 'SI'; customer 2 has company 'Moda
    ''' Srl' and privacy 'NO'. The card assertions below read these values back.
    ''' </summary>
    Private Shared Sub Input()
        DopoPrimoAvvio()
        Sql("INSERT INTO Anagrafica (ID,RagioneSociale,Cognome,Nome,Indirizzo,DataNascita,Telefono,Cellulare,Privacy) VALUES " &
            "(1,'','Bianchi','Anna','Via Po 1','1980-02-03 00:00:00','011','333','SI'),(2,'Moda Srl','Verdi','Luca','Via Roma 2','1975-06-07 00:00:00','','','NO')")
    End Sub

    ''' <summary>
    ''' Opens the customer list through the main menu, but only when the list isn't already showing.
    ''' It then makes row riga current and clicks Button1. The card returned is this thread's
    ''' default SchedaCliente2, and Apri(1) yields Verdi.
    ''' </summary>
    Private Shared Function Apri(riga As Integer) As Global.Principale.SchedaCliente2
        Dim lista = Forms.AnagraficaClienti
        If Not lista.Visible Then Forms.Principale.ClientiToolStripMenuItem1.PerformClick()
        ' Read again after the menu click, so the grid used belongs to the list that the click
        ' showed rather than to the instance read before it.
        lista = Forms.AnagraficaClienti
        lista.DataGridView1.CurrentCell = lista.DataGridView1.Rows(riga).Cells(0)
        lista.Button1.PerformClick()
        Return Forms.SchedaCliente2
    End Function

    ''' <summary>
    ''' Button5 starts a new appointment and Button9 saves it. The appointment is dated giorni days
    ''' from today at 10:00; for example, giorni = 3 gives three days ahead.
    ''' </summary>
    Private Shared Sub Appuntamento(f As Global.Principale.SchedaCliente2, oggetto As String, giorni As Integer, Optional nota As String = "")
        f.Button5.PerformClick()
        f.TextBox16.Text = oggetto
        f.TextBox26.Text = nota
        f.DateTimePicker2.Value = Today.AddDays(giorni)
        f.ComboBox2.Text = "10:00"
        f.Button9.PerformClick()
    End Sub

    <Fact>
    Public Sub CardOfEachCustomerWithAppointmentsSizesAndLoyaltyCard()
        Input()
        Ui.Run(Sub()
                   Avvia()
                   ' Opening row 1 first and closing it checks that a second Apri still finds the
                   ' list open and shows a different customer.
                   Dim f = Apri(1)
                   Assert.Equal("Verdi", f.TextBox2.Text)
                   f.Close()
                   f = Apri(0)
                   Assert.Equal({"Bianchi", "Anna", "Via Po 1", "333"}, {f.TextBox2.Text, f.TextBox3.Text, f.TextBox31.Text, f.TextBox33.Text})
                   Assert.Equal("Privacy: consenso dato", f.Label21.Text)
                   ' The note's apostrophe falls on the end of its first 250-character piece.
                   Appuntamento(f, "Prova abito", 3, New String("a"c, 249) & "'orlo")
                   ' This second appointment has no note, so the grid below should hold two rows.
                   Appuntamento(f, "Ritiro", 5)
                   Assert.Equal(2, f.DataGridView4.Rows.Count)
                   Clicca(f.DataGridView4, 0)
                   Assert.Equal("Prova abito", f.TextBox16.Text)
                   ' Editing the subject of the selected row and saving with Button8 is what
                   ' leaves 'Prova abito lungo' in Campo1 for the check after Ui.Run.
                   f.TextBox16.Text = "Prova abito lungo"
                   f.Button8.PerformClick()
                   Clicca(f.DataGridView4, 0)
                   ' Button6 on the first row is what makes the Fatto = 'S' check after Ui.Run
                   ' hold.
                   f.Button6.PerformClick()
                   Clicca(f.DataGridView4, 1)
                   ' Deletion asks for confirmation. Answering No must leave both rows, and
                   ' answering Yes must remove 'Ritiro'; that removal also produces the message
                   ' checked at the end.
                   Ui.Answer = MsgBoxResult.No
                   f.Button3.PerformClick()
                   Assert.Equal(2, f.DataGridView4.Rows.Count)
                   Ui.Answer = MsgBoxResult.Yes
                   f.Button3.PerformClick()
                   Assert.Equal(1, f.DataGridView4.Rows.Count)
                   ' The sizes are saved by Button5s and read back later from Taglie for IDCliente
                   ' '1'.
                   f.TextBox18.Text = "M"
                   f.TextBox19.Text = "42"
                   f.Button5s.PerformClick()
                   f.TextBox17.Text = "CARD001"
                   ' Button41 registers CARD001 for this customer in TessereFidelity.
                   f.Button41.PerformClick()
                   ' The phone changes from '011' to '0112' and is saved by Button2, which
                   ' Anagrafica.Telefono then shows.
                   f.TextBox32.Text = "0112"
                   f.Button2.PerformClick()
                   f.Close()
                   ' Closing the card leaves the list open, so the next Apri selects a row
                   ' directly without using the menu.
                   Assert.True(Forms.AnagraficaClienti.Visible)

                   f = Apri(1)
                   Assert.Equal({"Moda Srl", "Verdi", "Luca"}, {f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text})
                   Assert.Equal("Privacy: consenso NON dato", f.Label21.Text)
                   ' Customer 2 gets none of customer 1's appointments or sizes.
                   Assert.Equal(0, f.DataGridView4.Rows.Count)
                   Assert.Equal("", f.TextBox18.Text)
                   f.Close()

                   f = Apri(0)
                   ' Reopening customer 1 shows that everything saved above is loaded back from
                   ' the database.
                   Assert.Equal({"M", "42", "CARD001", "0112"}, {f.TextBox18.Text, f.TextBox19.Text, f.TextBox17.Text, f.TextBox32.Text})
                   Assert.Equal(1, f.DataGridView4.Rows.Count)
               End Sub)
        ' Nota1||Nota2 joins the two stored pieces of the note. Getting back exactly 249 'a's, the
        ' apostrophe and 'orlo' shows that the apostrophe at the split was neither doubled nor
        ' lost.
        Assert.Equal({"Prova abito lungo", "S", New String("a"c, 249) & "'orlo"}, Sql("SELECT Campo1,Fatto,Nota1||Nota2 FROM Scadenzario WHERE Cliente='1'")(0).Select(Function(v) CStr(v)))
        ' The count covers the whole table, so the deleted 'Ritiro' must be gone, not just hidden.
        Assert.Equal(1L, Sql("SELECT count(*) FROM Scadenzario")(0)(0))
        Assert.Equal({"M", "42"}, Sql("SELECT CampoA1,CampoA2 FROM Taglie WHERE IDCliente='1'")(0).Select(Function(v) CStr(v)))
        Assert.Equal("1", Sql("SELECT IDCliente FROM TessereFidelity WHERE Codice='CARD001'")(0)(0))
        Assert.Equal("0112", Sql("SELECT Telefono FROM Anagrafica WHERE ID=1")(0)(0))
        Assert.True(Shown("Il Contatto è stato eliminato."))
    End Sub

    ' Gestione > Scadenzario: the day's appointment opens its customer's card; a not-done
    ' appointment duplicated stays not done; a customer's card can't be registered twice.
    <Fact>
    Public Sub CardFromTheScheduleDuplicateAndLoyaltyCard()
        Input()
        ' A not-done appointment (Fatto '') for customer '2', dated today at 10, so the schedule
        ' lists it on opening.
        Sql("INSERT INTO Scadenzario (Data,Orario,Campo1,Cliente,Fatto) VALUES (?,10,'Prova','2','')", Today.ToString("yyyy-MM-dd HH:mm:ss"))
        ' Customer 2 already has a card before the test starts.
        Sql("INSERT INTO TessereFidelity (Codice,IDCliente) VALUES ('CARD9','2')")
        Ui.Run(Sub()
                   Avvia().ScadenzarioToolStripMenuItem.PerformClick()
                   Dim s = Forms.Scadenzario
                   Assert.Equal(1, s.DataGridView1.Rows.Count)
                   ' Button1 opens the card of the customer whose appointment is selected.
                   s.Button1.PerformClick()
                   Dim f = Forms.SchedaCliente2
                   Assert.Equal({"Verdi", "CARD9"}, {f.TextBox2.Text, f.TextBox17.Text})
                   Assert.False(f.Button41.Enabled)
                   Dim pulsanti = {f.Button5, f.Button9, f.Button8, f.Button7, f.Button6, f.Button3, f.Button1}
                   ' Each button intersects only itself, so the count is 1 for every button and no
                   ' two of the seven buttons overlap on the card.
                   Assert.All(pulsanti, Sub(b) Assert.Equal(1, pulsanti.Where(Function(c) c.Bounds.IntersectsWith(b.Bounds)).Count))
                   Clicca(f.DataGridView4, 0)
                   Assert.False(f.CheckBox1.Visible)
                   ' Button7 duplicates the selected appointment. After the card closes, the
                   ' schedule shows two rows, and both must still have an empty Fatto.
                   f.Button7.PerformClick()
                   f.Close()
                   Assert.Equal(2, s.DataGridView1.Rows.Count)
               End Sub)
        Assert.Equal({"", ""}, Sql("SELECT Fatto FROM Scadenzario").Select(Function(r) r(0).ToString))
        ' The disabled Button41 left the card table with its single row.
        Assert.Equal(1L, Sql("SELECT count(*) FROM TessereFidelity")(0)(0))
    End Sub
End Class
