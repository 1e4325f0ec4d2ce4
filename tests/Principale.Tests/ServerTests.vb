' The maker's servers, here the stand-ins that stubs/start runs: MariaDB and the web folder.
Public Class ServerTests
    ''' <summary>
    ''' The folder the program downloads from, five levels above the test output folder. The tests
    ''' write V.txt, Vagg.txt and executables into it to steer what a start finds there.
    ''' </summary>
    Private Shared ReadOnly Web As String = IO.Path.GetFullPath(IO.Path.Combine(Folder, "..", "..", "..", "..", "..", "stubs", "web"))

    ''' <summary>
    ''' Runs the mysql client with -N, so no header row is printed. It reads all output before
    ''' waiting for exit, because waiting first could block on a full output pipe. Several columns
    ''' come back tab-separated, hence the Replace in the test below.
    ''' </summary>
    Private Shared Function MySql(query As String) As String
        ' The query is wrapped in double quotes on the command line, so it must not contain any
        ' itself.
        Dim p = Process.Start(New ProcessStartInfo("mysql", "-N -uDATABASE_USER -pDATABASE_PASSWORD -h sql7.freemysqlhosting.net DATABASE_NAME -e """ & query & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim testo = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return testo.Trim()
    End Function

    <Fact>
    Public Sub EachStartRegistersTheInstallOnce()
        ' DopoPrimoAvvio runs one start and Avvia a second. A count of 1 after emptying the table
        ' therefore shows that two starts registered once.
        MySql("DELETE FROM Utenze")
        DopoPrimoAvvio()
        Ui.Run(Sub() Avvia())
        Assert.Equal("1", MySql("SELECT count(*) FROM Utenze"))
        ' The two columns, DEMO and Data, are joined by a tab, which becomes a space here; Data
        ' must be today in yyyy-MM-dd form.
        Assert.Equal("DEMO " & Today.ToString("yyyy-MM-dd"), MySql("SELECT DEMO, Data FROM Utenze").Replace(vbTab, " "))
    End Sub

    <Fact>
    Public Sub ANewerVersionIsInstalledThroughLorviTia()
        DopoPrimoAvvio()
        ' The program's executable name comes from TABAGG row 0. Writing 'OLD' into it lets the
        ' later check tell whether 'NEW' replaced it.
        Dim nome = CStr(Sql("SELECT Nome FROM TABAGG WHERE ID=0")(0)(0))
        Dim programma = IO.Path.Combine(Folder, nome & ".exe")
        IO.File.WriteAllText(programma, "OLD")
        Sql("UPDATE TABAGG SET URL='http://localhost/Nuovo.exe' WHERE ID=0")
        IO.File.WriteAllText(IO.Path.Combine(Web, "Nuovo.exe"), "NEW")
        ' Year and month are concatenated without padding, so month 3 gives the year's digits
        ' followed by '3'. Deleting the file first makes the check at the end prove that this
        ' start made the backup.
        Dim backup = IO.Path.Combine(Folder, "AutoBackup", Today.Year & Today.Month & ".mdb")
        If IO.File.Exists(backup) Then IO.File.Delete(backup)
        Try
            ' This V.txt value makes the start offer the update; the Finally block writes back the
            ' other value.
            IO.File.WriteAllText(IO.Path.Combine(Web, "V.txt"), "1000099" & vbCrLf)
            Ui.Run(Sub()
                       Dim p = Avvia()
                       ' The program closes itself to let the update run and is given up to ten
                       ' seconds to do so.
                       Assert.True(WaitUntil(Function() p.IsDisposed, 10))
                   End Sub)
            Assert.True(Shown("aggiornare il software ora?"))
            Assert.True(IO.File.Exists(backup))
            ' The replacement happens in another process after the program has closed, so the file
            ' is polled every half second for up to a minute.
            Dim limite = Now.AddSeconds(60)
            While Now < limite AndAlso IO.File.ReadAllText(programma) <> "NEW"
                Threading.Thread.Sleep(500)
            End While
            Assert.Equal("NEW", IO.File.ReadAllText(programma))
        Finally
            IO.File.WriteAllText(IO.Path.Combine(Web, "V.txt"), "1000014" & vbCrLf)
            IO.File.Delete(IO.Path.Combine(Web, "Nuovo.exe"))
            FermaLorviTia()
        End Try
    End Sub

    ' The LorviTia that the program started, stopped at the end of its test.
    Private Shared Sub FermaLorviTia()
        ' On Mono the updater runs inside a process named 'mono', so the name alone can't single
        ' it out. /proc/<id>/cmdline is read to find LorviTia.exe, and this test process is
        ' skipped. Errors from processes that exit or can't be read are swallowed.
        For Each p In Process.GetProcesses()
            Try
                If p.ProcessName.StartsWith("mono") AndAlso p.Id <> Process.GetCurrentProcess().Id AndAlso IO.File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains("LorviTia.exe") Then p.Kill()
            Catch
            End Try
        Next
    End Sub

    ' Aggiorna Software with LorviTia.exe missing: it is downloaded from the stand-in, then started.
    <Fact>
    Public Sub AMissingUpdaterIsDownloadedThenStarted()
        DopoPrimoAvvio()
        Sql("UPDATE TABAGG SET URL='http://127.0.0.1:9/ProvaAGG.exe' WHERE ID=0")
        Dim updater = IO.Path.Combine(Folder, "LorviTia.exe")
        ' The original bytes are kept both to compare the downloaded updater against and to
        ' restore it afterwards.
        Dim originale = IO.File.ReadAllBytes(updater)
        IO.File.Delete(updater)
        Try
            Ui.Run(Sub()
                       Dim p = Avvia()
                       p.AggiornamentoSoftwareToolStripMenuItem.PerformClick()
                       ' The menu click has up to thirty seconds to download the updater, start it
                       ' and close the program.
                       Assert.True(WaitUntil(Function() p.IsDisposed, 30))
                   End Sub)
            Assert.False(Shown("non è stato installato"))
            Assert.Equal(originale, IO.File.ReadAllBytes(updater))
        Finally
            FermaLorviTia()
            IO.File.WriteAllBytes(updater, originale)
        End Try
    End Sub

    ' Vagg.txt announces a newer updater that the download address does not serve: the
    ' LorviTia.exe that was there stays.
    <Fact>
    Public Sub AFailedUpdaterDownloadKeepsTheOldOne()
        DopoPrimoAvvio()
        Dim updater = IO.Path.Combine(Folder, "LorviTia.exe")
        Dim originale = IO.File.ReadAllBytes(updater)
        ' Renaming the updater in the web folder makes its download fail while Vagg.txt '5' still
        ' announces one. The Finally block puts both back and writes '0'.
        IO.File.Move(IO.Path.Combine(Web, "LorviTia.exe"), IO.Path.Combine(Web, "LorviTia.exe.off"))
        IO.File.WriteAllText(IO.Path.Combine(Web, "Vagg.txt"), "5" & vbCrLf)
        Try
            Ui.Run(Sub()
                       Dim p = Avvia()
                       ' Waits, for up to the default 20 seconds, until the background check has
                       ' finished, rather than for a fixed time.
                       Assert.True(WaitUntil(Function() Not p.BackgroundWorker1.IsBusy))
                   End Sub)
            Assert.Equal(originale, IO.File.ReadAllBytes(updater))
        Finally
            IO.File.Move(IO.Path.Combine(Web, "LorviTia.exe.off"), IO.Path.Combine(Web, "LorviTia.exe"))
            IO.File.WriteAllText(IO.Path.Combine(Web, "Vagg.txt"), "0" & vbCrLf)
            IO.File.WriteAllBytes(updater, originale)
        End Try
    End Sub

    <Fact>
    Public Sub AnUpdateListThatDoesNotAnswerLeavesTheProgramWorking()
        DopoPrimoAvvio()
        ' Without V.txt the update check gets no answer; the program must stay open with its menus
        ' on and offer no update.
        IO.File.Move(IO.Path.Combine(Web, "V.txt"), IO.Path.Combine(Web, "V.txt.off"))
        Try
            Ui.Run(Sub()
                       Dim p = Avvia()
                       Assert.False(p.IsDisposed)
                       Assert.True(p.MerceToolStripMenuItem.Enabled)
                   End Sub)
            Assert.False(Shown("aggiornare il software ora?"))
        Finally
            IO.File.Move(IO.Path.Combine(Web, "V.txt.off"), IO.Path.Combine(Web, "V.txt"))
        End Try
    End Sub
End Class
