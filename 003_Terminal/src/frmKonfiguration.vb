' Reads a device's configuration into the device text box, loads and saves configuration files in
' the file text box, writes a loaded file back to the device, and colours each file line by
' whether it matches the device. Every exchange with the device uses shared members of
' frmTerminal. A command goes into befehl(0) and the method that handles the answer into
' verarbeitung(0), then SendeBufferSchreiben is called and the code spins on isLeitungFrei with
' Application.DoEvents until the line is free again. The answer handlers read
' frmTerminal.geraeteDatensatz: during a read-out they append to the device text, and during an
' upload they overwrite the value part of the device line that ZeileAuswaehlen selected. The
' upload relies on the layout the read-out produces, with numbered parameter lines in a fixed
' order and their sub-values on indented lines straight after them.
Imports System
Imports System.IO
Imports System.IO.Ports
Imports System.Windows.Forms

''' <summary>
''' Keeps no device state of its own: the command slot, the answer fields and the connection flags
''' all live in frmTerminal, and this form only arranges commands and handlers around them.
''' </summary>
Public Class frmKonfiguration
#Region "Variable"
    ''' <summary>
    ''' Set by VersionAuslesen from the device's answer and offered as the default name when saving.
    ''' </summary>
    Private CfgFileName As String
    ''' <summary>
    ''' Collects text lines for parameters the upload does not send. It is cleared at the start of
    ''' each upload and shown in rtbMeldungen at its end.
    ''' </summary>
    Private Meldungen As New ArrayList
    ''' <summary>
    ''' Words compared with the file value of parameters 11 and 12. A match sends the switch-off
    ''' form of the command instead of the value.
    ''' </summary>
    Private locked As New ArrayList
    ''' <summary>
    ''' True while a read-out or upload loop runs. Those loops pump messages, so the Closing handler
    ''' checks this flag to keep the form alive until the loop ends.
    ''' </summary>
    Private isBusy As Boolean = False
    ''' <summary>
    ''' Value part of the file line being handled. Cases 7, 10, 11, 12 and 15 replace it with the
    ''' value of another or re-trimmed line before building their command.
    ''' </summary>
    Private Parameter As String
#End Region

#Region "Dialog"

#Region "Fenster Laden /Schliessen"
    Private Sub frmKonfiguration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the horizontal position is forced, to 20 pixels; the vertical position the form
        ' already has is kept.
        Me.Location = New Point(20, Me.Location.Y)
        ' The terminal's display-send timer stays off while this window is open. The Closing
        ' handler turns it back on, but only when closing is allowed.
        frmTerminal.tmrDisplaySenden.Enabled = False
        'Dialog Oberfläche füllen
        OberflaecheFuellen()
        'erlaubte Strings vorbereiten
        locked.AddRange(Split("gesperrt,LOCKED,locked,BLOQUER,bloquer,bloqeado,BLOQUEADO", ","))
    End Sub
    ''' <summary>
    ''' The background comes from frmTerminal.HintergrundFarbe, the same colour the upload puts back
    ''' on rtbMeldungen when there is nothing to report.
    ''' </summary>
    Private Sub OberflaecheFuellen()
        Me.Text = "PELSARIA-586 Configuration"
        Me.BackColor = frmTerminal.HintergrundFarbe
        rtbMeldungen.BackColor = frmTerminal.HintergrundFarbe
        lblKonfigurationDevice.Text = "configuration device"
        lblKonfigurationFile.Text = "configuration from file"
        btnKonfigAuslesen.Text = "<   read out configuration"
        btnKonfigEinspielen.Text = "<== upload configuration"
        btnKonfigLaden.Text = "load configuration   >"
        btnKonfigSpeichern.Text = "save configuration ==>"
        mnuFensterZu.Text = "&close window"
    End Sub

    ''' <summary>
    ''' Close raises the Closing handler, so the busy check there also applies to this menu item,
    ''' which is disabled during an operation anyway.
    ''' </summary>
    Private Sub mnuFensterZu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFensterZu.Click
        Me.Close()     'Fensterschliessen
    End Sub

    ''' <summary>
    ''' A close request can arrive in the middle of an operation through Application.DoEvents.
    ''' Cancelling it keeps the text boxes that the pending answer handlers write to alive.
    ''' </summary>
    Private Sub frmKonfiguration_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If isBusy Then
            MessageBox.Show("Closing the window is only possible" + Chr(13) + Chr(10) + _
                                      "after ending of operation.", _
                                      "PELSARIA Terminal", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Information)
            e.Cancel = True
        Else
            ' Reached only when the close goes ahead, so the timer cannot restart while the window
            ' stays open.
            frmTerminal.tmrDisplaySenden.Enabled = True
        End If
    End Sub

#End Region

#Region "Einspielen"
    ''' <summary>
    ''' Walks the loaded file line by line, turns each numbered parameter it knows into one device
    ''' command, and waits for each answer before it sends the next. The answer handler writes the
    ''' device's value into the matching device line. Parameters the device cannot take are listed
    ''' in rtbMeldungen afterwards. Both text boxes must hold text in the read-out layout, because a
    ''' file line and a device line are paired by the same line index.
    ''' </summary>
    Private Sub KonfigurationEinspielen()
        ' ReDim without Preserve gives fresh one-element arrays. Every command below overwrites
        ' slot 0, so only one command and one handler are ever set at a time.
        ReDim frmTerminal.befehl(0)
        ReDim frmTerminal.verarbeitung(0)
        ' Declared outside the loop. It keeps "" unless one of the four language words is found in
        ' the language line.
        Dim DisplaySprache As String = ""

        Try
            ' Cleared first, so entries from an earlier upload are not reported again.
            Meldungen.Clear()
            ' The refusal branches send nothing, but the Finally block still re-enables the
            ' controls.
            If Not frmTerminal.isKommunikationGestartet Then
                MessageBox.Show("The device configuration can NOT be written in." + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
                    "The communication with the device is stopped.", "PELSARIA Terminal", _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf frmTerminal.geraeteTyp <= frmTerminal.TYP.erkannt Then
                ' Every TYP value ordered at or before erkannt is refused, so this
                ' depends on the enum's order.
                MessageBox.Show("The device configuration can NOT be written in." + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
                    "No device of the type 586a, 587a, 590 oder 591 was detected.", "PELSARIA Terminal", _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Controls are disabled before the first send, because the DoEvents waits below
                ' would otherwise let a second click start a nested operation.
                isBusy = True
                btnKonfigAuslesen.Enabled = False
                btnKonfigEinspielen.Enabled = False
                btnKonfigLaden.Enabled = False
                btnKonfigSpeichern.Enabled = False
                mnuFensterZu.Enabled = False

                ' Index 2 skips the date line and the file-name line of the read-out layout. File
                ' line i is paired with device line i throughout, so both texts must keep the same
                ' line order.
                For i = 2 To rtbKonfigFile.Lines.Length - 1
                    'Nummerierung holen, ()falls dort nichts steht, dann ist es eine Leerzeile
                    Dim parameterNummer As Integer
                    ' For " 4. language…" the first four characters " 4. " are not blank, and the
                    ' text before the first "." is " 4", which becomes 4 when it is assigned to
                    ' the Integer. Str puts a leading space before 1–9 and Format(n, "#") gives
                    ' "10" onward, so the dot sits at index 2 in both cases. Indented sub-lines
                    ' start with four spaces and empty lines have length 0, so both give 0 and
                    ' fall into Case Else.
                    If rtbKonfigFile.Lines(i).Length > 0 AndAlso rtbKonfigFile.Lines(i).Substring(0, 4).Trim <> "" Then
                        parameterNummer = rtbKonfigFile.Lines(i).Substring(0, rtbKonfigFile.Lines(i).IndexOf("."))
                    Else
                        parameterNummer = 0
                    End If

                    ' The value is everything after the first ":". A line without ":" gives
                    ' IndexOf −1, so index 0 and the whole line are taken.
                    Dim index As Integer = rtbKonfigFile.Lines(i).IndexOf(":") + 1
                    Parameter = rtbKonfigFile.Lines(i).Substring(index, rtbKonfigFile.Lines(i).Length - index)

                    ' The numbers follow the numbering written by KonfigurationAuslesen: 1 device,
                    ' 4 language, 5 tube diameter, 6 sensor area, 7 medium, 8 correction factor, 9
                    ' mean value, 10 analog range, 11 relay, 12 counting impulse, 13 suppression,
                    ' 14 offset, 15 counters. Numbers 2 and 3 (address, baud rate) reach Case Else
                    ' and are not sent.
                    Select Case parameterNummer
                        Case 1 'Versionscheck

                            ' The check runs only when the device text has line i, that is, after
                            ' a read-out. Otherwise the firmware comparison is skipped and the
                            ' upload goes on.
                            If rtbKonfigDevice.Lines.Length > i Then
                                'textFile und textDevice vergleichen
                                If Not Parameter.Contains(frmTerminal.FW_Version.Substring(0, 2)) Then
                                    ' In a file saved from a read-out, parameter 1 comes before
                                    ' every case that sends, so an abort here happens before any
                                    ' command is written.
                                    With rtbMeldungen
                                        .Text = ""
                                        .BackColor = frmTerminal.FehlerFarbe
                                        .Text = "   * ABORT *" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
                                            "The firmware versions from device and from loaded configuration are NOT compatible." + Chr(13) + Chr(10) + _
                                            "Please check, that you loaded the rigth konfig file." + Chr(13) + Chr(10) + _
                                            "If your intension is to use these values in a new device , you have to set these values using the device internal setup menue."

                                        ' The heading line is formatted 24 pt bold, red and
                                        ' centred. The extra 1 in the length also covers its line
                                        ' break.
                                        .SelectionStart = 0
                                        .SelectionLength = .Lines(0).Length + 1
                                        .SelectionFont = New Font("Arial", 24, FontStyle.Bold)
                                        .SelectionAlignment = HorizontalAlignment.Center
                                        .SelectionColor = Color.Red

                                        ' The rest, starting after the first two lines, goes back
                                        ' to 9 pt regular black.
                                        .SelectionStart = .Lines(0).Length + .Lines(1).Length
                                        .SelectionLength = .Text.Length - .SelectionStart
                                        .SelectionFont = New Font("Arial", 9, FontStyle.Regular)
                                        .SelectionAlignment = HorizontalAlignment.Left
                                        .SelectionColor = Color.Black
                                    End With

                                    ' The controls are restored here before Exit Sub; the Finally
                                    ' below restores them as well.
                                    isBusy = False
                                    btnKonfigAuslesen.Enabled = True
                                    btnKonfigEinspielen.Enabled = True
                                    btnKonfigLaden.Enabled = True
                                    btnKonfigSpeichern.Enabled = True
                                    mnuFensterZu.Enabled = True

                                    ' Leaves before Device_File_Compare and the message list, so
                                    ' the firmware error stays in rtbMeldungen.
                                    Exit Sub
                                End If

                            End If
                        Case 4 'Sprache einstellen

                            ' The checks are independent, so if several words appear the last
                            ' match in this order wins, giving a digit from 0 to 3.
                            If Parameter.Contains("DEUTSCH") Then DisplaySprache = "0"
                            If Parameter.Contains("ENGLISH") Then DisplaySprache = "1"
                            If Parameter.Contains("FRANCE") Then DisplaySprache = "2"
                            If Parameter.Contains("ESPANOL") Then DisplaySprache = "3"

                            ' Device line i must exist, because the answer handler writes into it.
                            ' Without a read-out this parameter is not sent.
                            If rtbKonfigDevice.Lines.Length > i Then
                                'Laufindex im Kommandospeicher und
                                'Kommando in den Sendebuffer schreiben
                                frmTerminal.befehl(0) = "y:" + DisplaySprache
                                frmTerminal.verarbeitung(0) = AddressOf KonfigEinspielenErgebnis
                                ' ZeileAuswaehlen selects the device line with the same index. The
                                ' callback set just above narrows that selection to the text after
                                ' ":" and replaces it with the device's answer. It has to run before
                                ' SendeBufferSchreiben, and the wait below has to end before the
                                ' next one moves the selection.
                                ZeileAuswaehlen(rtbKonfigDevice.Lines(i))
                                ' Low priority is passed for every command of this upload.
                                frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

                                ' The wait keeps a single command in flight, because the next case
                                ' would overwrite befehl(0) and verarbeitung(0). DoEvents lets the
                                ' answer be received and the window repaint meanwhile.
                                While Not frmTerminal.isLeitungFrei
                                    Application.DoEvents()
                                End While
                            End If

                        Case 5 'Rohrdimension

                            ' Only the first word of the trimmed value is sent, so " 100 unit "
                            ' gives "x:100". A value with no space makes IndexOf −1 and Substring
                            ' throws, which ends the upload through the Catch below.
                            If rtbKonfigDevice.Lines.Length > i Then
                                'Laufindex im Kommandospeicher und
                                'Kommando in den Sendebuffer schreiben
                                frmTerminal.befehl(0) = "x:" + Parameter.Trim.Substring(0, Parameter.Trim.IndexOf(" "))
                                frmTerminal.verarbeitung(0) = AddressOf KonfigEinspielenErgebnis
                                ZeileAuswaehlen(rtbKonfigDevice.Lines(i))
                                frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

                                While Not frmTerminal.isLeitungFrei
                                    Application.DoEvents()
                                End While
                            End If

                        Case 6 'Sensorfläche

                            ' The sensor area is sent as the whole trimmed value.
                            If rtbKonfigDevice.Lines.Length > i Then
                                'Laufindex im Kommandospeicher und
                                'Kommando in den Sendebuffer schreiben
                                frmTerminal.befehl(0) = "f:" + Parameter.Trim
                                frmTerminal.verarbeitung(0) = AddressOf KonfigEinspielenErgebnis
                                ZeileAuswaehlen(rtbKonfigDevice.Lines(i))
                                frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

                                While Not frmTerminal.isLeitungFrei
                                    Application.DoEvents()
                                End While
                            End If

                        Case 7 'Messstrecke
                            ' Density and C-factor come from the two indented lines right after
                            ' the medium line, each taken from after its ":" and trimmed.
                            Dim Dichte, C_fak As String
                            Dichte = rtbKonfigFile.Lines(i + 1).Substring(rtbKonfigFile.Lines(i + 1).IndexOf(":") + 1).Trim
                            C_fak = rtbKonfigFile.Lines(i + 2).Substring(rtbKonfigFile.Lines(i + 2).IndexOf(":") + 1).Trim

                            ' Device lines up to i+3 are needed, because KonfigEinspielenDichte
                            ' rewrites the medium line and the three lines under it.
                            If rtbKonfigDevice.Lines.Length > i + 3 Then
                                'Laufindex im Kommandospeicher und
                                'Kommando in den Sendebuffer schreiben
                                index = rtbKonfigFile.Lines(i + 3).IndexOf(":") + 1
                                ' Parameter now holds the media-table number from line i+3, not
                                ' the medium name. The checks for "48" below test this number.
                                Parameter = rtbKonfigFile.Lines(i + 3).Substring(index, rtbKonfigFile.Lines(i + 3).Length - index).Trim
                                frmTerminal.befehl(0) = "d:" + Parameter
                                frmTerminal.verarbeitung(0) = AddressOf KonfigEinspielenDichte
                                ' The medium line is selected. KonfigEinspielenDichte looks this
                                ' text up to find the starting line of the four values it writes.
                                ZeileAuswaehlen(rtbKonfigDevice.Lines(i))
                                frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

                                While Not frmTerminal.isLeitungFrei
                                    Application.DoEvents()
                                End While
                            End If


                            ' For table number "48", and when the firmware text from index 3 on is
                            ' "0", density and C-factor cannot be sent and are only compared.
                            If Parameter = "48" And frmTerminal.FW_Version.Substring(3) = "0" Then


                                ' The "d:" answer above has already refreshed device lines i+1 and
                                ' i+2, so a difference means the device does not hold the file's
                                ' density.
                                If Not rtbKonfigFile.Lines(i + 1).Contains(rtbKonfigDevice.Lines(i + 1)) Then
                                    Meldungen.Add("density".PadRight(10) + ":" + Dichte)
                                End If

                                If Not rtbKonfigFile.Lines(i + 2).Contains(rtbKonfigDevice.Lines(i + 2)) Then
                                    Meldungen.Add("C-faktor".PadRight(10) + ":" + C_fak)
                                End If
                            End If


                            ' For table number "48" with other firmware, both values go along in
                            ' one command. A density text "1.29 unit" and C-factor "0.8" give
                            ' "d:48\1.29\0.8", because the density is cut at its last space.
                            If Parameter.Trim = "48" And (Not frmTerminal.FW_Version.Substring(3) = "0") Then

                                'rohrkonstante und MessstreckenNr uebertragn
                                frmTerminal.befehl(0) = "d:" + Parameter + "\" + Dichte.Substring(0, Dichte.LastIndexOf(" ")) + "\" + C_fak
                                ' The same handler rewrites the four medium lines with the new
                                ' answer.
                                frmTerminal.verarbeitung(0) = AddressOf KonfigEinspielenDichte

                                ZeileAuswaehlen(rtbKonfigDevice.Lines(i))
                                frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

                                While Not frmTerminal.isLeitungFrei
                                    Application.DoEvents()
                                End While
                            End If

                        Case 8 'Korrekturfaktor

                            ' Correction factor: the trimmed value is sent unchanged.
                            If rtbKonfigDevice.Lines.Length > i Then
                                'Laufindex im Kommandospeicher und
                                'Kommando in den Sendebuffer schreiben
                                frmTerminal.befehl(0) = "k:" + Parameter.Trim
                                frmTerminal.verarbeitung(0) = AddressOf KonfigEinspielenErgebnis
                                ZeileAuswaehlen(rtbKonfigDevice.Lines(i))
                                frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

                                While Not frmTerminal.isLeitungFrei
                                    Application.DoEvents()
                                End While
                            End If

                        Case 9 'Intervallzeit

                            ' Interval time: the trimmed value is sent unchanged.
                            If rtbKonfigDevice.Lines.Length > i Then
                                'Laufindex im Kommandospeicher und
                                'Kommando in den Sendebuffer schreiben
                                frmTerminal.befehl(0) = "i:" + Parameter.Trim
                                frmTerminal.verarbeitung(0) = AddressOf KonfigEinspielenErgebnis
                                ZeileAuswaehlen(rtbKonfigDevice.Lines(i))
                                frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

                                While Not frmTerminal.isLeitungFrei
                                    Application.DoEvents()
                                End While
                            End If

                        Case 10 'Analoger Bereich

                            ' The upper range value sits on the indented line i+1, so that line
                            ' must exist in the device text too.
                            If rtbKonfigDevice.Lines.Length > i + 1 Then
                                'Laufindex im Kommandospeicher und
                                'Kommando in den Sendebuffer schreiben
                                index = rtbKonfigFile.Lines(i + 1).IndexOf(":") + 1
                                ' RTrim below removes the padding to 52 characters that loading
                                ' adds to each file line.
                                Parameter = rtbKonfigFile.Lines(i + 1).Substring(index, rtbKonfigFile.Lines(i + 1).Length - index)
                                frmTerminal.befehl(0) = "a:" + RTrim(Parameter)
                                frmTerminal.verarbeitung(0) = AddressOf KonfigEinspielenErgebnis
                                ' Line i+1 is selected, so the answer lands in the "upper range
                                ' value" line and not in the range line.
                                ZeileAuswaehlen(rtbKonfigDevice.Lines(i + 1))
                                frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

                                While Not frmTerminal.isLeitungFrei
                                    Application.DoEvents()
                                End While
                            End If

                            'Laufindex im Kommandospeicher und
                            'Kommando in den Sendebuffer schreiben
                            If rtbKonfigDevice.Lines.Length > i Then
                                ' "a#" is sent only when the range line in the file differs from
                                ' the device line. KonfigEinspielenAnalogbereich then writes the
                                ' resulting range from field 1 of the answer.
                                If Not rtbKonfigFile.Lines(i).Contains(rtbKonfigDevice.Lines(i)) Then
                                    frmTerminal.befehl(0) = "a#"
                                    frmTerminal.verarbeitung(0) = AddressOf KonfigEinspielenAnalogbereich

                                    ZeileAuswaehlen(rtbKonfigDevice.Lines(i))
                                    frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

                                    While Not frmTerminal.isLeitungFrei
                                        Application.DoEvents()
                                    End While
                                End If

                            End If

                        Case 11 'Messen gesperrt

                            ' The whole value is re-read trimmed, so the padding does not take
                            ' part in the word comparison below.
                            If rtbKonfigDevice.Lines.Length > i Then
                                'Laufindex im Kommandospeicher und
                                'Kommando in den Sendebuffer schreiben
                                index = rtbKonfigFile.Lines(i).IndexOf(":") + 1
                                Parameter = rtbKonfigFile.Lines(i).Substring(index, rtbKonfigFile.Lines(i).Length - index).Trim
                                frmTerminal.befehl(0) = "r:" + Parameter
                                ' A matching word replaces the whole command with "ra", so the
                                ' value itself is not sent.
                                For Each comp As String In locked
                                    If Parameter Like comp Then frmTerminal.befehl(0) = "ra"
                                Next
                                frmTerminal.verarbeitung(0) = AddressOf KonfigEinspielenErgebnis
                                ZeileAuswaehlen(rtbKonfigDevice.Lines(i))
                                frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

                                While Not frmTerminal.isLeitungFrei
                                    Application.DoEvents()
                                End While
                            End If

                        Case 12 'Zählimpulswertigkeit
                            ' Counting impulse: a locked word sends "zia" with
                            ' KonfigZaehlimpulsAus as the handler; any other value sends "zi:"
                            ' with the value.
                            If rtbKonfigDevice.Lines.Length > i Then
                                'Laufindex im Kommandospeicher und
                                'Kommando in den Sendebuffer schreiben
                                index = rtbKonfigFile.Lines(i).IndexOf(":") + 1
                                Parameter = rtbKonfigFile.Lines(i).Substring(index, rtbKonfigFile.Lines(i).Length - index).Trim
                                frmTerminal.befehl(0) = "zi:" + Parameter
                                For Each comp As String In locked
                                    If Parameter Like comp Then
                                        frmTerminal.befehl(0) = "zia"
                                        frmTerminal.verarbeitung(0) = AddressOf KonfigZaehlimpulsAus
                                        ' index is reused here as a flag. Once an entry of
                                        ' locked has matched, 99 stops later non-matching entries
                                        ' from setting the callback back to
                                        ' KonfigEinspielenErgebnis. With an empty locked list no
                                        ' callback is set here, and verarbeitung(0) keeps the one
                                        ' from the previous command.
                                        index = 99
                                    ElseIf index <> 99 Then
                                        frmTerminal.verarbeitung(0) = AddressOf KonfigEinspielenErgebnis
                                    End If

                                Next

                                ' The handler chosen in the loop writes into device line i.
                                ZeileAuswaehlen(rtbKonfigDevice.Lines(i))
                                frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

                                While Not frmTerminal.isLeitungFrei
                                    Application.DoEvents()
                                End While
                            End If

                        Case 13 'Minimal Spurpression
                            ' One character before the first "." plus the next three are taken: "
                            ' 0.25 unit" gives "u:0.25". A value with no "." makes the start −2
                            ' and Substring throws.
                            If rtbKonfigDevice.Lines.Length > i Then
                                'Laufindex im Kommandospeicher und
                                'Kommando in den Sendebuffer schreiben
                                frmTerminal.befehl(0) = "u:" + Parameter.Substring(Parameter.IndexOf(".") - 1, 4)
                                frmTerminal.verarbeitung(0) = AddressOf KonfigEinspielenErgebnis
                                ZeileAuswaehlen(rtbKonfigDevice.Lines(i))
                                frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

                                While Not frmTerminal.isLeitungFrei
                                    Application.DoEvents()
                                End While
                            End If

                        Case 14 'Offset
                            ' Offset is never sent. A file line that does not contain the device
                            ' line is only listed, with the text after ":" and left-trimmed.
                            If rtbKonfigDevice.Lines.Length > i Then
                                If Not rtbKonfigFile.Lines(i).Contains(rtbKonfigDevice.Lines(i)) Then
                                    Meldungen.Add("offset".PadRight(10) + ":" + LTrim(rtbKonfigFile.Lines(i).Substring(rtbKonfigFile.Lines(i).IndexOf(":") + 1)))
                                End If
                            End If

                        Case 15 'Normvolumen Zähler
                            ' Parameter 15 spans four lines: norm volume, operating volume and
                            ' mass flow counters, then the relay line. The first three are
                            ' switched on with "…e" for "ON" and off with "…a" for anything else.
                            If rtbKonfigDevice.Lines.Length > i Then
                                'Laufindex im Kommandospeicher und
                                'Kommando in den Sendebuffer schreiben
                                If Parameter.Trim = "ON" Then frmTerminal.befehl(0) = "zne" Else frmTerminal.befehl(0) = "zna"
                                ' ZaehlerKonfigAuslesen writes ON or OFF from answer field 0 into
                                ' the selected line.
                                frmTerminal.verarbeitung(0) = AddressOf ZaehlerKonfigAuslesen
                                ZeileAuswaehlen(rtbKonfigDevice.Lines(i))
                                frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

                                While Not frmTerminal.isLeitungFrei
                                    Application.DoEvents()
                                End While
                            End If
                            ' VB lets the loop counter be changed. Next adds its step to the
                            ' changed value, so the indented lines handled here are not visited
                            ' again.
                            i = i + 1 'Laufindex des Schleifenzählers eine Zeile erhöhen
                            If rtbKonfigDevice.Lines.Length > i Then
                                'Laufindex im Kommandospeicher und
                                'Kommando in den Sendebuffer schreiben
                                index = rtbKonfigFile.Lines(i).IndexOf(":") + 1
                                Parameter = rtbKonfigFile.Lines(i).Substring(index, rtbKonfigFile.Lines(i).Length - index)

                                If Parameter.Trim = "ON" Then frmTerminal.befehl(0) = "zbe" Else frmTerminal.befehl(0) = "zba"

                                frmTerminal.verarbeitung(0) = AddressOf ZaehlerKonfigAuslesen
                                ZeileAuswaehlen(rtbKonfigDevice.Lines(i))
                                frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

                                While Not frmTerminal.isLeitungFrei
                                    Application.DoEvents()
                                End While
                            End If
                            i = i + 1 'Laufindex des Schleifenzählers eine Zeile erhöhen
                            If rtbKonfigDevice.Lines.Length > i Then
                                'Laufindex im Kommandospeicher und
                                'Kommando in den Sendebuffer schreiben
                                index = rtbKonfigFile.Lines(i).IndexOf(":") + 1
                                Parameter = rtbKonfigFile.Lines(i).Substring(index, rtbKonfigFile.Lines(i).Length - index)

                                If Parameter.Trim = "ON" Then frmTerminal.befehl(0) = "zme" Else frmTerminal.befehl(0) = "zma"

                                frmTerminal.verarbeitung(0) = AddressOf ZaehlerKonfigAuslesen
                                ZeileAuswaehlen(rtbKonfigDevice.Lines(i))
                                frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

                                While Not frmTerminal.isLeitungFrei
                                    Application.DoEvents()
                                End While
                            End If

                            i = i + 1 'Laufindex des Schleifenzählers eine Zeile erhöhen
                            ' The relay line is only read back with "z?" and not set, so the
                            ' device text shows what the device now reports.
                            If rtbKonfigDevice.Lines.Length > i Then

                                frmTerminal.befehl(0) = "z?"
                                frmTerminal.verarbeitung(0) = AddressOf SchaltKontaktZustand
                                ZeileAuswaehlen(rtbKonfigDevice.Lines(i))
                                frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

                                While Not frmTerminal.isLeitungFrei
                                    Application.DoEvents()
                                End While
                            End If

                        ' Address, baud rate, indented sub-lines and blank lines send nothing.
                        Case Else 'nichts machen

                    End Select
                Next

                ' The file lines are recoloured against the device text, which now holds the
                ' answers from this upload.
                Device_File_Compare()

                With rtbMeldungen
                    .Text = ""
                    .BackColor = frmTerminal.HintergrundFarbe
                    ' The error colour and the list appear only when some parameter was not sent;
                    ' otherwise the box is left empty on the normal background.
                    If Meldungen.Count > 0 Then
                        .BackColor = frmTerminal.FehlerFarbe

                        .Text = " ATTENTION " + Chr(13) + Chr(10) + Chr(13) + Chr(10) +
                                    "The parameters listed below could't transfered into the device, because there is no dialog defined in the interface spec." + Chr(13) +
                                    "Please restore these values using the device internal menue" + Chr(13) + Chr(13)

                        ' index is reused as a plain counter. Each entry is appended followed by
                        ' Chr(13).
                        For index = 0 To Meldungen.Count - 1
                            .Text += Meldungen(index).ToString + Chr(13)
                        Next
                        ' The same three-part formatting as the firmware error: large red heading,
                        ' regular body text, then the list.
                        .SelectionStart = 0
                        .SelectionLength = .Lines(0).Length + 1
                        .SelectionFont = New Font("Arial", 24, FontStyle.Bold)
                        .SelectionAlignment = HorizontalAlignment.Center
                        .SelectionColor = Color.Red

                        ' The body is selected from after the first two lines up to the end of the
                        ' fixed heading text, so the list lines are excluded.
                        .SelectionStart = .Lines(0).Length + .Lines(1).Length
                        .SelectionLength = (" ATTENTION " + Chr(13) + Chr(10) + Chr(13) + Chr(10) +
                                    "The parameters listed below could't transfered into the device, because there is no dialog defined in the interface spec." + Chr(13) +
                                    "Please restore these values using the device internal menue" + Chr(13) + Chr(13)).Length - (.Lines(0).Length + .Lines(1).Length)
                        .SelectionFont = New Font("Arial", 9, FontStyle.Regular)
                        .SelectionAlignment = HorizontalAlignment.Left
                        .SelectionColor = Color.Black

                        ' The start moves back 2 characters from the end of the body, and the rest
                        ' goes to Courier New. The monospaced font lines up the labels padded to
                        ' 10 characters.
                        .SelectionStart = .SelectionStart + .SelectionLength - 2
                        .SelectionLength = .TextLength - .SelectionStart
                        .SelectionFont = New Font("Courier new", 8, FontStyle.Regular)
                        .SelectionAlignment = HorizontalAlignment.Left
                        .SelectionColor = Color.Black
                    End If

                End With


            End If

        Catch ex As Exception
            ' Any exception in the loop, such as an unexpected line format, ends the whole upload.
            ' Commands already answered stay written to the device.
            MessageBox.Show("The device configuration can NOT be written in." + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
                ex.Message, "PELSARIA Terminal", _
                MessageBoxButtons.OK, MessageBoxIcon.Information)

        Finally
            ' This is also reached after both refusal messages and after an exception.
            isBusy = False
            btnKonfigAuslesen.Enabled = True
            btnKonfigEinspielen.Enabled = True
            btnKonfigLaden.Enabled = True
            btnKonfigSpeichern.Enabled = True
            mnuFensterZu.Enabled = True

        End Try
    End Sub

    ''' <summary>
    ''' Answer handler for "z?" during an upload. It narrows the selection to the part after ":" and
    ''' writes "counting impulse" or "relay". A four-field answer is read at field 3 and any other
    ''' at field 2, the same rule ZaehlerAuslesen uses.
    ''' </summary>
    Private Sub SchaltKontaktZustand()
        Dim SelectionStart As Integer = rtbKonfigDevice.SelectionStart
        Dim SelectionLength As Integer = rtbKonfigDevice.SelectionLength

        ' The ":" is searched only inside the selected line, starting at its beginning and within
        ' its length.
        rtbKonfigDevice.SelectionStart = rtbKonfigDevice.Text.IndexOf(":", SelectionStart, SelectionLength) + 1
        rtbKonfigDevice.SelectionLength = SelectionLength - (rtbKonfigDevice.SelectionStart - SelectionStart)

        If frmTerminal.geraeteDatensatz.Length = 4 Then
            If on_off(frmTerminal.geraeteDatensatz(3)) = "ON" Then
                rtbKonfigDevice.SelectedText = "counting impulse"
            Else
                rtbKonfigDevice.SelectedText = "relay"
            End If
        Else
            If on_off(frmTerminal.geraeteDatensatz(2)) = "ON" Then
                rtbKonfigDevice.SelectedText = "counting impulse"
            Else
                rtbKonfigDevice.SelectedText = "relay"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Answer handler for the counter switches. It writes on_off of field 0 into the value part of
    ''' the selected line.
    ''' </summary>
    Private Sub ZaehlerKonfigAuslesen()
        Dim SelectionStart As Integer = rtbKonfigDevice.SelectionStart
        Dim SelectionLength As Integer = rtbKonfigDevice.SelectionLength
        rtbKonfigDevice.SelectionStart = rtbKonfigDevice.Text.IndexOf(":", SelectionStart, SelectionLength) + 1
        rtbKonfigDevice.SelectionLength = SelectionLength - (rtbKonfigDevice.SelectionStart - SelectionStart)
        rtbKonfigDevice.SelectedText = on_off(frmTerminal.geraeteDatensatz(0))
    End Sub

    ''' <summary>
    ''' Answer handler for "zia". It writes "locked" when field 0 is "0" and "???" for any other
    ''' answer.
    ''' </summary>
    Private Sub KonfigZaehlimpulsAus()
        Dim SelectionStart As Integer = rtbKonfigDevice.SelectionStart
        Dim SelectionLength As Integer = rtbKonfigDevice.SelectionLength
        rtbKonfigDevice.SelectionStart = rtbKonfigDevice.Text.IndexOf(":", SelectionStart, SelectionLength) + 1
        rtbKonfigDevice.SelectionLength = SelectionLength - (rtbKonfigDevice.SelectionStart - SelectionStart)
        If frmTerminal.geraeteDatensatz(0) = "0" Then
            rtbKonfigDevice.SelectedText = "locked"
        Else
            rtbKonfigDevice.SelectedText = "???"
        End If
    End Sub

    ''' <summary>
    ''' Answer handler for the medium commands. It finds the line index of the selected medium line
    ''' and overwrites the value after ":" in that line and the three below it. The order is the one
    ''' MediumAuslesen writes: field 2 on the medium line, then density (field 0), C-factor (field
    ''' 1) and table number (field 3).
    ''' </summary>
    Private Sub KonfigEinspielenDichte()
        Dim SelectionStart As Integer
        Dim SelectionLength As Integer
        Dim Counter As Integer

        For Counter = 4 To rtbKonfigDevice.Lines.Length
            If rtbKonfigDevice.Lines(Counter).Contains(rtbKonfigDevice.SelectedText) Then
                Exit For
            End If
        Next
        ' A Counter beyond the last line falls back to 0.
        If Counter > rtbKonfigDevice.Lines.Length - 1 Then Counter = 0
        ' Each of the four steps selects one whole line and then narrows to the text after its
        ' ":", exactly as KonfigEinspielenErgebnis does.
        ZeileAuswaehlen(rtbKonfigDevice.Lines(Counter))
        SelectionStart = rtbKonfigDevice.SelectionStart
        SelectionLength = rtbKonfigDevice.SelectionLength
        rtbKonfigDevice.SelectionStart = rtbKonfigDevice.Text.IndexOf(":", SelectionStart, SelectionLength) + 1
        rtbKonfigDevice.SelectionLength = SelectionLength - (rtbKonfigDevice.SelectionStart - SelectionStart)
        rtbKonfigDevice.SelectedText = frmTerminal.geraeteDatensatz(2)
        '--------------------------------------------------------------------------------------------------------

        ZeileAuswaehlen(rtbKonfigDevice.Lines(Counter + 1))
        SelectionStart = rtbKonfigDevice.SelectionStart
        SelectionLength = rtbKonfigDevice.SelectionLength
        rtbKonfigDevice.SelectionStart = rtbKonfigDevice.Text.IndexOf(":", SelectionStart, SelectionLength) + 1
        rtbKonfigDevice.SelectionLength = SelectionLength - (rtbKonfigDevice.SelectionStart - SelectionStart)
        rtbKonfigDevice.SelectedText = frmTerminal.geraeteDatensatz(0)

        ZeileAuswaehlen(rtbKonfigDevice.Lines(Counter + 2))
        SelectionStart = rtbKonfigDevice.SelectionStart
        SelectionLength = rtbKonfigDevice.SelectionLength
        rtbKonfigDevice.SelectionStart = rtbKonfigDevice.Text.IndexOf(":", SelectionStart, SelectionLength) + 1
        rtbKonfigDevice.SelectionLength = SelectionLength - (rtbKonfigDevice.SelectionStart - SelectionStart)
        rtbKonfigDevice.SelectedText = frmTerminal.geraeteDatensatz(1)

        ZeileAuswaehlen(rtbKonfigDevice.Lines(Counter + 3))
        SelectionStart = rtbKonfigDevice.SelectionStart
        SelectionLength = rtbKonfigDevice.SelectionLength
        rtbKonfigDevice.SelectionStart = rtbKonfigDevice.Text.IndexOf(":", SelectionStart, SelectionLength) + 1
        rtbKonfigDevice.SelectionLength = SelectionLength - (rtbKonfigDevice.SelectionStart - SelectionStart)
        rtbKonfigDevice.SelectedText = frmTerminal.geraeteDatensatz(3)

    End Sub

    ''' <summary>
    ''' Selects the first place of the line in the device pane, as the callbacks expect. Mono's
    ''' RichTextBox.Find returns the place without selecting it.
    ''' </summary>
    Private Sub ZeileAuswaehlen(ByVal zeile As String)
        ' Find returns the first occurrence, so when two device lines have the same text the
        ' earlier one is selected.
        rtbKonfigDevice.Select(rtbKonfigDevice.Find(zeile), zeile.Length)
    End Sub

    ''' <summary>
    ''' Default answer handler for a single value: answer field 0 replaces the value part of the
    ''' line selected before the send.
    ''' </summary>
    Private Sub KonfigEinspielenErgebnis()
        Dim SelectionStart As Integer = rtbKonfigDevice.SelectionStart
        Dim SelectionLength As Integer = rtbKonfigDevice.SelectionLength
        ' The selection from ZeileAuswaehlen covers the whole line and is narrowed to the part
        ' after its first ":". For example, start 100, length 33 and ":" at 127 give start 128 and length 33
        ' - 28 = 5, still ending at 133.
        rtbKonfigDevice.SelectionStart = rtbKonfigDevice.Text.IndexOf(":", SelectionStart, SelectionLength) + 1
        rtbKonfigDevice.SelectionLength = SelectionLength - (rtbKonfigDevice.SelectionStart - SelectionStart)
        rtbKonfigDevice.SelectedText = frmTerminal.geraeteDatensatz(0)
    End Sub
    ''' <summary>
    ''' Answer handler for "a#": field 1 equal to "0" means "0 to 20 mA" and anything else "4 to 20
    ''' mA", the same mapping AnalogAuslesen uses for the read-out.
    ''' </summary>
    Private Sub KonfigEinspielenAnalogbereich()

        Dim SelectionStart As Integer = rtbKonfigDevice.SelectionStart
        Dim SelectionLength As Integer = rtbKonfigDevice.SelectionLength
        Dim sel As String
        If frmTerminal.geraeteDatensatz(1) = "0" Then
            sel = "0 to 20 mA"
        Else
            sel = "4 to 20 mA"
        End If
        rtbKonfigDevice.SelectionStart = rtbKonfigDevice.Text.IndexOf(":", SelectionStart, SelectionLength) + 1
        rtbKonfigDevice.SelectionLength = SelectionLength - (rtbKonfigDevice.SelectionStart - SelectionStart)
        rtbKonfigDevice.SelectedText = sel
    End Sub
#End Region

#Region "Auslesen"
    ''' <summary>
    ''' Rebuilds the device text from scratch. For each parameter it appends a numbered label ending
    ''' in ":", then sends a query whose handler appends the answer and a line break. The fixed
    ''' order and the Str/Format numbering produce the layout that the upload's Case numbers and
    ''' Device_File_Compare expect.
    ''' </summary>
    Private Sub KonfigurationAuslesen()
        Dim lfdNummer As Integer = 1
        ' Fresh single-slot command and handler arrays, as in the upload.
        ReDim frmTerminal.befehl(0)
        ReDim frmTerminal.verarbeitung(0)

        If Not frmTerminal.isKommunikationGestartet Then
            MessageBox.Show("The device configuration can NOT be read out." + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
                "The communication with the device is stopped.", "PELSARIA Terminal", _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf frmTerminal.geraeteTyp <= frmTerminal.TYP.erkannt Then
            MessageBox.Show("The device configuration can NOT be read out." + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
                "No device of the type 586a, 587a, 590 oder 591 was detected.", "PELSARIA Terminal", _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            isBusy = True
            btnKonfigAuslesen.Enabled = False
            btnKonfigEinspielen.Enabled = False
            btnKonfigLaden.Enabled = False
            btnKonfigSpeichern.Enabled = False
            mnuFensterZu.Enabled = False
            rtbKonfigDevice.Text = ""
            rtbKonfigDevice.SelectionColor = Color.Black
            ' Header: the date line, a "   ~" placeholder for the file name, a blank line, then "
            ' 1. device" waiting for the version answer. Str(1) gives " 1", so the dot is at index
            ' 2.
            rtbKonfigDevice.Text = rtbKonfigDevice.Text + "date: " + Format(Now(), "Medium Date") + Chr(13) + Chr(10) + "   ~" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + Str(lfdNummer) + ". " + "device".PadRight(22) + ":"


            ' VersionAuslesen handles the answer to "?": it completes the device line and fills
            ' the placeholder.
            frmTerminal.befehl(0) = "?"
            frmTerminal.verarbeitung(0) = AddressOf VersionAuslesen
            frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

            While Not frmTerminal.isLeitungFrei
                Application.DoEvents()
            End While

            lfdNummer = lfdNummer + 1
            ' Address and baud rate are taken from frmTerminal fields and not queried from the
            ' device.
            rtbKonfigDevice.Text = rtbKonfigDevice.Text + Str(lfdNummer) + ". " + "address".PadRight(22) + ":" + frmTerminal.adresse + Chr(13) + Chr(10)
            lfdNummer = lfdNummer + 1
            rtbKonfigDevice.Text = rtbKonfigDevice.Text + Str(lfdNummer) + ". " + "baudrate".PadRight(22) + ":" + frmTerminal.baudrate + Chr(13) + Chr(10)
            lfdNummer = lfdNummer + 1
            ' The label is written before sending, and the handler completes the line with the
            ' answer and a line break.
            rtbKonfigDevice.Text = rtbKonfigDevice.Text + Str(lfdNummer) + ". " + "language".PadRight(22) + ":"

            frmTerminal.befehl(0) = "y?"
            frmTerminal.verarbeitung(0) = AddressOf KonfigAuslesen
            frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

            While Not frmTerminal.isLeitungFrei
                Application.DoEvents()
            End While

            lfdNummer = lfdNummer + 1
            rtbKonfigDevice.Text = rtbKonfigDevice.Text & Str(lfdNummer) & ". " & "tube diameter".PadRight(22) & ":"
            frmTerminal.befehl(0) = "x?"
            frmTerminal.verarbeitung(0) = AddressOf KonfigAuslesen
            frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

            While Not frmTerminal.isLeitungFrei
                Application.DoEvents()
            End While

            lfdNummer = lfdNummer + 1
            rtbKonfigDevice.Text = rtbKonfigDevice.Text & Str(lfdNummer) & ". " & "sensor area".PadRight(22) & ":"
            frmTerminal.befehl(0) = "f?"
            frmTerminal.verarbeitung(0) = AddressOf KonfigAuslesen
            frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

            While Not frmTerminal.isLeitungFrei
                Application.DoEvents()
            End While

            lfdNummer = lfdNummer + 1
            ' MediumAuslesen adds the medium plus three indented lines, which the upload's Case 7
            ' reads at i+1 to i+3.
            rtbKonfigDevice.Text = rtbKonfigDevice.Text & Str(lfdNummer) & ". " & "medium".PadRight(22) & ":"
            frmTerminal.befehl(0) = "d?"
            frmTerminal.verarbeitung(0) = AddressOf MediumAuslesen
            frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

            While Not frmTerminal.isLeitungFrei
                Application.DoEvents()
            End While

            lfdNummer = lfdNummer + 1
            rtbKonfigDevice.Text = rtbKonfigDevice.Text & Str(lfdNummer) & ". " & "correction factor".PadRight(22) & ":"
            frmTerminal.befehl(0) = "k?"
            frmTerminal.verarbeitung(0) = AddressOf KonfigAuslesen
            frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

            While Not frmTerminal.isLeitungFrei
                Application.DoEvents()
            End While

            lfdNummer = lfdNummer + 1
            rtbKonfigDevice.Text = rtbKonfigDevice.Text & Str(lfdNummer) & ". " & "mean value".PadRight(22) & ":"
            frmTerminal.befehl(0) = "i?"
            frmTerminal.verarbeitung(0) = AddressOf KonfigAuslesen
            frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

            While Not frmTerminal.isLeitungFrei
                Application.DoEvents()
            End While

            lfdNummer = lfdNummer + 1
            ' From 10 on, Format(n, "#") gives "10" with no leading space, keeping the dot at
            ' index 2.
            rtbKonfigDevice.Text = rtbKonfigDevice.Text & Format(lfdNummer, "#") & ". " & "analog range".PadRight(22) & ":"
            frmTerminal.befehl(0) = "a?"
            ' AnalogAuslesen adds the indented "upper range value" line that Case 10 of the upload
            ' reads at i+1.
            frmTerminal.verarbeitung(0) = AddressOf AnalogAuslesen
            frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

            While Not frmTerminal.isLeitungFrei
                Application.DoEvents()
            End While

            lfdNummer = lfdNummer + 1
            rtbKonfigDevice.Text = rtbKonfigDevice.Text & Format(lfdNummer, "#") & ". " & "relay".PadRight(22) & ":"
            frmTerminal.befehl(0) = "r?"
            frmTerminal.verarbeitung(0) = AddressOf SchaltkontaktAuslesen
            frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

            While Not frmTerminal.isLeitungFrei
                Application.DoEvents()
            End While

            lfdNummer = lfdNummer + 1
            rtbKonfigDevice.Text = rtbKonfigDevice.Text & Format(lfdNummer, "#") & ". " & "counting impulse".PadRight(22) & ":"
            frmTerminal.befehl(0) = "zi?"
            frmTerminal.verarbeitung(0) = AddressOf KonfigAuslesen
            frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

            While Not frmTerminal.isLeitungFrei
                Application.DoEvents()
            End While

            lfdNummer = lfdNummer + 1
            rtbKonfigDevice.Text = rtbKonfigDevice.Text & Format(lfdNummer, "#") & ". " & "min. qty. suppresion".PadRight(22) & ":"
            frmTerminal.befehl(0) = "u?"
            frmTerminal.verarbeitung(0) = AddressOf KonfigAuslesen
            frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

            While Not frmTerminal.isLeitungFrei
                Application.DoEvents()
            End While

            lfdNummer = lfdNummer + 1
            rtbKonfigDevice.Text = rtbKonfigDevice.Text & Format(lfdNummer, "#") & ". " & "offset".PadRight(22) & ":"
            frmTerminal.befehl(0) = "o?"
            frmTerminal.verarbeitung(0) = AddressOf KonfigAuslesen
            frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

            While Not frmTerminal.isLeitungFrei
                Application.DoEvents()
            End While

            lfdNummer = lfdNummer + 1
            ' ZaehlerAuslesen adds three indented lines under this one, the lines Case 15 of the
            ' upload walks through.
            rtbKonfigDevice.Text = rtbKonfigDevice.Text & Format(lfdNummer, "#") & ". " & "norm volume counter".PadRight(22) & ":"
            frmTerminal.befehl(0) = "z?"
            frmTerminal.verarbeitung(0) = AddressOf ZaehlerAuslesen
            frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

            While Not frmTerminal.isLeitungFrei
                Application.DoEvents()
            End While

            lfdNummer = lfdNummer + 1
            ' The counter readings are not numbered, so the upload treats these lines as Case Else
            ' and does not send them.
            rtbKonfigDevice.Text += Chr(13) + Chr(10) + "    ----- counter values ".PadRight(40, "-"c) + Chr(13) + Chr(10) + Chr(13) + Chr(10)
            rtbKonfigDevice.Text += "    " & "norm volume counter".PadRight(22) & ":"
            frmTerminal.befehl(0) = "n?"
            ' All three counter readings use ZaehlerStandAuslesen, which appends either field 2 or
            ' "not usable".
            frmTerminal.verarbeitung(0) = AddressOf ZaehlerStandAuslesen
            frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

            While Not frmTerminal.isLeitungFrei
                Application.DoEvents()
            End While

            lfdNummer = lfdNummer + 1
            rtbKonfigDevice.Text += "    " & "operat. volume counter".PadRight(22) & ":"
            frmTerminal.befehl(0) = "b?"
            frmTerminal.verarbeitung(0) = AddressOf ZaehlerStandAuslesen
            frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

            While Not frmTerminal.isLeitungFrei
                Application.DoEvents()
            End While

            lfdNummer = lfdNummer + 1
            rtbKonfigDevice.Text = rtbKonfigDevice.Text + "    " & "mass flow counter".PadRight(22) & ":"
            frmTerminal.befehl(0) = "m?"
            frmTerminal.verarbeitung(0) = AddressOf ZaehlerStandAuslesen
            frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

            While Not frmTerminal.isLeitungFrei
                Application.DoEvents()
            End While

            lfdNummer = lfdNummer + 1


        End If
        ' Also reached after both refusal messages, so the controls are always re-enabled.
        isBusy = False
        btnKonfigAuslesen.Enabled = True
        btnKonfigEinspielen.Enabled = True
        btnKonfigLaden.Enabled = True
        btnKonfigSpeichern.Enabled = True
        mnuFensterZu.Enabled = True
    End Sub

    ''' <summary>
    ''' Appends answer field 0 and a line break, completing the label written just before the send.
    ''' </summary>
    Private Sub KonfigAuslesen()
        rtbKonfigDevice.Text = rtbKonfigDevice.Text & frmTerminal.geraeteDatensatz(0) & Chr(13) & Chr(10)
    End Sub

    ''' <summary>
    ''' For a field 1 of "ABC.123" the file name becomes "ABC", everything before the last dot. A
    ''' field with no dot makes LastIndexOf −1 and Substring throws.
    ''' </summary>
    Private Sub VersionAuslesen()
        CfgFileName = frmTerminal.geraeteDatensatz(1).Substring(0, frmTerminal.geraeteDatensatz(1).LastIndexOf("."))
        rtbKonfigDevice.Text = rtbKonfigDevice.Text & frmTerminal.geraeteDatensatz(0) & Chr(13) & Chr(10)
        ' The name is inserted after the first "~", and then every "~" becomes a space. "   ~"
        ' becomes "    ABC".
        rtbKonfigDevice.Text = rtbKonfigDevice.Text.Insert(rtbKonfigDevice.Text.IndexOf("~") + 1, CfgFileName)
        rtbKonfigDevice.Text = rtbKonfigDevice.Text.Replace("~", " ")

    End Sub
    ''' <summary>
    ''' Writes field 2 on the medium line, then density (field 0), C-factor (field 1) and
    ''' media-table number (field 3) on indented lines. KonfigEinspielenDichte uses the same order.
    ''' </summary>
    Private Sub MediumAuslesen()
        rtbKonfigDevice.Text = rtbKonfigDevice.Text + frmTerminal.geraeteDatensatz(2) + Chr(13) + Chr(10) + _
            "    " + "density".PadRight(22) + ":" + frmTerminal.geraeteDatensatz(0) + Chr(13) + Chr(10) + _
                        "    " + "C-faktor".PadRight(22) + ":" + frmTerminal.geraeteDatensatz(1) + Chr(13) + Chr(10) + _
                        "    " + "Nr. in media table".PadRight(22) + ":" + frmTerminal.geraeteDatensatz(3) + Chr(13) + Chr(10)
    End Sub
    ''' <summary>
    ''' Field 1 "0" shows "0 to 20 mA" and any other value "4 to 20 mA". Field 0 goes on an indented
    ''' "upper range value" line.
    ''' </summary>
    Private Sub AnalogAuslesen()
        Dim sel As String
        If frmTerminal.geraeteDatensatz(1) = "0" Then
            sel = "0 to 20 mA"
        Else
            sel = "4 to 20 mA"
        End If
        rtbKonfigDevice.Text = rtbKonfigDevice.Text & sel & Chr(13) & Chr(10) & "    " & "upper range value".PadRight(22) & ":" & frmTerminal.geraeteDatensatz(0) & Chr(13) & Chr(10)
    End Sub
    ''' <summary>
    ''' Field 0 without a "." after its first character is shown alone. Otherwise fields 0 and 1 are
    ''' joined with "\", so "1.5" and "2.0" give "1.5\2.0".
    ''' </summary>
    Private Sub SchaltkontaktAuslesen()
        Dim schalterzustand As String
        If frmTerminal.geraeteDatensatz(0).IndexOf(".") < 1 Then
            schalterzustand = frmTerminal.geraeteDatensatz(0)
        Else
            schalterzustand = frmTerminal.geraeteDatensatz(0) & "\" & frmTerminal.geraeteDatensatz(1)
        End If
        rtbKonfigDevice.Text = rtbKonfigDevice.Text & schalterzustand & Chr(13) & Chr(10)
    End Sub
    ''' <summary>
    ''' A four-field answer shows every switch as ON or OFF. Any other answer marks the operating
    ''' volume counter "not usable" and shows the relay as "counting impulse" or "relay" from field
    ''' 2. Exceptions are caught and dropped, so a short answer ends the text at the point already
    ''' written, with no message.
    ''' </summary>
    Private Sub ZaehlerAuslesen()
        Try
            If frmTerminal.geraeteDatensatz.Length = 4 Then
                'für PELSARIA-586b
                rtbKonfigDevice.Text = rtbKonfigDevice.Text & on_off(frmTerminal.geraeteDatensatz(0)) & Chr(13) & Chr(10) & _
                "    " & "operat. volume counter".PadRight(22) & ":" & on_off(frmTerminal.geraeteDatensatz(1)) & Chr(13) & Chr(10) & _
                "    " & "mass flow counter".PadRight(22) & ":" & on_off(frmTerminal.geraeteDatensatz(2)) & Chr(13) & Chr(10) & _
                    "    " & "relay".PadRight(22) & ":" & on_off(frmTerminal.geraeteDatensatz(3)) & Chr(13) & Chr(10)
            Else
                'für PELSARIA-586a
                rtbKonfigDevice.Text = rtbKonfigDevice.Text & on_off(frmTerminal.geraeteDatensatz(0)) & Chr(13) & Chr(10) & _
                "    " & "operat. volume counter".PadRight(22) & ":not usable" & Chr(13) & Chr(10) & _
                "    " & "mass flow counter".PadRight(22) & ":" & on_off(frmTerminal.geraeteDatensatz(1)) & Chr(13) & Chr(10) & _
                    "    " & "relay".PadRight(22) & ":"
                If on_off(frmTerminal.geraeteDatensatz(2)) = "ON" Then
                    rtbKonfigDevice.Text = rtbKonfigDevice.Text + "counting impulse" & Chr(13) & Chr(10)
                Else
                    rtbKonfigDevice.Text = rtbKonfigDevice.Text + "relay" & Chr(13) & Chr(10)

                End If

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A field 0 with a "." after its first character means a reading is present, and field 2 is
    ''' written. Otherwise "not usable" is written.
    ''' </summary>
    Private Sub ZaehlerStandAuslesen()
        If frmTerminal.geraeteDatensatz(0).IndexOf(".") > 0 Then
            rtbKonfigDevice.Text = rtbKonfigDevice.Text & frmTerminal.geraeteDatensatz(2) & Chr(13) & Chr(10)
        Else
            rtbKonfigDevice.Text = rtbKonfigDevice.Text + "not usable" + Chr(13) + Chr(10)
        End If
    End Sub
    ''' <summary>
    ''' A value containing "Implement" gives "not usable", exactly "1" gives "ON", and every other
    ''' value, including "0", gives "OFF".
    ''' </summary>
    Private Function on_off(ByVal wert As String) As String
        If wert Like "*Implement*" Then
            on_off = "not usable"
        Else
            If wert = "1" Then
                on_off = "ON"
            Else
                on_off = "OFF"
            End If
        End If
    End Function

#End Region

#End Region

#Region "Buttons"
    Private Sub btnKonfigAuslesen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKonfigAuslesen.Click
        KonfigurationAuslesen()
        ' The file lines are recoloured after every read-out, so the colours always refer to the
        ' current device text.
        Device_File_Compare()
    End Sub

    Private Sub btnKonfigEinspielen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKonfigEinspielen.Click
        KonfigurationEinspielen()
    End Sub

    ''' <summary>
    ''' Loads a file into the file text box one line at a time, then compares it with the device
    ''' text.
    ''' </summary>
    Private Sub btnKonfigLaden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKonfigLaden.Click
        Dim antwort As DialogResult

        With opdOpenCfgFile
            .Title = "loading calibration table"
            .Filter = "cfg files (*.cfg)|*.CFG|All files (*.*)|*.*"
            ' The dialog opens in the user's personal documents folder.
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

            antwort = .ShowDialog
        End With

        If antwort = DialogResult.OK Then

            Dim fs As New FileStream(opdOpenCfgFile.FileName, FileMode.Open, FileAccess.Read)
            Dim sr As New StreamReader(fs)
            Try
                'Laden der DateN
                rtbKonfigFile.Text = ""
                While sr.Peek >= 0
                    ' Every line is padded to 52 characters. This lets Device_File_Compare select
                    ' 51 characters and the upload take the first four without going past the
                    ' line.
                    rtbKonfigFile.Text = rtbKonfigFile.Text + sr.ReadLine.PadRight(52) + Chr(13) + Chr(10)
                End While

            Catch ex As Exception
                ' On a read error the file text box is emptied, so no partly loaded file can be
                ' uploaded.
                rtbKonfigFile.Text = ""
                MessageBox.Show("Error by loading the configuration files" + Chr(13) + Chr(10) + _
                            "or the design of the dates is NOT correct.", "PELSARIA Terminal", MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
            End Try
            sr.Close()

            ' The comparison runs even after an error. With an empty file text box it does
            ' nothing.
            Device_File_Compare()
        End If
    End Sub

    ''' <summary>
    ''' Writes the device text to a file line by line, without padding, and shows the same lines
    ''' padded in the file text box.
    ''' </summary>
    Private Sub btnKonfigSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKonfigSpeichern.Click
        Dim antwort As DialogResult

        With svdSaveCfgFile
            .Title = "Save Configuration"
            ' The default name is the one VersionAuslesen took from the device during the last
            ' read-out.
            .FileName = CfgFileName + ".cfg"
            .InitialDirectory = Environment.CurrentDirectory
            .Filter = "PELSARIA-586 Tabellen (*.cfg)|"
            antwort = .ShowDialog
        End With

        If antwort = DialogResult.OK Then
            ' FileMode.Create replaces an existing file of the same name.
            Dim fs As New FileStream(svdSaveCfgFile.FileName, FileMode.Create)
            Dim sw As New StreamWriter(fs)
            ' After saving, the file text box holds exactly what was written. The comparison is
            ' not rerun here.
            rtbKonfigFile.Text = ""
            For i As Integer = 0 To rtbKonfigDevice.Lines.Length - 1 Step 1
                sw.WriteLine(rtbKonfigDevice.Lines(i))
                rtbKonfigFile.Text += rtbKonfigDevice.Lines(i).PadRight(52) + Chr(13) + Chr(10)
            Next
            sw.Close()
        End If
    End Sub

#End Region

#Region "vergleiche Dev und Datei"
    ''' <summary>
    ''' Colours each file line light green when it matches the device line with the same index and
    ''' light coral when it does not. File lines with no device line at their index keep their
    ''' colour.
    ''' </summary>
    Private Sub Device_File_Compare()
        If rtbKonfigFile.Lines.Length > 0 And rtbKonfigDevice.Lines.Length > 0 Then
            Dim indexStart As Integer
            Dim indexPosition As Integer
            For x As Integer = 0 To rtbKonfigFile.Lines.Length - 1 Step 1
                ' indexStart moves past each coloured line, so repeated identical lines are found
                ' at successive positions instead of all at the first one.
                indexPosition = rtbKonfigFile.Text.IndexOf(rtbKonfigFile.Lines(x), indexStart)
                ' 51 characters cover the line's text without its line break, which the padding to
                ' 52 on loading allows for.
                rtbKonfigFile.Select(indexPosition, 51)


                'bedingung immer, dass die textDevice und die textFile gleich sein muss
                '-Schleife durch die File und herausfinden, in welcher Zeile der Parameter ist
                'danach schauen ob es FileParameter + ":" uebereinstimmt mit DevicePrameter + ":"
                '-- files bewerten und bleibt der returnWert true, dann datei gruen anmalen, sonst rot
                If rtbKonfigFile.Lines(x).Length > 0 And rtbKonfigDevice.Lines.Length > x Then

                    ' indexStart advances only for lines that are compared.
                    indexStart = indexPosition + rtbKonfigFile.Lines(x).Length


                    ' A device line without ":" is compared as a whole after trimming.
                    If Not rtbKonfigDevice.Lines(x).IndexOf(":") > 0 Then
                        If rtbKonfigFile.Lines(x).Contains(rtbKonfigDevice.Lines(x).Trim) Then
                            rtbKonfigFile.SelectionBackColor = Color.LightGreen
                        Else
                            rtbKonfigFile.SelectionBackColor = Color.LightCoral
                        End If
                    Else
                        ' Otherwise the device text from ":" on is searched for, with the ":"
                        ' included. For "…mean value   :10" the file line must contain ":10".
                        If rtbKonfigFile.Lines(x).Contains(rtbKonfigDevice.Lines(x).Substring(rtbKonfigDevice.Lines(x).IndexOf(":")).Trim) Then
                            rtbKonfigFile.SelectionBackColor = Color.LightGreen
                        Else
                            rtbKonfigFile.SelectionBackColor = Color.LightCoral
                        End If
                    End If
                End If
            Next
        End If
    End Sub

#End Region

#Region "Sonstiges"

    Private Sub rtbMeldungen_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtbMeldungen.TextChanged

    End Sub
#End Region

End Class
