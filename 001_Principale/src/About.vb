' Fills the About form's two text boxes with licence or trial status read from the DatiSoftware
' table of the database file in the startup folder, and opens the product site from the link
' label. On load, controllalicenza opens the shared connection and reads the Licenza value of row
' ID 0. It either writes the licensed text itself or hands off to demo, which reuses that same
' open connection to read the install date and count the remaining trial days. Each routine traps
' errors with On Error, shows a message and appends a line to Error.log.
Imports System.Data.OleDb
Imports System.Math

Public Class About
    
    ''' <summary>
    ''' Shared by controllalicenza and demo; only controllalicenza calls Open, so demo depends on
    ''' running after it.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
    Dim SitoWeb As String = "www.torvalio.example"
    Dim DurataDEMO As Integer = 60
    ''' <summary>
    ''' Read from the main form's text boxes when this form is created, so later edits there are not
    ''' picked up; these two values are shown as contact numbers in the trial text.
    ''' </summary>
    Dim Ncell = Principale.TextBox2.Text
    Dim Ntel = Principale.TextBox3.Text
    Dim objDataSet As DataSet
    Dim objDataView As DataView
    Dim objCurrencyManager As CurrencyManager

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        On Error GoTo errori
        Process.Start(SitoWeb)
' This label is also reached when the code above finishes normally, so the Err.Number test is what
' separates a real failure from plain fall-through.
errori:
        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim NomeFile As String = (Application.StartupPath & "\Error.log")
            Dim Info As String = (DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            IO.File.AppendAllText(NomeFile, Info)
        Else
        End If

    End Sub

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        controllalicenza()
        LinkLabel1.Focus()

    End Sub

    Private Sub controllalicenza()

        On Error GoTo errori
        Dim VoceControlloLicenza As New OleDbCommand
        Dim CMDlicenza As OleDbCommand
        Dim ReadControllolicenza As OleDbDataReader

        objConnection.Open()
        VoceControlloLicenza.Connection = objConnection
        Dim StrSQLControllolicenza As String = "SELECT Licenza FROM DatiSoftware WHERE ID=0"
        CMDlicenza = New OleDbCommand(StrSQLControllolicenza, objConnection)
        ReadControllolicenza = CMDlicenza.ExecuteReader
        ReadControllolicenza.Read()

        ' -2 marks a licensed copy; -1 and every other value take the trial path, so demo runs for
        ' any value but -2.
        If ReadControllolicenza.Item(0) = -2 Then
            TextBox2.Text = "Versione 3.0 " + vbCr + "Licenza d'uso valida solo su questo computer"
            TextBox3.Text = ""
        End If
        If ReadControllolicenza.Item(0) = -1 Then
            demo()
        End If
        If ReadControllolicenza.Item(0) <> -2 And ReadControllolicenza.Item(0) <> -1 Then
            demo()
        End If
errori:
        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim NomeFile As String = (Application.StartupPath & "\Error.log")
            Dim Info As String = (DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            IO.File.AppendAllText(NomeFile, Info)
        Else
        End If

    End Sub

    Private Sub demo()

        On Error GoTo errori

        Dim VoceDataInstall As New OleDbCommand
        Dim CommandDataInstall As OleDbCommand
        Dim DataInstall As OleDbDataReader
        Dim DataSetInstall As Date

        VoceDataInstall.Connection = objConnection
        ' There is no WHERE clause, so only the first row returned is read.
        Dim StrSQL_DataInstall As String = "SELECT DataInstall FROM DatiSoftware"
        CommandDataInstall = New OleDbCommand(StrSQL_DataInstall, objConnection)
        DataInstall = CommandDataInstall.ExecuteReader
        DataInstall.Read()
        DataSetInstall = DataInstall.Item(0)
        DataInstall.Close()

        Dim today As Date = Date.Now.Date
        ' Subtracting from today's date at midnight and taking Days gives whole elapsed days; a
        ' time part in the stored install date can make this one less than the calendar
        ' difference.
        Dim ts As TimeSpan = today.Subtract(DataSetInstall)
        Dim days As Integer = ts.Days

        ' Remaining days = DurataDEMO - days. With an install 59 days ago, 60 - 59 = 1 gives red
        ' and the singular "giorno"; 55 days ago gives 5, which is below 11, so orange-red "5
        ' giorni"; 30 days ago gives 30 and green. Past the limit the result goes negative, for
        ' example 65 days gives -5, and it still lands in the orange-red branch.
        If DurataDEMO - days = 1 Then
            TextBox2.Text = "Versione DEMO 3.0, Contattare il fornitore per acquistare il prodotto.                                                                               TEL : " & Ncell & " oppure " & Ntel
            TextBox3.ForeColor = Color.Red
            TextBox3.Text = ("La versione DEMO si bloccherà tra " & CStr(DurataDEMO - days) & " giorno.")
        ElseIf DurataDEMO - days < 11 Then
            TextBox2.Text = "Versione DEMO 3.0, Contattare il fornitore per acquistare il prodotto.                                                                               TEL : " & Ncell & " oppure " & Ntel
            TextBox3.ForeColor = Color.OrangeRed
            TextBox3.Text = ("La versione DEMO si bloccherà tra " & CStr(DurataDEMO - days) & " giorni.")
        Else
            TextBox2.Text = "Versione DEMO 3.0, Contattare il fornitore per acquistare il prodotto.                                                                               TEL : " & Ncell & " oppure " & Ntel
            TextBox3.ForeColor = Color.Green
            TextBox3.Text = ("La versione DEMO si bloccherà tra " & CStr(DurataDEMO - days) & " giorni.")
        End If
errori:
        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim NomeFile As String = (Application.StartupPath & "\Error.log")
            Dim Info As String = (DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            IO.File.AppendAllText(NomeFile, Info)
        Else
        End If

    End Sub

End Class
