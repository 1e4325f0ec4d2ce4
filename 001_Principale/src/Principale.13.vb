Imports System.IO

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    Private Sub ConnessioneInternet()
        Dim code As Integer
        ' The return value says whether any connection exists, and code receives the connection
        ' flags that the callers test.
        Connessione = InternetGetConnectedState(code, 0)
        StatoInternet = code
    End Sub

    ''' <summary>
    ''' Once a session, with Ricerca On Line on, tries the MySQL server named by the ROL values;
    ''' when it does not answer, the network items stay off.
    ''' </summary>
    Private Sub controlloMySql()
        If controlloMySqlN = 1 Or RiceraOnLineToolStripMenuItem.Enabled = False Then Exit Sub
        controlloMySqlN = 1
        Dim MyConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxDominioMySql.Text & ";Database=" & TextBoxDataBaseMySql.Text & ";User=" & TextBoxUserMySql.Text & ";Password=" & TextBoxPassMySql.Text & ";Connect Timeout=10;")
        Try
            MyConnection.Open()
            MyConnection.Close()
            CercaNellaReteToolStripMenuItem.Enabled = True
            SincronizzaReteToolStripMenuItem.Enabled = True
        Catch ex As Exception
            CercaNellaReteToolStripMenuItem.Enabled = False
            SincronizzaReteToolStripMenuItem.Enabled = False
        End Try
    End Sub

    'DOWNLOAD DEI FILE DEL PROGRAMMA SMS (indirizzo nel file di configurazione)
    Private Sub downloadSMS1()
        SMS001.DownloadFile(Configuration.ConfigurationManager.AppSettings("IndirizzoDownload") & "Sms_Pub.exe", Application.StartupPath & "\Sms_Pub.exe")
    End Sub

    Private Sub downloadSMS2()
        SMS002.DownloadFile(Configuration.ConfigurationManager.AppSettings("IndirizzoDownload") & "Sms_Pub.exe.config", Application.StartupPath & "\Sms_Pub.exe.config")
    End Sub

    Private Sub downloadSMS3()
        SMS003.DownloadFile(Configuration.ConfigurationManager.AppSettings("IndirizzoDownload") & "Dati_SMS.mdb", Application.StartupPath & "\Dati_SMS.mdb")
    End Sub

    ''' <summary>
    ''' The module checks of an unlocked copy. As in the sibling Modulo routines, the all-zero
    ''' unlock value switches a module on; no scheme for the module codes is known here, so any
    ''' other value leaves the module off.
    ''' </summary>
    Private Sub ModuloMultiAccount(ByVal codice As String, ByVal CodiceHD As String, ByVal Sblocco As String)
        ElencoUtentiToolStripMenuItem.Enabled = (Sblocco = "0000000000")
    End Sub

    Private Sub ModuloAnagrafica(ByVal codice As String, ByVal CodiceHD As String, ByVal Sblocco As String)
        ClientiToolStripMenuItem.Enabled = (Sblocco = "0000000000")
    End Sub

    Private Sub ModuloScadenzario(ByVal codice As String, ByVal CodiceHD As String, ByVal Sblocco As String)
        ScadenzarioToolStripMenuItem.Enabled = (Sblocco = "0000000000")
    End Sub

    Private Sub ModuloMerceMagazzino(ByVal codice As String, ByVal CodiceHD As String, ByVal Sblocco As String)
        MerceToolStripMenuItem.Enabled = (Sblocco = "0000000000")
        MagazzinoToolStripMenuItem.Enabled = (Sblocco = "0000000000")
    End Sub

    Private Sub ModuloOrdinazioniPreventivi(ByVal codice As String, ByVal CodiceHD As String, ByVal Sblocco As String)
        OrdinazioniToolStripMenuItem.Enabled = (Sblocco = "0000000000")
    End Sub

    Private Sub ModuloContabilità(ByVal codice As String, ByVal CodiceHD As String, ByVal Sblocco As String)
        DDTToolStripMenuItem.Enabled = (Sblocco = "0000000000")
        PrimaNotaToolStripMenuItem.Enabled = (Sblocco = "0000000000")
    End Sub
End Class
