Imports System.IO
Imports Terminal
Imports Xunit

''' <summary>
''' Shares the xUnit collection of the other device tests, so none of them overlap on the terminal's
''' Shared fields.
''' </summary>
<Collection("Geraet")>
Public Class TabelleTests

    Private Shared Function Tabelle(ByVal t As frmTabelle) As DataTable
        ' The grid is bound to a DataTable, so rows are read and changed through the table, not
        ' through the grid.
        Return CType(t.dgrTabelle.DataSource, DataTable)
    End Function

    Private Shared Sub Auslesen(ByVal t As frmTabelle)
        t.btnTabAuslesen.PerformClick()
        ' Waiting until the read-out button is enabled again lets the read-out finish before the
        ' table is used.
        Warten(Function() t.btnTabAuslesen.Enabled)
    End Sub

    Private Shared Function Spalte(ByVal t As frmTabelle, ByVal nummer As Integer) As String
        ' Values of one column are joined with single spaces, e.g. column 0 of a read table gives
        ' 0 1 2 up to 11.
        Return String.Join(" ", Tabelle(t).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(nummer))))
    End Function

    <Fact>
    Public Sub AuslesenUndEinspielen()
        Using New Geraet("1", "00", "586a")
            Ausfuehren(Sub()
                           Dim f As frmTerminal = Starten()
                           ImDialog(Of frmTabelle)(AddressOf f.mnuTabelle.PerformClick,
                               Sub(t)
                                   Assert.Equal("PELSARIA-586 Calibration Table", t.Text)
                                   ' Column 1 holds the velocity in norm cm/s.
                                   Assert.Equal("v in norm cm/s", Tabelle(t).Columns(1).ColumnName)
                                   ' Opening the table window stops the display timer; it is
                                   ' checked to run again after the window closes.
                                   Assert.False(f.tmrDisplaySenden.Enabled)
                                   t.btnTabAuslesen.PerformClick()
                                   ' While reading, the write button and the close menu are
                                   ' disabled, and Close is refused with a message and leaves the
                                   ' window shown.
                                   Assert.False(t.btnTabEinspielen.Enabled)
                                   Assert.False(t.mnuFensterZu.Enabled)
                                   t.Close()
                                   Assert.Equal("Closing the window is only possible" & vbCrLf & "after ending of operation.", Meldungen.Last())
                                   Assert.True(t.Visible)
                                   Warten(Function() t.btnTabAuslesen.Enabled)
                                   ' The read table has 12 rows numbered 0 to 11 with velocities
                                   ' 25 × i², e.g. row 3 holds 25 × 9 = 225.
                                   Assert.Equal("0 1 2 3 4 5 6 7 8 9 10 11", Spalte(t, 0))
                                   Assert.Equal("0 25 100 225 400 625 900 1225 1600 2025 2500 3025", Spalte(t, 1))
                                   Assert.Equal("cal_0001", t.txtTabName.Text)

                                   For Each zeile As DataRow In Tabelle(t).Rows
                                       ' Doubling each velocity keeps the column rising, and
                                       ' removing row 11 leaves 11 rows.
                                       zeile(1) = CInt(zeile(1)) * 2
                                   Next
                                   Tabelle(t).Rows.RemoveAt(11)
                                   t.txtTabName.Text = "neu_0002"
                                   t.btnTabEinspielen.PerformClick()
                                   ' Waiting until the write button is enabled again ensures the
                                   ' write has ended before the table is read back.
                                   Warten(Function() t.btnTabEinspielen.Enabled)
                                   Auslesen(t)
                                   ' The re-read shows the 11 doubled velocities and the new name,
                                   ' so both reached the device.
                                   Assert.Equal("0 50 200 450 800 1250 1800 2450 3200 4050 5000", Spalte(t, 1))
                                   Assert.Equal("neu_0002", t.txtTabName.Text)

                                   t.mnuFensterZu.PerformClick()
                                   Assert.False(t.Visible)
                               End Sub)
                           ' After the window closes the display timer runs again and the third
                           ' display line changes, so display updates resume.
                           Assert.True(f.tmrDisplaySenden.Enabled)
                           Dim anzeige As String = f.lblZeile3.Text
                           Warten(Function() f.lblZeile3.Text <> anzeige)
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub UngueltigeTabelleWirdNichtEingespielt()
        Using New Geraet("1", "00", "586a")
            Ausfuehren(Sub()
                           Dim f As frmTerminal = Starten()
                           ImDialog(Of frmTabelle)(AddressOf f.mnuTabelle.PerformClick,
                               Sub(t)
                                   ' Each change breaks the table: only 9 rows, a first velocity
                                   ' other than 0, an empty value in row 4, or row 6 repeating row
                                   ' 5's velocity so the column no longer rises.
                                   Dim fehler As New List(Of Action(Of DataTable)) From {
                                       Sub(d)
                                           ' Rows are removed from 11 down to 9 so each index
                                           ' still exists when it is removed.
                                           For i As Integer = 11 To 9 Step -1
                                               d.Rows.RemoveAt(i)
                                           Next
                                       End Sub,
                                       Sub(d) d.Rows(0)(1) = 5,
                                       Sub(d) d.Rows(4)(2) = DBNull.Value,
                                       Sub(d) d.Rows(6)(1) = d.Rows(5)(1)}
                                   For Each aenderung In fehler
                                       ' Each change starts from a fresh read-out, so only one
                                       ' fault is present at a time.
                                       Auslesen(t)
                                       aenderung(Tabelle(t))
                                       ' Meldungen is cleared first so Single checks that the
                                       ' refusal is the only message.
                                       Meldungen.Clear()
                                       t.btnTabEinspielen.PerformClick()
                                       Assert.StartsWith("The calibration table can NOT be written in." & vbCrLf & vbCrLf & "A valid calibration table must confirm", Meldungen.Single())
                                       ' The check fails before anything is sent: the line stays
                                       ' free and the send buffer empty.
                                       Assert.True(frmTerminal.isLeitungFrei)
                                       Assert.Empty(frmTerminal.sendeBuffer)
                                   Next
                                   Auslesen(t)
                                   ' A final read-out still gives all 12 rows, so none of the
                                   ' broken tables reached the device.
                                   Assert.Equal(12, Tabelle(t).Rows.Count)
                               End Sub)
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub SpeichernUndLaden()
        Using New Geraet("1", "00", "586a")
            Ausfuehren(Sub()
                           Dim f As frmTerminal = Starten()
                           Dim datei As String = Path.Combine(Ordner, "tabelle.tab")
                           ImDialog(Of frmTabelle)(AddressOf f.mnuTabelle.PerformClick,
                               Sub(t)
                                   Auslesen(t)
                                   Dateidialog = t.svdSaveTabFile
                                   DateiName = datei
                                   t.btnTabSpeichern.PerformClick()
                                   Dim zeilen As String() = File.ReadAllLines(datei)
                                   ' The file holds one backslash-separated line per row, e.g.
                                   ' 0\0\100 and 1\25\250.
                                   Assert.Equal(New String() {"0\0\100", "1\25\250"}, zeilen.Take(2))
                                   ' After the 12 rows come a 12\-1\-1 line, a line with * and the
                                   ' name line cal_0001.tab.
                                   Assert.Equal(New String() {"12\-1\-1", "*", "cal_0001.tab"}, zeilen.Skip(12))

                                   ' Clearing the table and the name first makes the load's effect
                                   ' visible.
                                   Tabelle(t).Clear()
                                   t.txtTabName.Clear()
                                   ' Dateidialog is switched to the open dialog, while DateiName
                                   ' still points at the saved file.
                                   Dateidialog = t.opdOpenTabFile
                                   t.btnTabLaden.PerformClick()
                                   Assert.Equal("0 25 100 225 400 625 900 1225 1600 2025 2500 3025", Spalte(t, 1))
                                   Assert.Equal("cal_0001", t.txtTabName.Text)

                                   ' A non-numeric velocity in row 1 makes the load fail.
                                   File.WriteAllLines(datei, {"0\0\100", "1\x\250"})
                                   Dateidialog = t.opdOpenTabFile
                                   t.btnTabLaden.PerformClick()
                                   Assert.Equal("Error by loading the calibration table" & vbCrLf & "or the design of the table is NOT correct.", Meldungen.Last())
                                   ' A failed load leaves both the table and the name empty rather
                                   ' than half filled.
                                   Assert.Equal(0, Tabelle(t).Rows.Count)
                                   Assert.Equal("", t.txtTabName.Text)
                               End Sub)
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub OhneKommunikationOderGeraetWirdNichtsGesendet()
        Using New Geraet("1", "00", "586a")
            Ausfuehren(Sub()
                           Dim f As frmTerminal = Starten()
                           f.mnuKAnhalten.PerformClick()
                           ImDialog(Of frmTabelle)(AddressOf f.mnuTabelle.PerformClick,
                               Sub(t)
                                   t.btnTabAuslesen.PerformClick()
                                   ' With communication stopped, read-out and write both refuse
                                   ' with the stopped message.
                                   Assert.Equal("The calibration table can NOT be read out." & vbCrLf & vbCrLf & "The communication with the device is stopped.", Meldungen.Last())
                                   t.btnTabEinspielen.PerformClick()
                                   Assert.Equal("The calibration table can NOT be written in." & vbCrLf & vbCrLf & "The communication with the device is stopped.", Meldungen.Last())
                                   ' Setting the Shared fields directly gives a started
                                   ' communication with no recognised device.
                                   frmTerminal.isKommunikationGestartet = True
                                   frmTerminal.geraeteTyp = frmTerminal.TYP.nichtErkannt
                                   t.btnTabAuslesen.PerformClick()
                                   Assert.Equal("The calibration table can NOT be read out." & vbCrLf & vbCrLf & "No device of the type 586a, 587a, 590 oder 591 was detected.", Meldungen.Last())
                                   ' No refused request queued anything for sending, and the
                                   ' read-out button stays enabled.
                                   Assert.Empty(frmTerminal.sendeBuffer)
                                   Assert.True(t.btnTabAuslesen.Enabled)
                               End Sub)
                       End Sub)
        End Using
    End Sub

End Class
