Imports System.Windows.Forms
Imports System.IO
Imports Terminal
Imports Xunit

''' <summary>
''' Tests in this collection run one after another, never in parallel, since they share the
''' terminal's shared fields, the device's TCP port and the settings folder.
''' </summary>
<Collection("Geraet")>
Public Class TerminalTests

    ''' <summary>
    ''' Joins the four display rows with "|", so one string can be compared with or searched for a
    ''' whole screen.
    ''' </summary>
    Private Shared Function Anzeige(ByVal f As frmTerminal) As String
        Return f.lblZeile1.Text & "|" & f.lblZeile2.Text & "|" & f.lblZeile3.Text & "|" & f.lblZeile4.Text
    End Function

    <Fact>
    Public Sub StartUndErkennung()
        ' Disposing the device kills its process when the test ends; its constructor returns only
        ' after the device has printed its first line, so it is already listening.
        Using New Geraet("1", "00", "586a")
            Ausfuehren(Sub()
                           Dim f As frmTerminal = Starten()
                           ' Meldungen gathers each message box text in the order the boxes
                           ' appeared; the first one is the question whether to start.
                           Assert.Equal("A device was detected." & vbCrLf & vbCrLf & "Should the communication be started?", Meldungen(0))
                           Assert.Equal("SF-586a V2.10", f.lblGeraeteTyp.Text)
                           Assert.Equal("cal_0001.tab", f.lblKalibrierTabelle.Text)
                           Assert.Equal(frmTerminal.TYP.sf586a, frmTerminal.geraeteTyp)
                           Assert.Equal("V2.1", f.FW_Version)
                           Assert.False(f.mnuKStarten.Enabled)
                           Assert.True(f.grbTerminal.Enabled)
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub TypOhneFirmwareVersion()
        ' The last argument sets the device's firmware text, so the type label becomes "SF-" &
        ' type & " " & "1.00".
        Using New Geraet("1", "00", "586a", "12.5", "21.0", "1.00")
            Ausfuehren(Sub()
                           Dim f As frmTerminal = Starten()
                           Assert.Equal("A device was detected." & vbCrLf & vbCrLf & "Should the communication be started?", Meldungen(0))
                           Assert.Equal("SF-586a 1.00", f.lblGeraeteTyp.Text)
                           Assert.Equal("none", f.FW_Version)
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub OhneGeraetIstNeinVorgewaehlt()
        ' No device process is started, so nothing listens for COM1; answering "No" leaves the
        ' communication stopped.
        Ausfuehren(Sub()
                       Dim f As frmTerminal = Starten("No")
                       Assert.Equal("The COM-port can NOT be opened." & vbCrLf & vbCrLf & "Should the communication be started?", Meldungen(0))
                       Assert.Equal("  the COM-port  ", f.lblZeile2.Text)
                       Assert.True(f.mnuKStarten.Enabled)
                       Assert.False(f.grbTerminal.Enabled)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AnzeigeFolgtDemGeraetMitBlinkendemCursor()
        ' A flow of 3600 m3/h is 1 m3 per second, so the volume row, shown to three decimals,
        ' changes between replies.
        Using New Geraet("1", "00", "586a", "3600")
            Ausfuehren(Sub()
                           Dim f As frmTerminal = Starten()
                           ' "586a" padded to six characters, then "P1" and "   RUN": page 1, not
                           ' held.
                           Warten(Function() f.lblZeile1.Text = "586a  P1   RUN  ")
                           Assert.Equal("Qn  3600.00 m3/h", f.lblZeile2.Text)
                           Dim volumen As String = f.lblZeile3.Text
                           Warten(Function() f.lblZeile3.Text <> volumen)
                           ' The cursor stands on the step's "1", which every second reply blanks.
                           Dim gesehen As New HashSet(Of String)
                           ' The condition gathers each row 4 text it sees and ends once two
                           ' different texts have shown up: the digit and its blank.
                           Warten(Function()
                                      gesehen.Add(f.lblZeile4.Text)
                                      Return gesehen.Count = 2
                                  End Function)
                           Assert.Contains("step        0.10", gesehen)
                           Assert.Contains("step        0. 0", gesehen)
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub TastenSendenIhreBefehle()
        Using New Geraet("1", "00", "586a")
            Ausfuehren(Sub()
                           Dim f As frmTerminal = Starten()
                           ' Each button's effect, worked from flow 12.5 and step 0.1: plus gives
                           ' 12.60, minus gives 12.50 again, times gives 25.00, divided gives
                           ' 12.50. Left makes the step 1.00, right brings it back to 0.10. F10
                           ' clears the volume. F6 shows 12.5 m3/h as 208.33 l/min, and the
                           ' 16-character row cuts the unit to "l/mi". F1 goes back to page 1 from
                           ' page 2.
                           Dim schritte As New List(Of Tuple(Of Button, String)) From {
                               Tuple.Create(f.btnPlus, "Qn    12.60"),
                               Tuple.Create(f.btnMinus, "Qn    12.50"),
                               Tuple.Create(f.btnMal, "Qn    25.00"),
                               Tuple.Create(f.btnGeteilt, "Qn    12.50"),
                               Tuple.Create(f.btnLinks, "step        1.00"),
                               Tuple.Create(f.btnRechts, "step        0.10"),
                               Tuple.Create(f.btnFzehn, "Vn    0.000 m3"),
                               Tuple.Create(f.btnEnter, "HOLD"),
                               Tuple.Create(f.btnFsechs, "l/mi"),
                               Tuple.Create(f.btnUnten, "P2"),
                               Tuple.Create(f.btnOben, "P1"),
                               Tuple.Create(f.btnUnten, "P2"),
                               Tuple.Create(f.btnFeins, "P1")}
                           For Each schritt In schritte
                               schritt.Item1.PerformClick()
                               ' Contains searches all four rows, so each step needs only its
                               ' expected text somewhere on the screen; Warten gives up after ten
                               ' seconds.
                               Warten(Function() Anzeige(f).Contains(schritt.Item2))
                           Next
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub KommunikationAnhaltenUndStarten()
        Using New Geraet("1", "00", "586a", "3600")
            Ausfuehren(Sub()
                           Dim f As frmTerminal = Starten()
                           Warten(Function() f.lblZeile1.Text.StartsWith("586a"))
                           f.mnuKAnhalten.PerformClick()
                           Assert.False(f.grbTerminal.Enabled)
                           ' The reply still on the line is awaited first, so the display snapshot
                           ' taken next can no longer change.
                           Warten(Function() frmTerminal.isLeitungFrei)
                           Dim stand As String = Anzeige(f)
                           Dim ende As DateTime = Now.AddSeconds(2)
                           ' At 3600 m3/h the volume row would change within two seconds if the
                           ' terminal still polled, so an unchanged display shows that polling
                           ' stopped.
                           Warten(Function() Now > ende)
                           Assert.Equal(stand, Anzeige(f))
                           f.mnuKStarten.PerformClick()
                           Assert.True(f.grbTerminal.Enabled)
                           ' Once polling starts again, the grown volume changes the display.
                           Warten(Function() Anzeige(f) <> stand)
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub PortBaudrateUndAdresse()
        Using New Geraet("1", "00", "586a")
            Ausfuehren(Sub()
                           Dim f As frmTerminal = Starten()
                           Warten(Function() f.lblZeile1.Text.StartsWith("586a"))
                           ' The device listens only on the TCP port for its own COM number, so
                           ' port 2 cannot be opened.
                           f.cboPort.Text = "2"
                           Warten(Function() Anzeige(f) = "                |  the COM-port  |   can not be   |     opened     ")
                           f.cboPort.Text = "1"
                           ' The device answers only frames with its own address, so address 05
                           ' gets no reply and the type label is cleared.
                           f.cboAdresse.Text = "05"
                           Warten(Function() Anzeige(f) = "                |                |     no data    |                ")
                           Assert.Equal("", f.lblGeraeteTyp.Text)
                           f.cboBaudrate.Text = "1200"
                           Assert.Equal(997, f.tmrEmpfangsAbbruch.Interval)
                           ' With address 00 the device answers again and the type is read anew.
                           f.cboAdresse.Text = "00"
                           Warten(Function() f.lblZeile1.Text.StartsWith("586a"))
                           Assert.Equal("SF-586a V2.10", f.lblGeraeteTyp.Text)
                       End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' Exiting ends the process, so the program runs in a process of its own (see Programm).
    ''' </summary>
    Private Shared Function Programm(ParamArray args() As String) As String
        ' The test assembly itself is run under mono with the given arguments. TERMINAL_TESTS
        ' hands over Ordner, so the child process uses the same settings folder.
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Terminal.Tests.exe") & """ " & String.Join(" ", args))
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        start.EnvironmentVariables("TERMINAL_TESTS") = Ordner
        Dim prozess As Process = Process.Start(start)
        ' Only the first output line is returned; the child must then exit with code 0 within 60
        ' seconds.
        Dim ausgabe As String = prozess.StandardOutput.ReadLine()
        Assert.True(prozess.WaitForExit(60000))
        Assert.Equal(0, prozess.ExitCode)
        Return ausgabe
    End Function

    ''' <summary>
    ''' Answering "No" to the exit question keeps the form open. Two child runs then show that the
    ''' settings are stored and read back.
    ''' </summary>
    <Fact>
    Public Sub BeendenFragtUndSpeichertDieEinstellungen()
        Using New Geraet("1", "00", "586a")
            Ausfuehren(Sub()
                           Dim f As frmTerminal = Starten()
                           ' The start question has already been answered, so only the exit
                           ' question gets this "No".
                           Antwort = Function(text) "No"
                           f.Close()
                           Assert.Equal("Want to exit the program?", Meldungen.Last())
                           Assert.True(f.Visible)
                       End Sub)
            ' The first run reports the values in effect before its arguments are stored and saves
            ' 4800 and 30. The second run, without arguments, reports what was saved.
            Assert.Equal("9600 10", Programm("4800", "30"))
            Dim ini As String = File.ReadAllText(Directory.GetFiles(Ordner, "*UserData.ini").Single())
            Assert.Contains("baudrate: 4800", ini)
            Assert.Contains("Sekunde: 30", ini)
            Assert.Equal("4800 30", Programm())
            ' Single demands exactly one settings file; deleting it gives later tests a folder
            ' without one.
            File.Delete(Directory.GetFiles(Ordner, "*UserData.ini").Single())
        End Using
    End Sub

End Class
