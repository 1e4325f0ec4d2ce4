Imports System.Threading
Imports Mono.Data.Sqlite
Imports PrincipaleForms = Principale.My.MyProject

' What the tests share: a UI thread per test (the forms' default instances are
' per thread), message boxes answered as a user would, and the database file.
Friend Module Ui
    Public Messages As New List(Of String)
    Public Answer As MsgBoxResult = MsgBoxResult.Yes
    ' What the user types into the InputBox prompts, in order.
    Public Inputs As New Queue(Of String)

    ' Runs a test body on a thread of its own, closing the message boxes it opens.
    Public Sub Run(body As Action)
        Messages.Clear()
        Inputs.Clear()
        Answer = MsgBoxResult.Yes
        Dim failure As Exception = Nothing
        ' Message boxes may come from any thread (LorviTia's worker): a thread timer answers them.
        Dim risposte As New Threading.Timer(Sub() CloseMessageBoxes(), Nothing, 200, 200)
        Dim t As New Thread(Sub()
                                ' Mono posts a BackgroundWorker's completion through one control made on the first
                                ' UI thread; the program has one, each test a thread of its own: this test's control.
                                Dim invio As New Control
                                invio.CreateControl()
                                GetType(WindowsFormsSynchronizationContext).GetField("invoke_control", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, invio)
                                ' Print previews are this thread's: a WinForms timer, which ticks inside modal loops.
                                Dim watcher As New Windows.Forms.Timer With {.Interval = 200}
                                AddHandler watcher.Tick, AddressOf ClosePreviews
                                watcher.Start()
                                Try
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                                watcher.Stop()
                                For Each f In Application.OpenForms.Cast(Of Form).ToArray()
                                    Try : f.Dispose() : Catch : End Try
                                Next
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        risposte.Dispose()
        If failure IsNot Nothing Then Throw New Exception(failure.Message & " | messages: " & String.Join(" / ", Messages), failure)
    End Sub

    Private ReadOnly Anteprime As New Dictionary(Of Form, Date)

    Private Sub ClosePreviews(sender As Object, e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form).ToArray()
            ' A print dialog is accepted as it comes, as a user would.
            If f.GetType().Name = "DialogForm" AndAlso f.Visible AndAlso f.Text.Contains("Print") Then
                Dim ok = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "OK")
                If ok IsNot Nothing Then ok.PerformClick()
            End If
            If TypeOf f Is PrintPreviewDialog AndAlso f.Visible Then
                ' A print preview is looked at for a second once its pages are made (or ten without),
                ' then closed, as a user would; one that shows no page (a grey area) is told apart.
                If Not Anteprime.ContainsKey(f) Then Anteprime(f) = Now
                Dim pagine = CType(GetType(PrintPreviewControl).GetField("page_infos", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(CType(f, PrintPreviewDialog).PrintPreviewControl), Array)
                If Now > Anteprime(f).AddSeconds(If(pagine Is Nothing, 10, 1)) Then
                    Anteprime.Remove(f)
                    SyncLock Messages
                        Messages.Add(If(pagine Is Nothing OrElse pagine.Length = 0, "Nessuna pagina", "Anteprima"))
                    End SyncLock
                    f.Close()
                End If
            End If
        Next
    End Sub

    Private Sub CloseMessageBoxes()
        For Each f In Application.OpenForms.Cast(Of Form).ToArray()
            ' An InputBox: a plain form with a text box and an OK button.
            If f.GetType() Is GetType(Form) AndAlso f.Visible AndAlso Inputs.Count > 0 Then
                Dim casella = f.Controls.OfType(Of TextBox).FirstOrDefault()
                Dim ok = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "OK")
                If casella IsNot Nothing AndAlso ok IsNot Nothing Then
                    Dim testo = Inputs.Dequeue()
                    f.BeginInvoke(Sub()
                                      casella.Text = testo
                                      ok.PerformClick()
                                  End Sub)
                    Continue For
                End If
            End If
            If f.GetType().Name <> "MessageBoxForm" OrElse Not f.Visible Then Continue For
            Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            SyncLock Messages
                Messages.Add(If(field Is Nothing, f.Text, CStr(field.GetValue(f))))
            End SyncLock
            Dim result = CType(Answer, DialogResult)
            f.BeginInvoke(Sub() f.DialogResult = result)
        Next
    End Sub

    Public Function Shown(text As String) As Boolean
        SyncLock Messages
            Return Messages.Any(Function(m) m.Contains(text))
        End SyncLock
    End Function

    ' Pumps the UI until the condition holds or the time runs out.
    Public Function WaitUntil(condition As Func(Of Boolean), Optional seconds As Integer = 20) As Boolean
        Dim limit = Now.AddSeconds(seconds)
        While Now < limit
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(20)
        End While
        Return condition()
    End Function

    Public ReadOnly Property Folder As String = AppDomain.CurrentDomain.BaseDirectory

    ' A fresh Database.mdb beside the programs, made from the shipped schema script.
    Public Sub FreshDatabase()
        SqliteConnection.ClearAllPools()
        For Each f In IO.Directory.GetFiles(Folder, "Database.mdb*")
            IO.File.Delete(f)
        Next
        Sql(IO.File.ReadAllText(IO.Path.Combine(Folder, "Database.sql")))
    End Sub

    ' Input rows written into the database directly, as a try would.
    Public Function Sql(text As String, ParamArray values() As Object) As List(Of Object())
        Dim rows As New List(Of Object())
        Using c As New SqliteConnection("Data Source=" & IO.Path.Combine(Folder, "Database.mdb") & ";Version=3;Journal Mode=WAL")
            c.Open()
            Using cmd As New SqliteCommand(text, c)
                For Each v In values
                    cmd.Parameters.Add(New SqliteParameter With {.Value = v})
                Next
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        Dim row(r.FieldCount - 1) As Object
                        r.GetValues(row)
                        rows.Add(row)
                    End While
                End Using
            End Using
        End Using
        Return rows
    End Function

    ' The default form instances of Principale (one set per test thread).
    Public ReadOnly Property Forms As PrincipaleForms.MyForms
        Get
            Return PrincipaleForms.Forms
        End Get
    End Property

    ' Starts Principale as its Main does and lets its Load and Shown steps run.
    Public Function Avvia() As Global.Principale.Principale
        Dim p = Forms.Principale
        Try
            p.Show()
        Catch ex As ObjectDisposedException
            ' The start closed the main window (Me.Close in its Load).
        End Try
        WaitUntil(Function() False, 2)
        Return p
    End Function

    ' A database that has been through one start, with one active administrator.
    Public Sub DopoPrimoAvvio()
        FreshDatabase()
        Sql("INSERT INTO Utente (Nome,Cognome,[Password],Ruolo,Attivo) VALUES ('mario','-','x','Amministratore','SI')")
        Sql("INSERT INTO Utente2 (ID,Nome) VALUES (1,'mario')")
        Run(Sub() Avvia())
    End Sub

    ' A user's click on a grid row: the row becomes current and CellClick is raised.
    Public Sub Clicca(g As DataGridView, riga As Integer)
        g.CurrentCell = g.Rows(riga).Cells(0)
        g.GetType().GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {New DataGridViewCellEventArgs(0, riga)})
    End Sub
End Module
