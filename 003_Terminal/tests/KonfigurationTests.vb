Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Terminal
Imports Xunit

''' <summary>
''' Tests in one xUnit collection never run in parallel, which these need as they all read and set
''' the terminal's Shared fields such as isLeitungFrei, sendeBuffer and geraeteTyp.
''' </summary>
<Collection("Geraet")>
Public Class KonfigurationTests

    Private Shared Sub Auslesen(ByVal k As frmKonfiguration)
        ' Waiting until the read-out button is enabled again lets the read-out finish before the
        ' next step uses the device pane.
        k.btnKonfigAuslesen.PerformClick()
        Warten(Function() k.btnKonfigAuslesen.Enabled)
    End Sub

    ''' <summary>
    ''' Starts the terminal with the device stand-in, opens the configuration window from the menu,
    ''' reads out and runs the steps.
    ''' </summary>
    Private Shared Sub NachAuslesen(ByVal schritte As Action(Of frmKonfiguration), ParamArray geraet() As String)
        ' Any device arguments given replace the whole default list, so a caller that adds
        ' arguments must repeat 1, 00 and 586a as well; the device object ends with the Using
        ' block.
        Using New Geraet(If(geraet.Length > 0, geraet, {"1", "00", "586a"}))
            Ausfuehren(Sub()
                           Dim f As frmTerminal = Starten()
                           ' The menu click opens the configuration window, and the steps run
                           ' against it only after a first read-out has filled the device pane.
                           ImDialog(Of frmKonfiguration)(AddressOf f.mnuKonfiguration.PerformClick,
                               Sub(k)
                                   Auslesen(k)
                                   schritte(k)
                               End Sub)
                       End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' Saves the device pane as the file, changes the values after the colon of the lines given,
    ''' keeps the first lines only (all when anzahl is 0) and loads the file again.
    ''' </summary>
    Private Shared Function Laden(ByVal k As frmKonfiguration, ByVal werte As Dictionary(Of Integer, String), Optional ByVal anzahl As Integer = 0) As String()
        Dim datei As String = Path.Combine(Ordner, "konfiguration.cfg")
        ' The old file is removed first, so ReadAllLines below reads only what this save wrote,
        ' and throws if the save wrote nothing.
        File.Delete(datei)
        Dateidialog = k.svdSaveCfgFile
        DateiName = datei
        ' Dateidialog and DateiName are set before the click that opens the save dialog; the load
        ' below sets only Dateidialog and so reads the same file name.
        k.btnKonfigSpeichern.PerformClick()
        Dim zeilen As String() = File.ReadAllLines(datei)
        For Each wert In werte
            ' Text up to and including the first colon is kept and the value after it replaced,
            ' e.g. key 7 turns " 5. tube diameter         :100 mm" into " 5. tube diameter
            ' :80 mm"; keys are pane line indices, so 7 is parameter 5.
            zeilen(wert.Key) = zeilen(wert.Key).Substring(0, zeilen(wert.Key).IndexOf(":") + 1) & wert.Value
        Next
        ' anzahl 8 keeps indices 0 to 7, so the file then ends with the tube diameter line.
        If anzahl > 0 Then zeilen = zeilen.Take(anzahl).ToArray()
        File.WriteAllLines(datei, zeilen)
        Dateidialog = k.opdOpenCfgFile
        k.btnKonfigLaden.PerformClick()
        ' The lines returned are those written to the file, after the edits and the cut.
        Return zeilen
    End Function

    ''' <summary>
    ''' The numbered parameters and their sub-lines, without the offset, which is never sent.
    ''' </summary>
    Private Shared Function Parameter(ByVal zeilen As String()) As String()
        ' Skip(3).Take(22) gives indices 3 to 24, from " 1. device" to the last relay line; the
        ' offset line is dropped and trailing spaces are ignored in the comparison.
        Return zeilen.Skip(3).Take(22).Where(Function(z) Not z.StartsWith("14.")).Select(Function(z) z.TrimEnd()).ToArray()
    End Function

    <Fact>
    Public Sub KonfigurationAuslesen()
        Using New Geraet("1", "00", "586a")
            Ausfuehren(Sub()
                           Dim f As frmTerminal = Starten()
                           ImDialog(Of frmKonfiguration)(AddressOf f.mnuKonfiguration.PerformClick,
                               Sub(k)
                                   Assert.Equal("PELSARIA-586 Configuration", k.Text)
                                   ' Opening the window stops the terminal's display timer; it is
                                   ' checked to run again once the window has closed.
                                   Assert.False(f.tmrDisplaySenden.Enabled)
                                   ' The read-out waits for each answer, so the window is tried while it runs.
                                   Dim frei As Boolean = True
                                   ' The click returns only when the read-out has ended, so the
                                   ' tick can only fire during it if timer messages are handled
                                   ' while reading; otherwise frei stays True and the assert
                                   ' fails.
                                   Dim waehrend As New Timer With {.Interval = 20}
                                   AddHandler waehrend.Tick, Sub()
                                                                 ' The timer disposes itself in its first tick, so it
                                                                 ' fires once.
                                                                 waehrend.Dispose()
                                                                 ' Or evaluates both sides, and frei ends False only
                                                                 ' if the write button and the close menu were both
                                                                 ' disabled at the tick.
                                                                 frei = k.btnKonfigEinspielen.Enabled Or k.mnuFensterZu.Enabled
                                                                 k.Close()
                                                             End Sub
                                   waehrend.Start()
                                   k.btnKonfigAuslesen.PerformClick()
                                   Assert.False(frei)
                                   Assert.Equal("Closing the window is only possible" & vbCrLf & "after ending of operation.", Meldungen.Last())
                                   ' The Close tried in the tick was refused: the window is still
                                   ' shown and the read-out button is enabled again once the click
                                   ' returns.
                                   Assert.True(k.Visible)
                                   Assert.True(k.btnKonfigAuslesen.Enabled)
                                   Dim zeilen As String() = k.rtbKonfigDevice.Lines
                                   ' Index 0 holds the date, index 1 the table name, and the
                                   ' numbered parameters start at index 3.
                                   Assert.StartsWith("date: ", zeilen(0))
                                   Assert.Equal("    cal_0001", zeilen(1))
                                   Assert.Equal(New String() {
                                       " 1. device                :SF-586a V2.10",
                                       " 2. address               :00",
                                       " 3. baudrate              :9600",
                                       " 4. language              :ENGLISH",
                                       " 5. tube diameter         :100 mm",
                                       " 6. sensor area           :78.54",
                                       " 7. medium                :AIR",
                                       "    density               :1.293 g/l",
                                       "    C-faktor              :1.000",
                                       "    Nr. in media table    :1",
                                       " 8. correction factor     :1.000",
                                       " 9. mean value            :10",
                                       "10. analog range          :4 to 20 mA",
                                       "    upper range value     :100.0",
                                       "11. relay                 :locked",
                                       "12. counting impulse      :0.01",
                                       "13. min. qty. suppresion  :0.50 %",
                                       "14. offset                :0.00",
                                       "15. norm volume counter   :ON",
                                       "    operat. volume counter:not usable",
                                       "    mass flow counter     :ON",
                                       "    relay                 :counting impulse",
                                       "",
                                       "    ----- counter values ---------------",
                                       ""}, zeilen.Skip(3).Take(25))
                                   ' The counter values change, so only their form is checked:
                                   ' right-aligned digits with three decimals and a unit.
                                   Assert.Matches("^    norm volume counter   :\s+\d+\.\d{3} m3$", zeilen(28))
                                   Assert.Equal("    operat. volume counter:not usable", zeilen(29))
                                   Assert.Matches("^    mass flow counter     :\s+\d+\.\d{3} kg$", zeilen(30))
                                   ' After the read-out the close menu hides the window.
                                   k.mnuFensterZu.PerformClick()
                                   Assert.False(k.Visible)
                               End Sub)
                           ' Closing the window restarts the display timer that was stopped while
                           ' it was open.
                           Assert.True(f.tmrDisplaySenden.Enabled)
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub KonfigurationSpeichern()
        NachAuslesen(Sub(k)
                         Dim datei As String = Path.Combine(Ordner, "gespeichert.cfg")
                         Dateidialog = k.svdSaveCfgFile
                         DateiName = datei
                         k.btnKonfigSpeichern.PerformClick()
                         ' The last entry in Meldungen is cal_0001.cfg, the table name from the
                         ' pane's second line plus .cfg.
                         Assert.Equal("cal_0001.cfg", Meldungen.Last())
                         ' The saved file holds the device pane line for line.
                         Assert.Equal(k.rtbKonfigDevice.Lines, File.ReadAllLines(datei))
                         ' The file pane then shows the first 31 lines, through the mass flow
                         ' counter, each padded to 52 characters.
                         Assert.Equal(k.rtbKonfigDevice.Lines.Take(31).Select(Function(z) z.PadRight(52)), k.rtbKonfigFile.Lines.Take(31))
                     End Sub)
    End Sub

    ''' <summary>
    ''' The comparison colours the file's lines one after the other, so the colour last set is
    ''' that of the last line of a file cut short.
    ''' </summary>
    <Fact>
    Public Sub KonfigurationLadenUndVergleichen()
        NachAuslesen(Sub(k)
                         Dim geaendert As New Dictionary(Of Integer, String) From {{7, "80 mm"}}
                         ' Cutting to 8 lines makes the changed tube diameter, index 7, the last
                         ' line compared, so the colour left set is LightCoral for a difference.
                         Laden(k, geaendert, 8)
                         Assert.Equal(" 5. tube diameter         :80 mm".PadRight(52), k.rtbKonfigFile.Lines(7))
                         Assert.Equal(Color.LightCoral, k.rtbKonfigFile.SelectionBackColor)
                         ' Cutting to 7 lines ends at the unchanged language line, so LightGreen
                         ' is left for a match.
                         Laden(k, geaendert, 7)
                         Assert.Equal(Color.LightGreen, k.rtbKonfigFile.SelectionBackColor)
                     End Sub)
    End Sub

    <Fact>
    Public Sub KonfigurationEinspielen()
        NachAuslesen(Sub(k)
                         ' Each key is a pane line index; 20 is the offset line, whose 0.10 the
                         ' device does not take over.
                         Dim zeilen As String() = Laden(k, New Dictionary(Of Integer, String) From {
                             {6, "DEUTSCH"}, {7, "80 mm"}, {9, "OWN MEDIUM"}, {10, "1.100 g/l"}, {11, "0.900"},
                             {12, "48"}, {13, "1.100"}, {15, "0 to 20 mA"}, {16, "50.0"}, {18, "locked"},
                             {19, "0.80 %"}, {20, "0.10"}, {21, "OFF"}, {24, "relay"}})
                         k.btnKonfigEinspielen.PerformClick()
                         ' After writing, the device pane must show every parameter from the file,
                         ' the offset aside.
                         Assert.Equal(Parameter(zeilen), Parameter(k.rtbKonfigDevice.Lines))
                         ' The message pane opens with ATTENTION and lists the loaded offset 0.10,
                         ' while the device pane still shows 0.00.
                         Assert.Equal(" ATTENTION ", k.rtbMeldungen.Lines(0))
                         Assert.Contains(vbCr & "offset    :0.10 ", k.rtbMeldungen.Text)
                         Assert.Contains("14. offset                :0.00", k.rtbKonfigDevice.Lines)
                         ' A fresh read-out confirms the device kept the new values.
                         Auslesen(k)
                         Assert.Equal(Parameter(zeilen), Parameter(k.rtbKonfigDevice.Lines))
                     End Sub)
    End Sub

    <Fact>
    Public Sub FehlerBeimEinspielenWirdGemeldet()
        NachAuslesen(Sub(k)
                         ' 80 without its mm unit makes the write fail with a message; afterwards
                         ' the write button is enabled and the window can be closed again.
                         Laden(k, New Dictionary(Of Integer, String) From {{7, "80"}})
                         k.btnKonfigEinspielen.PerformClick()
                         Assert.StartsWith("The device configuration can NOT be written in." & vbCrLf & vbCrLf, Meldungen.Last())
                         Assert.True(k.btnKonfigEinspielen.Enabled)
                         k.mnuFensterZu.PerformClick()
                         Assert.False(k.Visible)
                     End Sub)
    End Sub

    <Fact>
    Public Sub EigenesMediumBeiFirmwareMitNullWirdGemeldet()
        NachAuslesen(Sub(k)
                         Laden(k, New Dictionary(Of Integer, String) From {{9, "OWN MEDIUM"}, {10, "1.100 g/l"}, {11, "0.900"}, {12, "48"}})
                         k.btnKonfigEinspielen.PerformClick()
                         ' With these device arguments the medium number 48 arrives, but density
                         ' and C-factor read 1.000 instead of the loaded 1.100 g/l and 0.900.
                         Assert.Equal(New String() {" 7. medium                :OWN MEDIUM", "    density               :1.000 g/l", "    C-faktor              :1.000", "    Nr. in media table    :48"},
                                      k.rtbKonfigDevice.Lines.Skip(9).Take(4))
                         ' The message pane ends by listing the loaded density and C-factor that
                         ' the device did not take.
                         Assert.EndsWith(vbCr & "density   :1.100 g/l" & vbCr & "C-faktor  :0.900" & vbCr, k.rtbMeldungen.Text)
                     End Sub, "1", "00", "586a", "12.5", "21.0", "V2.00")
    End Sub

    <Fact>
    Public Sub AndereFirmwareWirdNichtEingespielt()
        NachAuslesen(Sub(k)
                         ' Index 3 is the device line, so V3.10 makes the loaded file's firmware
                         ' differ from the device's.
                         Laden(k, New Dictionary(Of Integer, String) From {{3, "SF-586a V3.10"}, {7, "80 mm"}})
                         k.btnKonfigEinspielen.PerformClick()
                         ' The write aborts before anything is sent: the line is free and the
                         ' write button enabled again.
                         Assert.StartsWith("   * ABORT *", k.rtbMeldungen.Text)
                         Assert.Contains("The firmware versions from device and from loaded configuration are NOT compatible.", k.rtbMeldungen.Text)
                         Assert.True(frmTerminal.isLeitungFrei)
                         Assert.True(k.btnKonfigEinspielen.Enabled)
                         ' A new read-out still shows 100 mm, so the changed tube diameter was not
                         ' written.
                         Auslesen(k)
                         Assert.Equal(" 5. tube diameter         :100 mm", k.rtbKonfigDevice.Lines(7))
                     End Sub)
    End Sub

    <Fact>
    Public Sub OhneKommunikationOderGeraetWirdNichtsGesendet()
        Using New Geraet("1", "00", "586a")
            Ausfuehren(Sub()
                           Dim f As frmTerminal = Starten()
                           ' Stopping communication from the menu makes both read-out and write
                           ' refuse with the stopped message.
                           f.mnuKAnhalten.PerformClick()
                           ImDialog(Of frmKonfiguration)(AddressOf f.mnuKonfiguration.PerformClick,
                               Sub(k)
                                   k.btnKonfigAuslesen.PerformClick()
                                   Assert.Equal("The device configuration can NOT be read out." & vbCrLf & vbCrLf & "The communication with the device is stopped.", Meldungen.Last())
                                   k.btnKonfigEinspielen.PerformClick()
                                   Assert.Equal("The device configuration can NOT be written in." & vbCrLf & vbCrLf & "The communication with the device is stopped.", Meldungen.Last())
                                   ' Setting the Shared fields directly gives a started
                                   ' communication with no recognised device, without waiting for
                                   ' detection.
                                   frmTerminal.isKommunikationGestartet = True
                                   frmTerminal.geraeteTyp = frmTerminal.TYP.nichtErkannt
                                   k.btnKonfigAuslesen.PerformClick()
                                   Assert.Equal("The device configuration can NOT be read out." & vbCrLf & vbCrLf & "No device of the type 586a, 587a, 590 oder 591 was detected.", Meldungen.Last())
                                   k.btnKonfigEinspielen.PerformClick()
                                   Assert.Equal("The device configuration can NOT be written in." & vbCrLf & vbCrLf & "No device of the type 586a, 587a, 590 oder 591 was detected.", Meldungen.Last())
                                   ' In every refused case nothing is queued for sending, the
                                   ' device pane stays empty and the read-out button stays
                                   ' enabled.
                                   Assert.Empty(frmTerminal.sendeBuffer)
                                   Assert.Equal("", k.rtbKonfigDevice.Text)
                                   Assert.True(k.btnKonfigAuslesen.Enabled)
                               End Sub)
                       End Sub)
        End Using
    End Sub

End Class
