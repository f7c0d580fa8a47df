Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Terminal

''' <summary>
''' Runs the terminal's windows on a thread of their own and answers their message boxes and
''' file dialogs, as a user would.
''' </summary>
Friend Module Ui

    Friend ReadOnly Ordner As String = If(Environment.GetEnvironmentVariable("TERMINAL_TESTS"), Path.Combine(Path.GetTempPath(), "terminal-tests-" & Process.GetCurrentProcess().Id))
    Friend Meldungen As New List(Of String)
    Friend Antwort As Func(Of String, String) = Function(text) "Yes"
    Friend Dateidialog As FileDialog
    Private dialogTyp As Type
    Private dialogSchritt As Action(Of Form)
    Friend DateiName As String

    Private ReadOnly auftraege As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private uiThread As Thread
    Private beobachter As System.Windows.Forms.Timer

    ''' <summary>
    ''' Mono's synchronization context for Windows Forms posts to the thread that made it first,
    ''' so every test runs on one thread of its own, as the program runs on its main thread.
    ''' </summary>
    Friend Sub Ausfuehren(ByVal test As Action)
        SyncLock auftraege
            If uiThread Is Nothing Then
                uiThread = New Thread(Sub()
                                          For Each auftrag As Action In auftraege.GetConsumingEnumerable()
                                              auftrag()
                                          Next
                                      End Sub)
                uiThread.IsBackground = True
                uiThread.SetApartmentState(ApartmentState.STA)
                uiThread.Start()
            End If
        End SyncLock
        Dim fehler As Exception = Nothing
        Dim fertig As New ManualResetEventSlim()
        auftraege.Add(Sub()
                          Try
                              test()
                          Catch ex As Exception
                              fehler = ex
                          End Try
                          Try
                              ' The communication stops and the last reply is awaited, so that no
                              ' reply reaches a disposed terminal and starts its display timer again.
                              frmTerminal.isKommunikationGestartet = False
                              Warten(Function() frmTerminal.isLeitungFrei)
                          Catch ex As Exception
                              If fehler Is Nothing Then fehler = ex
                          End Try
                          For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                              f.Dispose()
                          Next
                          fertig.Set()
                      End Sub)
        If Not fertig.Wait(60000) Then Throw New TimeoutException("test thread")
        If fehler IsNot Nothing Then Throw New Exception(fehler.Message, fehler)
    End Sub

    Friend Sub Warten(ByVal bedingung As Func(Of Boolean), Optional ByVal sekunden As Integer = 10)
        Dim ende As DateTime = Now.AddSeconds(sekunden)
        While Not bedingung()
            If Now > ende Then Throw New TimeoutException("waited in vain")
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' Starts the terminal as the program does, with the shared line state of an earlier test
    ''' cleared, and answers its question whether to start the communication.
    ''' </summary>
    Friend Function Starten(Optional ByVal frage As String = "Yes") As frmTerminal
        Directory.CreateDirectory(Ordner)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Ordner, "config"))
        ' Application.Run installs this context in the program.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        frmTerminal.isLeitungFrei = True
        frmTerminal.sendeBuffer = New frmTerminal.SendeParameter() {}
        frmTerminal.isKommunikationGestartet = True
        Meldungen.Clear()
        Antwort = Function(text) frage
        If beobachter Is Nothing Then
            beobachter = New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler beobachter.Tick, AddressOf Beobachten
            beobachter.Start()
        End If
        Dim f As frmTerminal = Global.Terminal.My.MyProject.Forms.frmTerminal
        f.Show()
        Warten(Function() Meldungen.Count > 0)
        Return f
    End Function

    ''' <summary>
    ''' Opens a modal window and runs the steps in it; a window they leave open is closed.
    ''' </summary>
    Friend Sub ImDialog(Of T As Form)(ByVal oeffnen As Action, ByVal schritte As Action(Of T))
        Dim fehler As Exception = Nothing
        dialogTyp = GetType(T)
        dialogSchritt = Sub(f)
                            Try
                                schritte(CType(f, T))
                            Catch ex As Exception
                                fehler = ex
                            End Try
                            If f.Visible Then f.Dispose()
                        End Sub
        oeffnen()
        If fehler IsNot Nothing Then Throw New Exception(fehler.Message, fehler)
    End Sub

    Private Function Feld(ByVal objekt As Object, ByVal name As String) As Object
        Dim typ As Type = objekt.GetType()
        While typ.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance) Is Nothing
            typ = typ.BaseType
        End While
        Return typ.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(objekt)
    End Function

    Private Sub Beobachten(ByVal sender As Object, ByVal e As EventArgs)
        Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType() Is dialogTyp AndAlso f.Visible)
        If dialogSchritt IsNot Nothing AndAlso dialog IsNot Nothing Then
            Dim schritt As Action(Of Form) = dialogSchritt
            dialogSchritt = Nothing
            ' A timer of its own runs the steps, as this one does not tick again until it returns.
            Dim einmal As New System.Windows.Forms.Timer With {.Interval = 1}
            AddHandler einmal.Tick, Sub()
                                        einmal.Dispose()
                                        schritt(dialog)
                                    End Sub
            einmal.Start()
            Return
        End If
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Dim text As String = CStr(Feld(f, "msgbox_text"))
                Meldungen.Add(text)
                Dim knopf As String = Antwort(text)
                Dim knoepfe As Button() = CType(Feld(f, "buttons"), Button()).Where(Function(b) b IsNot Nothing).ToArray()
                ' A message with OK alone gets OK.
                If knoepfe.Length = 1 Then knopf = knoepfe(0).Text
                knoepfe.First(Function(b) b.Text = knopf).PerformClick()
                Return
            End If
        Next
        If Dateidialog IsNot Nothing AndAlso CType(Feld(Dateidialog, "form"), Form).Visible Then
            Meldungen.Add(CType(Feld(Dateidialog, "fileNameComboBox"), ComboBox).Text)
            CType(Feld(Dateidialog, "fileNameComboBox"), ComboBox).Text = DateiName
            CType(Feld(Dateidialog, "openSaveButton"), Button).PerformClick()
            Dateidialog = Nothing
        End If
    End Sub

End Module

''' <summary>
''' The device stand-in, started as its own process.
''' </summary>
Friend Class Geraet
    Implements IDisposable

    Private ReadOnly prozess As Process

    Friend Sub New(ParamArray args() As String)
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Geraet.exe") & """ " & String.Join(" ", args))
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        prozess = Process.Start(start)
        prozess.StandardOutput.ReadLine()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        prozess.Kill()
        prozess.WaitForExit()
    End Sub

End Class
