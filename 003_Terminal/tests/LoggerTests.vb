Imports System.IO
Imports Terminal
Imports Xunit

''' <summary>
''' Shares the xUnit collection of the other device tests, so none of them overlap on the terminal's
''' Shared fields.
''' </summary>
<Collection("Geraet")>
Public Class LoggerTests

    Private Shared Function Zeilen(ByVal datei As String) As String()
        ' A missing file counts as no lines, so Warten can poll before logging has created the
        ' file.
        Return If(File.Exists(datei), File.ReadAllLines(datei), New String() {})
    End Function

    ''' <summary>
    ''' Starts logging every 2 s into a new file and waits for its first row.
    ''' </summary>
    Private Shared Function LogStarten(ByVal f As frmTerminal, ByVal name As String) As String
        Dim datei As String = Path.Combine(Ordner, name)
        File.Delete(datei)
        ' The log interval is set to 2 seconds before the start.
        f.cboSekunde.Text = "2"
        Dateidialog = f.svdSaveLogFile
        DateiName = datei
        f.btnLogStart.PerformClick()
        ' Two lines mean the header and the first data row have been written.
        Warten(Function() Zeilen(datei).Length = 2)
        Return datei
    End Function

    <Fact>
    Public Sub LoggenPausierenUndBeenden()
        Using New Geraet("1", "00", "586a", "3600")
            Ausfuehren(Sub()
                           Dim f As frmTerminal = Starten()
                           Dim datei As String = LogStarten(f, "586a.csv")
                           ' Meldungen ends with SF-586a Log.csv, the device name plus Log.csv.
                           Assert.Equal("SF-586a Log.csv", Meldungen.Last())
                           Assert.Equal("date,normvolume flow in m3/h,normvolume in m3,mass flow in kg/h,mass in kg,temperature in degrees C,velocity in cm/s", Zeilen(datei)(0))
                           Dim erste As String() = Zeilen(datei)(1).Split(","c)
                           Assert.Equal(7, erste.Length)
                           ' At a flow of 3600 m3/h the mass flow is 3600 × 1.293 = 4654.80 kg/h
                           ' and the velocity in the 100 mm tube is 3600 / 3600 / (π × 0.05²) =
                           ' 127.324 m/s = 12732.4 cm/s.
                           Assert.Equal(New String() {"3600.00", "4654.80", "21.0", "12732.4"}, {erste(1), erste(3), erste(5), erste(6)})
                           Assert.True(f.pnlLogAnzeigen.Visible)
                           Assert.Equal("3600.00 m3/h", f.lblLogVolumenStrom.Text)
                           Assert.Equal(erste(0), f.lblLogZeit.Text)
                           ' The third line is the next row, and both counters, norm volume and
                           ' mass, must have grown since the first.
                           Warten(Function() Zeilen(datei).Length = 3)
                           Dim zweite As String() = Zeilen(datei)(2).Split(","c)
                           Assert.True(CDbl(zweite(2)) > CDbl(erste(2)))
                           Assert.True(CDbl(zweite(4)) > CDbl(erste(4)))
                           ' Right after a row the countdown to the next one is at most 2 seconds.
                           Assert.Matches("^00:00:0[0-2]$", f.lblTimeToNextLog.Text)

                           f.btnLogPause.PerformClick()
                           Assert.True(f.cboSekunde.Enabled)
                           Assert.False(f.cboPort.Enabled)
                           ' Waiting for a free line and an empty send buffer lets any request in
                           ' progress finish, so the row count taken next is final.
                           Warten(Function() frmTerminal.isLeitungFrei AndAlso frmTerminal.sendeBuffer.Length = 0)
                           Dim anzahl As Integer = Zeilen(datei).Length
                           Dim ende As DateTime = Now.AddSeconds(3)
                           ' Three seconds exceed the 2 second interval, so a running log would
                           ' have added a row.
                           Warten(Function() Now > ende)
                           Assert.Equal(anzahl, Zeilen(datei).Length)
                           Meldungen.Clear()
                           ' Resuming writes on into the same file and records no message, unlike
                           ' the first start.
                           f.btnLogStart.PerformClick()
                           Warten(Function() Zeilen(datei).Length > anzahl)
                           Assert.Empty(Meldungen)

                           f.btnLogStop.PerformClick()
                           ' Stopping hides the log display and unlocks the port choice, and a new
                           ' log can be started at once.
                           Assert.False(f.pnlLogAnzeigen.Visible)
                           Assert.True(f.cboPort.Enabled)
                           LogStarten(f, "neu.csv")
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub LoggenWirdAbgelehnt()
        Using New Geraet("1", "00", "586a")
            Ausfuehren(Sub()
                           Dim f As frmTerminal = Starten()
                           f.mnuKAnhalten.PerformClick()
                           f.btnLogStart.PerformClick()
                           Assert.Equal("Logging is NOT possible." & vbCrLf & vbCrLf & "The communication with the device is stopped.", Meldungen.Last())
                           f.mnuKStarten.PerformClick()
                           ' No device answers at address 07, so the type falls back to
                           ' nichtErkannt.
                           f.cboAdresse.Text = "07"
                           Warten(Function() frmTerminal.geraeteTyp = frmTerminal.TYP.nichtErkannt)
                           f.btnLogStart.PerformClick()
                           Assert.Equal("Logging is NOT possible." & vbCrLf & vbCrLf & "No device of the type 586a, 587a, 590 oder 591 was detected.", Meldungen.Last())
                           f.cboBaudrate.Text = "1200"
                           f.cboSekunde.Text = "1"
                           ' At 1200 baud an interval of one second is not kept; the combo shows 5
                           ' instead.
                           Assert.Equal("5", f.cboSekunde.Text)
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub Geraet591LoggtBetriebsvolumen()
        Using New Geraet("1", "00", "591")
            Ausfuehren(Sub()
                           Dim f As frmTerminal = Starten()
                           Dim datei As String = LogStarten(f, "591.csv")
                           ' For the 591 the header names plain volume flow, has no velocity
                           ' column and ends with a space, so each row has six fields.
                           Assert.Equal("date,volume flow in m3/h,volume in m3,mass flow in kg/h,mass in kg,temperature in degrees C ", Zeilen(datei)(0))
                           Assert.Equal(6, Zeilen(datei)(1).Split(","c).Length)
                           Assert.Equal("13.46", Zeilen(datei)(1).Split(","c)(1))
                       End Sub)
        End Using
    End Sub

End Class
