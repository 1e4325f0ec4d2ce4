Imports System.Net

' LorviTia, the updater: Form1 reads TABAGG row 0 and replaces <Nome>.exe.
Public Class LorviTiaTests
    ''' <summary>
    ''' The port is random between 20000 and 39999, which lowers the chance of clashing with a port
    ''' already in use. The chosen address is returned through url.
    ''' </summary>
    Private Shared Function Serve(content As String, ByRef url As String) As HttpListener
        Dim port = New Random().Next(20000, 40000)
        url = "http://127.0.0.1:" & port & "/ProvaAGG.exe"
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        ' BeginGetContext is called once, so the listener answers a single request with the given
        ' text as ASCII bytes.
        listener.BeginGetContext(Sub(ar)
                                     Dim ctx = listener.EndGetContext(ar)
                                     Dim bytes = Text.Encoding.ASCII.GetBytes(content)
                                     ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                                     ctx.Response.Close()
                                 End Sub, Nothing)
        Return listener
    End Function

    ''' <summary>
    ''' The TABAGG row with ID 0 points the updater at url and names the program Prova. Prova.exe is
    ''' written with "OLD" so the test can later tell whether it was replaced.
    ''' </summary>
    Private Shared Sub Prepare(url As String)
        FreshDatabase()
        Sql("CREATE TABLE TABAGG (ID INT PRIMARY KEY, URL TEXT, Nome TEXT)")
        Sql("INSERT INTO TABAGG (ID, URL, Nome) VALUES (0, ?, 'Prova')", url)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "Prova.exe"), "OLD")
        ' An OLD folder or a downloaded file left by an earlier run would otherwise satisfy or
        ' disturb this run's checks.
        If IO.Directory.Exists(IO.Path.Combine(Folder, "OLD")) Then IO.Directory.Delete(IO.Path.Combine(Folder, "OLD"), True)
        IO.File.Delete(IO.Path.Combine(Folder, "ProvaAGG.exe"))
    End Sub

    ' LorviTia as Principale starts it, until its message has been shown and its box has closed.
    Private Shared Sub Aggiorna(messaggio As String)
        Ui.Run(Sub()
                   Dim f As New LorviTia.Form1
                   f.Show()
                   ' WaitUntil is used because the updater finishes its work and shows its message
                   ' on its own, not within f.Show().
                   Assert.True(WaitUntil(Function() Shown(messaggio)))
                   ' The worker's message box closes before the test thread ends.
                   Assert.True(WaitUntil(Function() Not Application.OpenForms.Cast(Of Form).Any(Function(m) m.GetType().Name = "MessageBoxForm")))
               End Sub)
    End Sub

    <Fact>
    Public Sub UpdateBacksUpDownloadsAndReplacesTheProgram()
        Dim url As String = Nothing
        Dim listener = Serve("NEW", url)
        Prepare(url)
        Aggiorna("Aggiornamento Terminato")
        ' The listener is stopped only after the update message, so the download request is served
        ' before shutdown.
        listener.Stop()
        Assert.Equal("NEW", IO.File.ReadAllText(IO.Path.Combine(Folder, "Prova.exe")))
        ' Single() requires exactly one backup copy in OLD. It must hold the old contents, which
        ' shows the backup was taken before the download overwrote the program.
        Dim backup = IO.Directory.GetFiles(IO.Path.Combine(Folder, "OLD"), "Prova*.exe").Single()
        Assert.Equal("OLD", IO.File.ReadAllText(backup))
    End Sub

    <Fact>
    Public Sub AnAddressThatDoesNotAnswerTakesTheProblemPath()
        ' Nothing is served at this address in this test, so the download fails.
        Prepare("http://127.0.0.1:9/ProvaAGG.exe")
        Aggiorna("Problema durante l'aggiornamento")
        ' On the problem path the program file must keep its old contents.
        Assert.Equal("OLD", IO.File.ReadAllText(IO.Path.Combine(Folder, "Prova.exe")))
    End Sub
End Class
