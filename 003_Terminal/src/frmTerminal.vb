' Drives a measuring device over a serial line from a Windows form: it mirrors the device's
' four-line display, sends keypad commands, and logs flow, mass, temperature and velocity readings
' to a CSV file. Every request goes through one queue, sendeBuffer, which SendeBufferSchreiben
' fills from the parallel arrays befehl and verarbeitung. SendeBufferLesen sends the head of the
' queue when the line is free, and each reply or tmrEmpfangsAbbruch timeout ends in
' AntwortBehandlung, which parses the reply into geraeteDatensatz and invokes the callback queued
' with that command. When the queue runs empty, tmrDisplaySenden keeps polling the display, or
' repeats the type query while no device is known. The nested Logger class counts down the logging
' interval on tmrSekundenTakt and queues a batch of readings whose four callbacks together write
' one CSV row, while port, baud rate, address and interval are kept in an ini file under the
' user's application data folder.
Imports System.ComponentModel
Public Class frmTerminal

    ''' <summary>
    ''' Set in the constructor; the nested Logger class reaches the form's controls and methods only
    ''' through this reference, so it must be set before any Logger runs.
    ''' </summary>
    Public Shared frmTerminalInst As frmTerminal
    ''' <summary>
    ''' Folder for UserData.ini; the major, minor and build numbers are joined without separators
    ''' (version 1.2.3 gives the suffix 123), so each program version keeps its own settings.
    ''' </summary>
    Friend IniVerzeichnis As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\brivevia.de\PELSARIA Terminal " & My.Application.Info.Version.Major & My.Application.Info.Version.Minor & My.Application.Info.Version.Build

#Region " Konstanten "

    ''' <summary>
    ''' Ports 1 to 16 are offered; OberflaecheFuellen builds the port items from this count.
    ''' </summary>
    Private Const PCpORTmAX As Byte = 16 'Maximale Anzahl Comports
    Private Const PCpORTdEFAULT As Byte = 1 'Standard Comports
    ''' <summary>
    ''' Comma-separated list that is split into the baud rate items; each entry must parse as an
    ''' integer, because the timer intervals and the minimum log interval divide by it.
    ''' </summary>
    Private Const PCbAUDRATE As String = "1200,2400,4800,9600,19200" 'Baudraten
    Private Const PCbAUDRATEdEFAULT As String = "9600" 'Standard Baudrate
    ''' <summary>
    ''' Addresses run from 0 to 99 and are shown, stored and sent as two digits, formatted with
    ''' "00".
    ''' </summary>
    Private Const GERAETaDRESSEmAX As Byte = 99 'Max Anzahl Geräte
    Private Const GERAETaDRESSEdEFAULT As Byte = 0 'Standardadresse
    ''' <summary>
    ''' Default log interval of 0 h 0 min 10 s, kept unless the ini file supplies other values.
    ''' </summary>
    Private Const LOGsTUNDEdEFAULT As Byte = 0 'Standardwert Logger Stunde
    Private Const LOGmINUTEdEFAULT As Byte = 0 'Standardwert Logger Minute
    Private Const LOGsEKUNDEdEFAULT As Byte = 10 'Standardwert Logger Sekunde
    Private Const LOGtRENNzEICHEN As String = ","

#Region "Befehlsdefinitionen"

    ''' <summary>
    ''' Keypad commands, one per terminal button, each sent as a single command string after the
    ''' address.
    ''' </summary>
    Private Const BEFEHLeNTER As String = "p13"
    Private Const BEFEHLlINKS As String = "p179"
    Private Const BEFEHLrECHTS As String = "p180"
    Private Const BEFEHLoBEN As String = "p177"
    Private Const BEFEHLuNTEN As String = "p178"
    Private Const BEFEHLmAL As String = "p42"
    Private Const BEFEHLgETEILT As String = "p47"
    Private Const BEFEHLpLUS As String = "p43"
    Private Const BEFEHLmINUS As String = "p45"
    Private Const BEFEHLfEINS As String = "p144"
    Private Const BEFEHLfSECHS As String = "p149"
    Private Const BEFEHLfZEHN As String = "p153"

#End Region

#Region "Befehl ? Gerätetyp"

    ''' <summary>
    ''' Type query; its reply gives the type text in field 0 and the calibration table in field 1,
    ''' followed by the maxima read in GeraeteTypAntwortVerarbeitung.
    ''' </summary>
    Private Const BEFEHLgERAETEtYP As String = "?"
    Private Const DATENSATZgERAETEtYP As Byte = 0 'Datensatznummer des ? Befehls
    Private Const DATENSATZkALIBRIERtABELLE As Byte = 1 'Datensatznummer der Kalibriernummer
    ''' <summary>
    ''' Like patterns tested in order in GeraeteTypAntwortVerarbeitung; the asterisks let the model
    ''' number appear anywhere in the type text.
    ''' </summary>
    Private Const GERAETEtYP586a As String = "*586a*"
    Private Const GERAETEtYP586b As String = "*586b*"
    Private Const GERAETEtYP587a As String = "*587a*"
    Private Const GERAETEtYP590 As String = "*590*"
    Private Const GERAETEtYP591 As String = "*591*"
    Private Const GERAETEtYP6100 As String = "*6100*"
    Private Const GERAETEtYP6500 As String = "*6500*"
    Private Const GERAETEtYP2000 As String = "*2000*"
    Private Const GERAETEtYP866 As String = "*866*"
    Private Const GERAETEtYPLM586 As String = "*PELSARIA-586*"

#End Region

#Region "Befehl l Abfrage Display"

    ''' <summary>
    ''' Display query; its reply holds the four display lines in fields 0 to 3 and the cursor row,
    ''' column and on flag in fields 4 to 6.
    ''' </summary>
    Private Const BEFEHLdISPLAY As String = "l" 'Befehl für die DisplayInhaltsabfrage
    Private Const DATENSATZzEILE1 As Byte = 0 'Datensatznummer der ersten Zeile
    Private Const DATENSATZcURSORzEILE As Byte = 4 'Datensatznummer der Cursorposition
    Private Const DATENSATZcURSORsPALTE As Byte = 5 'Datensatznummer der Cursorposition
    Private Const DATENSATZcURSORoN As Byte = 6 'Datensatznummer der Cursorposition

#End Region

#Region "Befehl n Volumen und m Masse"

    ''' <summary>
    ''' The volume query uses b for the sf591 type and n for all others; fields 0 and 2 of the reply
    ''' hold flow and quantity, each a value followed by its unit.
    ''' </summary>
    Private Const BEFEHLnORMVOLUMEN As String = "n"
    Private Const BEFEHLbETRIEBSVOLUMEN As String = "b"
    Private Const BEFEHLmASSE As String = "m"
    Private Const DATENSATZsTROM As Byte = 0
    Private Const DATENSATZmENGE As Byte = 2

#End Region

#Region "Befehl s Temperatur"

    Private Const BEFEHLtEMPERATUR As String = "s"
    Private Const DATENSATZtEMPERATUR As Byte = 0

#End Region

#Region "Befehl g Geschwindigkeit"

    Private Const BEFEHLgESCHWINDIGKEIT As String = "g"
    Private Const DATENSATZgESCHWINDIGKEIT As Byte = 0
    Private Const DATENSATZdummy As Byte = 2

#End Region

#End Region

#Region " Datentypen "

    ''' <summary>
    ''' Created in frmTerminal_Load and replaced each time the menus open a dialog;
    ''' AntwortBehandlung reads their Visible property to hold back display polling while either
    ''' dialog is open.
    ''' </summary>
    Friend frmTabelle As frmTabelle
    Friend frmKonfiguration As frmKonfiguration
    Friend HintergrundFarbeSF As Color = Color.FromArgb(0, 157, 167)
    Friend HintergrundFarbeSysC As Color = Color.FromArgb(33, 138, 221)
    Friend HintergrundFarbeTelvino As Color = Color.FromArgb(12, 166, 20)
    ''' <summary>
    ''' Copied from one of the colours above in OberflaecheFuellen, according to the branding chosen
    ''' there, and applied to the form, labels and group boxes.
    ''' </summary>
    Friend HintergrundFarbe As Color
    Friend Grau As Color = Color.FromArgb(200, 200, 200)
    Friend LogColor As Color = Color.LightGray
    Friend FehlerFarbe As Color = Color.LightCoral
    Friend OkFarbe As Color = Color.LightGreen
    ''' <summary>
    ''' Filled from the type query reply in GeraeteTypAntwortVerarbeitung; FW_Version stays "none"
    ''' when the type text has no V or v followed by three characters.
    ''' </summary>
    Friend FW_Version As String
    Friend MaxVolumenStrom As String
    Friend MaxMasseStrom As String
    Friend MaxGeschwindigkeit As String

#Region " Delegaturen "

    ''' <summary>
    ''' Callback run by AntwortBehandlung after the reply to its command has been parsed; it takes
    ''' no arguments and reads the shared fields geraeteTyp, systemFehler and geraeteDatensatz.
    ''' </summary>
    Delegate Sub AntwortVerarbeitung() 'Datentype: Rückfunktion bei Antwort

#End Region

#Region " Aufzählungstypen "

    ''' <summary>
    ''' Logger states; AnpassungOberflaeche enables or hides controls for each of them.
    ''' </summary>
    Enum LOG As Byte 'Logger-Status
        gestartet
        angehalten
        beendet
    End Enum

    ''' <summary>
    ''' Error state parsed from an error reply; the logging methods write its numeric value, so
    ''' fehler2 is logged as "system error 2".
    ''' </summary>
    Enum SfEHLER As Byte 'Geräteinterne Fehler
        fehlerfrei
        fehler1
        fehler2
        fehler3
    End Enum

    ''' <summary>
    ''' The order matters: code compares with &gt; nichtErkannt (any valid reply) and &gt; erkannt
    ''' (a specific model recognised), so new models must be added after erkannt.
    ''' </summary>
    Enum TYP As Byte 'Geräte-Typ
        noComPort
        nichtErkannt
        erkannt
        sf586a
        sf587a
        sf590
        sf591
        sf6100
        sf6500
        sf2000
        jf866
        sf586b
    End Enum

    ''' <summary>
    ''' hoch is 0 and niedrig is 1; the &lt;= comparison in SendeBufferSchreiben relies on this to
    ''' put high-priority batches ahead of waiting low-priority ones.
    ''' </summary>
    Enum PRIORITAET As Byte 'Priorität Befehle
        hoch
        niedrig
    End Enum

#End Region

#Region " Strukturen "

    ''' <summary>
    ''' One queue entry: the command string, the callback to run on its reply, and the priority used
    ''' to place it in the queue.
    ''' </summary>
    Structure SendeParameter 'Lief Sendeparameter
        Dim befehl As String
        Dim verarbeitung As AntwortVerarbeitung
        Dim prioritaet As PRIORITAET
    End Structure

    ''' <summary>
    ''' Unit strings read from the device replies before logging starts; they head the CSV columns
    ''' and follow the values in the log labels.
    ''' </summary>
    Structure MEinheit 'Messeinheit
        Dim volumenStrom As String
        Dim volumenMenge As String
        Dim masseStrom As String
        Dim masseMenge As String
        Dim geschwindigkeit As String
        Dim dummy As String
    End Structure

#End Region

    ''' <summary>
    ''' Holds one logging session: the file name, the units found at its start, and the schedule. It
    ''' has no timer of its own; tmrSekundenTakt_Tick calls SekundenEreignis, which queues a reading
    ''' through the form once the next log time has passed.
    ''' </summary>
    Friend Class Logger 'Logger-Objekt

#Region " Datentypen "

        Private status As LOG = LOG.beendet 'Logger-Status
        Private intervall As Integer 'Zeitintervall in Sekunden
        ''' <summary>
        ''' Advanced by exactly intervall each time a reading is queued, so readings stay on a fixed
        ''' schedule counted from the last start even when a tick comes late.
        ''' </summary>
        Private logZeit As DateTime 'Nächster Logger-Zeitpunkt
        Private dateiName As String 'Name der Logger-Datei
        Private messwertEinheit As MEinheit 'Einheiten der Messungen

#End Region

#Region " Implementierung "

#Region " Konstruktor "

        ''' <summary>
        ''' LogDateiAntwortVerarbeitung3 creates the instance once the unit queries have filled the
        ''' form's file name and units.
        ''' </summary>
        Friend Sub New(ByVal dName As String, ByVal einheit As MEinheit)
            dateiName = dName
            messwertEinheit = einheit
        End Sub

#End Region

#Region "Methoden"
        ''' <summary>
        ''' Reads the interval from the three combo boxes on every call, so a resume after Anhalten
        ''' uses an interval changed during the pause. Example: 0 h, 1 min, 30 s gives 0*3600 + 1*60
        ''' + 30 = 90 seconds.
        ''' </summary>
        Friend Sub Starten()
            With frmTerminalInst
                intervall = CInt(.cboStunde.Text) * 3600 + CInt(.cboMinute.Text) * 60 + CInt(.cboSekunde.Text)
                status = LOG.gestartet
                .AnpassungOberflaeche(status)
            End With
            ' Setting the next log time to now makes the first reading due on the next tick after
            ' a start or resume.
            logZeit = Now
        End Sub

        ''' <summary>
        ''' Only the state changes; the file name and units stay, so Starten continues the same
        ''' file.
        ''' </summary>
        Friend Sub Anhalten()
            status = LOG.angehalten
            frmTerminalInst.AnpassungOberflaeche(status)
        End Sub

        Friend Sub Beenden()
            status = LOG.beendet
            frmTerminalInst.AnpassungOberflaeche(status)
        End Sub

        ''' <summary>
        ''' Runs on each tick of tmrSekundenTakt and does nothing unless the state is gestartet.
        ''' </summary>
        Friend Sub SekundenEreignis()
            If status = LOG.gestartet Then
                If Now > logZeit Then
                    With frmTerminalInst
                        ' Shows the full interval as a clock: a DateTime built from intervall ×
                        ' 10,000,000 ticks of 100 ns each, so 90 seconds shows 00:01:30.
                        .lblTimeToNextLog.Text = Format(New DateTime(intervall * 10000000L), "HH:mm:ss")
                        .lblTimeToNextLog.Refresh()
                        ' The file name and units are copied into the form's fields before
                        ' LoggenSenden, because the reply callbacks that write the row read them
                        ' there.
                        .logDateiName = dateiName
                        .logMesswertEinheit = messwertEinheit
                        .LoggenSenden()
                    End With
                    logZeit = logZeit.AddSeconds(intervall)
                Else
                    ' Shows the time left until the next reading, with one second added, in the
                    ' same clock format.
                    frmTerminalInst.lblTimeToNextLog.Text = Format(New DateTime(logZeit.AddSeconds(1).Subtract(Now).Ticks), "HH:mm:ss")
                End If
            End If
        End Sub

#End Region

#End Region

    End Class

#End Region

#Region " Modulvariablen "

    ''' <summary>
    ''' Serial settings that the SelectedIndexChanged handlers of the combo boxes assign and
    ''' BefehlSenden uses for every command.
    ''' </summary>
    Friend Shared port As Byte
    Friend Shared baudrate As String
    Friend Shared adresse As String
    ''' <summary>
    ''' Staging arrays: a sender fills befehl and verarbeitung with the same length and matching
    ''' indexes, then calls SendeBufferSchreiben, which copies them into sendeBuffer.
    ''' </summary>
    Friend Shared befehl() As String
    ''' <summary>
    ''' Command and callback of the request now on the line; AntwortBehandlung uses the length of
    ''' befehlAktuell to strip the echo and then invokes verarbeitungAktuell.
    ''' </summary>
    Friend Shared befehlAktuell As String
    Friend Shared verarbeitung() As AntwortVerarbeitung
    Friend Shared verarbeitungAktuell As AntwortVerarbeitung
    ''' <summary>
    ''' Pending commands in send order; an empty array has an upper bound of -1, which
    ''' SendeBufferSchreiben tests.
    ''' </summary>
    Friend Shared sendeBuffer() As SendeParameter = {}
    ''' <summary>
    ''' Reply text accumulated across OnComm events; it is cleared each time a command is sent.
    ''' </summary>
    Friend Shared geraeteAntwort As String = ""
    Friend Shared geraeteTyp As TYP = TYP.nichtErkannt
    ''' <summary>
    ''' Backslash-separated fields of the last parsed reply, meaningful only while geraeteTyp is
    ''' above nichtErkannt.
    ''' </summary>
    Friend Shared geraeteDatensatz() As String
    Friend Shared systemFehler As SfEHLER
    ''' <summary>
    ''' False from BefehlSenden until AntwortBehandlung, so only one command is on the line at a
    ''' time and later commands wait in sendeBuffer.
    ''' </summary>
    Friend Shared isLeitungFrei As Boolean = True
    ''' <summary>
    ''' Starts True so the type query sent from frmTerminal_Load goes out; while False, BefehlSenden
    ''' leaves the port alone but still starts the timeout, so the callback runs with no data.
    ''' </summary>
    Friend Shared isKommunikationGestartet As Boolean = True
    ''' <summary>
    ''' Nothing while no log session exists; btnLogStart_Click tests it to choose between resuming a
    ''' session and starting a new file.
    ''' </summary>
    Private logger1 As Logger
    ''' <summary>
    ''' Stream and writer of the CSV file; LoggenAntwortVerarbeitung1 opens them and
    ''' LoggenAntwortVerarbeitung4 closes them, so they stay open across the four callbacks of one
    ''' row.
    ''' </summary>
    Private logDatei As IO.FileStream
    Private logDateiW As IO.StreamWriter
    ''' <summary>
    ''' Set from the save dialog and copied again by Logger.SekundenEreignis before each reading;
    ''' logMesswertEinheit is filled by the unit queries.
    ''' </summary>
    Private logDateiName As String
    Private logMesswertEinheit As MEinheit

#End Region


#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        frmTerminalInst = Me
    End Sub

#End Region


    Private Sub frmTerminal_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub

    ''' <summary>
    ''' Order matters: the combo box items must exist before EinstellungenLaden matches ini values
    ''' against them, and both dialog fields must hold instances before GeraeteTypSenden, because
    ''' AntwortBehandlung reads their Visible property when the first reply arrives.
    ''' </summary>
    Private Sub frmTerminal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' With the en-US culture, Now.ToString in the log rows and the numeric conversions of
        ' combo box text follow en-US formats.
        My.Application.ChangeCulture("en-US")
        My.Application.ChangeUICulture("en-US")
        OberflaecheFuellen()
        EinstellungenLaden()
        ' Each dialog is shown and closed once so that its field holds an instance; the menu
        ' handlers later replace it with a new one.
        frmTabelle = New frmTabelle
        frmTabelle.Show()
        frmTabelle.Close()
        frmKonfiguration = New frmKonfiguration
        frmKonfiguration.Show()
        frmKonfiguration.Close()
        ' First type query; its callback asks once whether communication should be started.
        GeraeteTypSenden()

    End Sub

    ''' <summary>
    ''' Fills labels, menus and combo boxes, and picks the logo, icon and background colour from the
    ''' produktName constant through Like patterns.
    ''' </summary>
    Private Sub OberflaecheFuellen()

        Const produktName As String = "PELSARIA"
        ' Arrays sized from the constants: 16 ports, 100 addresses (0 to 99), 25 hours (0 to 24),
        ' and 60 entries each for minutes and seconds.
        Dim portItems(PCpORTmAX - 1) As String
        Dim adresseItems(GERAETaDRESSEmAX) As String
        Dim stundeItems(24) As String
        Dim minuteItems(59) As String
        Dim sekundeItems(59) As String

        With Me
            frmTerminalInst.Text = "PELSARIA Terminal - Version " & Application.ProductVersion
            ' Each matching Like test overwrites the image, colour and icon set by an earlier one;
            ' every branch except the last also removes mnuVCF from the menu.
            If produktName Like "PELSARIA" Then
                .PictureBox1.Image = My.Resources.PELSARIA_White_Logo_PNG
                HintergrundFarbe = HintergrundFarbeSF
                Icon = My.Resources.pelsaria_icon
                .MainMenu.MenuItems.Remove(mnuVCF)
            End If
            If produktName Like "*brivevia*" Then
                .PictureBox1.Image = My.Resources.brivevia_Logo
                HintergrundFarbe = HintergrundFarbeSF
                Icon = My.Resources.SF_586a
                .MainMenu.MenuItems.Remove(mnuVCF)
            End If
            If produktName Like "*systemC*" Then
                .PictureBox1.Image = My.Resources.SystemC_Logo
                HintergrundFarbe = HintergrundFarbeSysC
                Icon = My.Resources.SF_586a_SystemC
                .MainMenu.MenuItems.Remove(mnuVCF)
            End If
            If produktName Like "*telvino*" Then
                .PictureBox1.Image = My.Resources.lanleto_logo
                ' Moves the logo 120 pixels to the right for this branding.
                Dim position As Point = .PictureBox1.Location
                position.X = position.X + 120
                .PictureBox1.Location = position
                HintergrundFarbe = HintergrundFarbeTelvino
                Icon = My.Resources.Telvino
            End If
            BackColor = HintergrundFarbe
            lblGeraeteTyp.BackColor = HintergrundFarbe
            lblKalibrierTabelle.BackColor = HintergrundFarbe
            lblH.BackColor = HintergrundFarbe
            lblM.BackColor = HintergrundFarbe
            lblS.BackColor = HintergrundFarbe
            prbBefehlsFortschritt.BackColor = SystemColors.Control


            pnlLogAnzeigen.BackColor = LogColor
            lblTimeToNextLog.BackColor = LogColor
            lblNextLogIn.BackColor = LogColor
            lblLastLog.BackColor = LogColor
            lblLogGeschwindigkeit.BackColor = LogColor
            lblLogIntervall.BackColor = LogColor
            lblLogMasseMenge.BackColor = LogColor
            lblLogMasseStrom.BackColor = LogColor
            lblLogTemperatur.BackColor = LogColor
            lblLogVolumenMenge.BackColor = LogColor
            lblLogVolumenStrom.BackColor = LogColor
            lblLogZeit.BackColor = LogColor

            grbTerminal.Text = "TERMINAL"
            grbTerminal.BackColor = HintergrundFarbe
            grbConfiguration.Text = "configuration".ToUpper
            grbConfiguration.BackColor = HintergrundFarbe
            grbLogger.Text = "logger".ToUpper
            grbLogger.BackColor = HintergrundFarbe
            lblPort.Text = "port"
            lblPort.BackColor = HintergrundFarbe
            lblBaudrate.Text = "baudrate"
            lblBaudrate.BackColor = HintergrundFarbe
            lblAdresse.Text = "adress"
            lblAdresse.BackColor = HintergrundFarbe
            lblLogIntervall.Text = "intervall"
            lblLogIntervall.BackColor = HintergrundFarbe


            lblNextLogIn.Text = "next log in:"

            lblLastLog.Text = "last log:"


            mnuPBenden.Text = "e&xit program"
            mnuKStarten.Text = "&start communikation"
            mnuKAnhalten.Text = "sto&p communikation"
            mnuTabelle.Text = "&calibration table"
            mnuKonfiguration.Text = "c&onfiguration"

            ' Port items are the strings "1" to "16": the Byte index plus one, converted to text.
            Dim i1 As Byte
            For i1 = 0 To PCpORTmAX - 1
                portItems(i1) = CType(i1 + 1, String)
            Next
            .cboPort.Items.AddRange(portItems)
            .cboPort.Text = PCpORTdEFAULT

            .cboBaudrate.Items.AddRange(PCbAUDRATE.Split(","c))
            .cboBaudrate.Text = PCbAUDRATEdEFAULT

            Dim i2 As Byte
            For i2 = 0 To GERAETaDRESSEmAX
                ' Two-digit address text, so 7 becomes "07", the form the ini file stores and
                ' BefehlSenden sends.
                adresseItems(i2) = i2.ToString("00")
            Next
            .cboAdresse.Items.AddRange(adresseItems)
            .cboAdresse.Text = GERAETaDRESSEdEFAULT.ToString("00")

            Dim i3 As Byte
            ' Hours include 24; cboStunde_SelectedIndexChanged then locks minutes and seconds at
            ' 0, so the longest interval is exactly 24 hours.
            For i3 = 0 To 24
                stundeItems(i3) = i3
            Next
            .cboStunde.Items.AddRange(stundeItems)
            .cboStunde.Text = LOGsTUNDEdEFAULT

            Dim i4 As Byte
            For i4 = 0 To 60 - 1
                minuteItems(i4) = i4
            Next
            .cboMinute.Items.AddRange(minuteItems)
            .cboMinute.Text = LOGmINUTEdEFAULT

            Dim i5 As Byte
            For i5 = 0 To 60 - 1
                sekundeItems(i5) = i5
            Next
            .cboSekunde.Items.AddRange(sekundeItems)
            .cboSekunde.Text = LOGsEKUNDEdEFAULT

        End With

    End Sub

    ''' <summary>
    ''' Without an ini file, the defaults set in OberflaecheFuellen stay.
    ''' </summary>
    Private Sub EinstellungenLaden()


        If System.IO.File.Exists(IniVerzeichnis & "\UserData.ini") Then UserDataIniLesen()

    End Sub

    ''' <summary>
    ''' Asked after the first type reply. The default button follows the result, so pressing Enter
    ''' starts communication when a device answered and stops it when the port failed or nothing
    ''' answered.
    ''' </summary>
    Friend Sub KommunikationsFrage()

        Dim messageBoxVB As DialogResult
        Dim buttonDefaultButton As MessageBoxDefaultButton
        Dim buttonMessageBoxString As String

        Select Case geraeteTyp
            Case TYP.noComPort
                buttonMessageBoxString = "The COM-port can NOT be opened." & vbCrLf & vbCrLf & "Should the communication be started?"
                buttonDefaultButton = MessageBoxDefaultButton.Button2
            Case TYP.nichtErkannt
                buttonMessageBoxString = "NO device was detected." & vbCrLf & vbCrLf & "Should the communication be started?"
                buttonDefaultButton = MessageBoxDefaultButton.Button2
            Case Else
                buttonMessageBoxString = "A device was detected." & vbCrLf & vbCrLf & "Should the communication be started?"
                buttonDefaultButton = MessageBoxDefaultButton.Button1
        End Select
        messageBoxVB = MessageBox.Show(buttonMessageBoxString, "PELSARIA Terminal", MessageBoxButtons.YesNo, MessageBoxIcon.Question, buttonDefaultButton)

        If messageBoxVB = DialogResult.Yes Then
            ' Starting also sends a new type query through KommunikationStarten.
            KommunikationStarten()
        Else ' Cancel wurde geklickt
            KommunikationAnhalten()
        End If

    End Sub

    ''' <summary>
    ''' Asks before exiting; on Yes it closes the port, saves the settings and stops the application
    ''' at once with End, and on No it cancels the close.
    ''' </summary>
    Private Sub frmTerminal_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim messageBoxVB As DialogResult = MessageBox.Show("Want to exit the program?", "PELSARIA Terminal", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If messageBoxVB = DialogResult.Yes Then
            If comComm.PortOpen Then comComm.PortOpen = False
            UserDataIniSchreiben()
            End
        Else ' Cancel wurde geklickt
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Reads the file that UserDataIniSchreiben writes. After each section header the next three
    ''' lines are read in a fixed order, so only the line order counts and the key names are
    ''' ignored. A value is taken only if it exactly matches a combo box item. If a header is
    ''' missing, ReadLine eventually returns Nothing, the Trim call throws, and the Catch reports
    ''' that the defaults are used.
    ''' </summary>
    Private Sub UserDataIniLesen()

        Try
            Dim myFileStream As New IO.FileStream(IniVerzeichnis & "\UserData.ini", IO.FileMode.Open, IO.FileAccess.Read)
            Dim myStreamReader As New IO.StreamReader(myFileStream)
            Dim iniString As String

            Do Until myStreamReader.ReadLine.Trim(" "c) = "[RS232]"
            Loop
            iniString = IniDateiWert(myStreamReader.ReadLine)
            If cboPort.FindStringExact(iniString) > -1 Then cboPort.Text = iniString
            iniString = IniDateiWert(myStreamReader.ReadLine)
            If cboBaudrate.FindStringExact(iniString) > -1 Then cboBaudrate.Text = iniString
            iniString = IniDateiWert(myStreamReader.ReadLine)
            If cboAdresse.FindStringExact(iniString) > -1 Then cboAdresse.Text = iniString

            Do Until myStreamReader.ReadLine.Trim(" "c) = "[Logger]"
            Loop
            iniString = IniDateiWert(myStreamReader.ReadLine)
            If cboStunde.FindStringExact(iniString) > -1 Then cboStunde.Text = iniString
            iniString = IniDateiWert(myStreamReader.ReadLine)
            If cboMinute.FindStringExact(iniString) > -1 Then cboMinute.Text = iniString
            iniString = IniDateiWert(myStreamReader.ReadLine)
            If cboSekunde.FindStringExact(iniString) > -1 Then cboSekunde.Text = iniString

            myStreamReader.Close()

        Catch e As Exception

            MessageBox.Show("Error by loading the last configuration." & vbCrLf & "The default-configuration is used.", "PELSARIA Terminal", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

    End Sub

    ''' <summary>
    ''' Returns the text after the first colon with spaces trimmed, so "port: 3" gives "3"; without
    ''' a colon IndexOf gives -1 and the whole line is returned trimmed.
    ''' </summary>
    Private Function IniDateiWert(ByVal eintragsZeile As String) As String

        Dim iniString As String

        iniString = eintragsZeile.Substring(eintragsZeile.IndexOf(":") + 1)
        iniString = iniString.Trim(" "c)

        Return iniString

    End Function

    ''' <summary>
    ''' Writes the settings in the order UserDataIniLesen expects: a title line, then [RS232] with
    ''' port, baud rate and address, then [Logger] with hours, minutes and seconds. CreateDirectory
    ''' makes the versioned folder when it does not exist, and FileMode.Create replaces an earlier
    ''' file.
    ''' </summary>
    Private Sub UserDataIniSchreiben()

        Try
            System.IO.Directory.CreateDirectory(IniVerzeichnis)
            Dim myFileStream As New IO.FileStream(IniVerzeichnis & "\UserData.ini", IO.FileMode.Create)
            Dim myStreamWriter As New IO.StreamWriter(myFileStream)

            With myStreamWriter
                .WriteLine(".ini file created by PELSARIA Terminal 586.1.0")
                .WriteLine()

                .WriteLine("[RS232]")
                .WriteLine("port: " & cboPort.Text)
                .WriteLine("baudrate: " & cboBaudrate.Text)
                .WriteLine("adresse: " & cboAdresse.Text)
                .WriteLine()

                .WriteLine("[Logger]")
                .WriteLine("Stunde: " & cboStunde.Text)
                .WriteLine("Minute: " & cboMinute.Text)
                .WriteLine("Sekunde: " & cboSekunde.Text)

                .Close()
            End With

        Catch e As Exception

            MessageBox.Show("The configuration could NOT be saved.", "PELSARIA Terminal", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

    End Sub

    Private Sub mnuPBenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPBenden.Click

        Me.Close()

    End Sub

    Private Sub mnuKAnhalten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKAnhalten.Click

        KommunikationAnhalten()

    End Sub

    Private Sub mnuKStarten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKStarten.Click

        KommunikationStarten()

    End Sub

    Private Sub mnuTabelle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTabelle.Click

        ' A new dialog instance each time; AntwortBehandlung checks this instance's Visible
        ' property, so display polling does not restart while it is open.
        frmTabelle = New frmTabelle
        frmTabelle.ShowDialog()

    End Sub

    Private Sub mnuKonfiguration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKonfiguration.Click

        frmKonfiguration = New frmKonfiguration
        frmKonfiguration.ShowDialog()

    End Sub

    Private Sub mnuVCF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVCF.Click

        frmVCF.ShowDialog()

    End Sub

    ''' <summary>
    ''' Empties the queue before taking the new port; the combo box text is converted to Byte on
    ''' assignment.
    ''' </summary>
    Private Sub cboPort_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPort.SelectedIndexChanged

        SendeBufferLoeschen()
        port = cboPort.Text

    End Sub

    Private Sub cboBaudrate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBaudrate.SelectedIndexChanged

        SendeBufferLoeschen()
        baudrate = cboBaudrate.Text
        ' The reply timeout and the display polling period grow as the baud rate falls. At 9600,
        ' 860000 / 9600 + 280 = 369.58, so the timeout is 370 ms and the polling period 2 × 369.58
        ' = 739 ms; at 1200 they are 997 ms and 1993 ms.
        tmrEmpfangsAbbruch.Interval = CInt(860000 / CInt(cboBaudrate.Text) + 280)
        tmrDisplaySenden.Interval = CInt(2 * (860000 / CInt(cboBaudrate.Text) + 280))
        ' The shortest allowed log interval depends on the baud rate, so it is checked again after
        ' each baud rate change.
        LogIntervallPruefung()

    End Sub

    Private Sub cboAdresse_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAdresse.SelectedIndexChanged

        SendeBufferLoeschen()
        adresse = cboAdresse.Text

    End Sub

    ''' <summary>
    ''' Enables the terminal buttons and sends a type query; display polling resumes from
    ''' AntwortBehandlung once the queue is empty.
    ''' </summary>
    Private Sub KommunikationStarten()

        isKommunikationGestartet = True
        mnuKStarten.Enabled = False
        mnuKAnhalten.Enabled = True
        grbTerminal.Enabled = True
        GeraeteTypSenden()

    End Sub

    ''' <summary>
    ''' Stops display polling and disables the buttons; commands that are still queued run without
    ''' touching the port and time out as having no data.
    ''' </summary>
    Private Sub KommunikationAnhalten()

        tmrDisplaySenden.Stop()
        isKommunikationGestartet = False
        mnuKStarten.Enabled = True
        mnuKAnhalten.Enabled = False
        grbTerminal.Enabled = False

    End Sub

    ''' <summary>
    ''' ReDim with -1 gives an empty array whose GetUpperBound(0) is -1 and whose GetLength(0) is 0.
    ''' </summary>
    Private Sub SendeBufferLoeschen()

        ReDim sendeBuffer(-1)

    End Sub

    ''' <summary>
    ''' Inserts the staged befehl and verarbeitung entries as one block with the given priority,
    ''' then tries to send. The block goes after the last queued entry whose priority is hoch or
    ''' equal to neuePrioritaet, so a low batch goes to the end and a high batch goes after earlier
    ''' high entries but before every waiting low one; the order within each batch is kept.
    ''' </summary>
    Friend Sub SendeBufferSchreiben(ByVal neuePrioritaet As PRIORITAET)

        Dim oneStepBackIndex As Integer
        Dim hinterster As Integer = sendeBuffer.GetUpperBound(0)
        Dim neuerBefehlAnzahl As Integer = befehl.GetLength(0)
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        ' Any command other than the display or type query stops display polling;
        ' AntwortBehandlung starts polling again once the queue is empty.
        If Not (befehl(0) = BEFEHLdISPLAY Or befehl(0) = BEFEHLgERAETEtYP) Then tmrDisplaySenden.Stop()

        ' With an empty queue, the new block becomes the whole queue.
        If hinterster = -1 Then
            hinterster = neuerBefehlAnzahl - 1
            ReDim sendeBuffer(hinterster)
            For i = 0 To hinterster
                sendeBuffer(i).befehl = befehl(i)
                sendeBuffer(i).verarbeitung = verarbeitung(i)
                sendeBuffer(i).prioritaet = neuePrioritaet
            Next
        Else
            ' Scans backwards for the insert position and ends at 0 if no entry qualifies.
            ' Example: with the queue [hoch A, niedrig B, niedrig C] and a hoch batch of three, C
            ' and B fail and A passes, so the index is 1; B and C then move to 4 and 5 and the
            ' batch fills 1 to 3.
            For oneStepBackIndex = hinterster + 1 To 1 Step -1
                If sendeBuffer(oneStepBackIndex - 1).prioritaet <= neuePrioritaet Then Exit For
            Next
            hinterster += neuerBefehlAnzahl
            ReDim Preserve sendeBuffer(hinterster)
            ' Shifts the entries from the insert position onward back by the batch size, starting
            ' at the end so that no entry is overwritten before it has been moved.
            For j = hinterster To oneStepBackIndex + neuerBefehlAnzahl Step -1
                sendeBuffer(j) = sendeBuffer(j - neuerBefehlAnzahl)
            Next
            For k = 0 To neuerBefehlAnzahl - 1
                sendeBuffer(oneStepBackIndex + k).befehl = befehl(k)
                sendeBuffer(oneStepBackIndex + k).verarbeitung = verarbeitung(k)
                sendeBuffer(oneStepBackIndex + k).prioritaet = neuePrioritaet
            Next
        End If

        ' The progress bar shows the number of queued commands and is full when a batch is added;
        ' AntwortBehandlung lowers it as replies come in.
        If hinterster > 0 Then
            prbBefehlsFortschritt.Maximum = hinterster + 1
            prbBefehlsFortschritt.Value = hinterster + 1
        Else
            prbBefehlsFortschritt.Maximum = 1
            prbBefehlsFortschritt.Value = 0
        End If
        prbBefehlsFortschritt.Refresh()

        ' Sends at once only if the line is free; otherwise the head waits until AntwortBehandlung
        ' calls SendeBufferLesen after the current reply.
        SendeBufferLesen()

    End Sub
    ''' <summary>
    ''' Takes the head of the queue as the current command, sends it, and removes it by moving the
    ''' other entries forward. It expects at least one entry, and its callers call it only after
    ''' adding entries or when GetLength is above 0; while a command still awaits its reply, nothing
    ''' happens.
    ''' </summary>
    Private Sub SendeBufferLesen()

        Dim i As Integer
        Dim hinterster As Integer = sendeBuffer.GetUpperBound(0)

        If isLeitungFrei Then
            befehlAktuell = sendeBuffer(0).befehl
            verarbeitungAktuell = sendeBuffer(0).verarbeitung
            BefehlSenden()
            If hinterster = 0 Then
                SendeBufferLoeschen()
            Else
                For i = 0 To hinterster - 1
                    sendeBuffer(i) = sendeBuffer(i + 1)
                Next
                ReDim Preserve sendeBuffer(hinterster - 1)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Reopens the port for each command with the current port and baud rate (no parity, 8 data
    ''' bits, 1 stop bit) and writes ESC, the two-digit address, the command and CR. isLeitungFrei
    ''' is cleared first, so even when the port fails the queue waits for the timeout.
    ''' </summary>
    Private Sub BefehlSenden()

        isLeitungFrei = False

        If isKommunikationGestartet Then

            Try
                If comComm.PortOpen Then comComm.PortOpen = False
                comComm.CommPort = port
                comComm.Settings = baudrate & ",n,8,1"
                comComm.PortOpen = True
                comComm.Output = Chr(27) & adresse & befehlAktuell & Chr(13)

            Catch ex As Exception

                ' Any exception while configuring, opening or writing marks the port as unusable;
                ' AntwortBehandlung keeps this state, so the display reports that the port cannot
                ' be opened.
                geraeteTyp = TYP.noComPort

            End Try

        End If

        ' The timeout starts in every case, so each command ends in AntwortBehandlung, either
        ' through a reply or through AntwortEmpfangenAbbruch.
        tmrEmpfangsAbbruch.Start()
        geraeteAntwort = ""

    End Sub

    ''' <summary>
    ''' Runs on each OnComm event. It reads the waiting bytes one at a time in binary mode and turns
    ''' each byte into the character with the same code (0 to 255). A reply counts as complete when
    ''' the chunk just read contains a CR; more than 100 accumulated characters count as no device.
    ''' </summary>
    Private Sub AntwortEmpfangen(ByVal sender As Object, ByVal e As System.EventArgs) Handles comComm.OnComm

        Dim answerString As String = ""
        Dim answerStringByte As New List(Of Byte)
        Dim i As Integer

        With comComm
            .InputMode = MSCommLib.InputModeConstants.comInputModeBinary
            .InputLen = 1

            While .InBufferCount > 0
                answerStringByte.Add(CType(.Input(0), Byte))
            End While

            For i = 0 To answerStringByte.Count - 1
                answerString &= ChrW(answerStringByte(i))
            Next i
        End With

        geraeteAntwort &= answerString

        If geraeteAntwort.Length > 100 Then
            geraeteTyp = TYP.nichtErkannt
            AntwortBehandlung()
        ElseIf answerString.IndexOf(Chr(13)) > -1 Then
            AntwortBehandlung()
        End If

    End Sub

    ''' <summary>
    ''' Timeout tick: nothing complete arrived in time. A failed port stays noComPort, any other
    ''' state becomes nichtErkannt, and the reply is then handled as empty.
    ''' </summary>
    Private Sub AntwortEmpfangenAbbruch(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrEmpfangsAbbruch.Tick

        If geraeteTyp <> TYP.noComPort Then geraeteTyp = TYP.nichtErkannt
        AntwortBehandlung()

    End Sub

    ''' <summary>
    ''' Ends every command: it stops the timeout, closes the port, frees the line and parses
    ''' geraeteAntwort according to geraeteTyp. It then updates the progress bar and runs the
    ''' command's callback, and afterwards it either sends the next queued command or, when the
    ''' queue is empty, restarts display polling.
    ''' </summary>
    Private Sub AntwortBehandlung()

        Dim doppelpunktPosition As Integer
        tmrEmpfangsAbbruch.Stop()

        If comComm.PortOpen Then comComm.PortOpen = False

        isLeitungFrei = True

        ' A valid reply starts with ESC plus the echoed address. AndAlso keeps the Substring
        ' within range. Anything else counts as no device, unless the port could not be opened,
        ' so callbacks must check geraeteTyp before reading geraeteDatensatz.
        If geraeteTyp <> TYP.noComPort AndAlso Not (geraeteAntwort.Length > adresse.Length AndAlso geraeteAntwort.Substring(0, 1 + adresse.Length) = Chr(27) & adresse) Then geraeteTyp = TYP.nichtErkannt

        Select Case geraeteTyp

            Case TYP.noComPort

                lblGeraeteTyp.Text = ""
                lblKalibrierTabelle.Text = ""
                lblZeile1.Text = "                "
                lblZeile2.Text = "  the COM-port  "
                lblZeile3.Text = "   can not be   "
                lblZeile4.Text = "     opened     "

            Case TYP.nichtErkannt

                lblGeraeteTyp.Text = ""
                lblKalibrierTabelle.Text = ""
                lblZeile1.Text = "                "
                lblZeile2.Text = "                "
                lblZeile3.Text = "     no data    "
                lblZeile4.Text = "                "

            Case Else

                ' Strips ESC and the address, then cuts the reply at its last CR.
                geraeteAntwort = geraeteAntwort.Substring(1 + adresse.Length)
                geraeteAntwort = geraeteAntwort.Substring(0, geraeteAntwort.LastIndexOf(Chr(13)))

                ' A colon within the first two characters marks an error reply, and the text after
                ' it is searched for F1, F2 or F3. Example: "n:F2" has the colon at index 1,
                ' leaves "F2" and sets fehler2.
                doppelpunktPosition = geraeteAntwort.Substring(0, 2).IndexOf(":", 0)
                If doppelpunktPosition > -1 Then 'Fehlermeldung
                    geraeteAntwort = geraeteAntwort.Substring(doppelpunktPosition + 1)
                    If geraeteAntwort Like "*F1*" Then
                        systemFehler = SfEHLER.fehler1
                    ElseIf geraeteAntwort Like "*F2*" Then
                        systemFehler = SfEHLER.fehler2
                    ElseIf geraeteAntwort Like "*F3*" Then
                        systemFehler = SfEHLER.fehler3
                    End If
                Else
                    ' Normal replies echo the command: the two-character prefixes kt, zi and vf
                    ' are removed as such, any other echo by the length of the command sent. Then
                    ' a leading colon is dropped, and a leading a is dropped together with the
                    ' character after it. Example: sending n and receiving "n12.50 m3/h\..."
                    ' leaves "12.50 m3/h\...".
                    If geraeteAntwort.Substring(0, 2) = "kt" Or geraeteAntwort.Substring(0, 2) = "zi" Or geraeteAntwort.Substring(0, 2) = "vf" Then
                        geraeteAntwort = geraeteAntwort.Substring(2)
                    Else
                        geraeteAntwort = geraeteAntwort.Substring(befehlAktuell.Length)
                    End If
                    If geraeteAntwort.Length > 0 AndAlso geraeteAntwort.Substring(0, 1) = ":" Then geraeteAntwort = geraeteAntwort.Substring(1)
                    If geraeteAntwort.Length > 0 AndAlso geraeteAntwort.Substring(0, 1) = "a" Then geraeteAntwort = geraeteAntwort.Substring(2)
                    systemFehler = SfEHLER.fehlerfrei
                End If

                ' The fields are split on backslashes; for an error reply, the remaining error
                ' text is split as well.
                geraeteDatensatz = geraeteAntwort.Split("\"c)

        End Select

        ' The progress bar now shows the number of commands still waiting in the queue.
        prbBefehlsFortschritt.Value = sendeBuffer.GetUpperBound(0) + 1
        prbBefehlsFortschritt.Refresh()

        ' The callback runs before the next command is sent, so it sees the fields of its own
        ' reply, and any commands it queues find the line already free.
        verarbeitungAktuell.Invoke()

        If sendeBuffer.GetLength(0) > 0 Then
            SendeBufferLesen()
        ElseIf Not tmrDisplaySenden.Enabled And isKommunikationGestartet And Not frmKonfiguration.Visible And Not frmTabelle.Visible Then
            tmrDisplaySenden.Start()
            DisplaySenden()
        End If
    End Sub

    ''' <summary>
    ''' Each tick polls the display when a device has answered; otherwise it repeats the type query,
    ''' so a device connected later is found.
    ''' </summary>
    Private Sub tmrDisplaySenden_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDisplaySenden.Tick

        If geraeteTyp > TYP.nichtErkannt Then
            DisplaySenden()
        Else
            GeraeteTypSenden()
        End If

    End Sub

    ''' <summary>
    ''' Display queries are low priority, so they wait behind logging commands.
    ''' </summary>
    Private Sub DisplaySenden()
        ReDim befehl(0)
        ReDim verarbeitung(0)

        befehl(0) = BEFEHLdISPLAY
        verarbeitung(0) = AddressOf DisplayAntwortVerarbeitung

        SendeBufferSchreiben(PRIORITAET.niedrig)
    End Sub

    ''' <summary>
    ''' Turns the display reply into the four labels. Fields 0 to 3 are read as 16-character lines,
    ''' and special codes become printable symbols: 223 becomes °, 252 becomes ³, 253 becomes ², and
    ''' 24 to 27 become arrows. The static cursorOnOff flips on each call, and while the device
    ''' reports the cursor as on, its cell is blanked on every other call, so the cursor blinks at
    ''' the polling rate.
    ''' </summary>
    Private Sub DisplayAntwortVerarbeitung()

        Static cursorOnOff As Boolean
        Dim cursorSpalte, cursorZeile As Byte
        Dim cursorAn As Boolean
        Dim zeile As Short
        Dim spalte As Short
        Dim ascii As Integer
        Dim balken As Integer

        ' Without a valid reply the labels keep the text that AntwortBehandlung has already
        ' written.
        If geraeteTyp > TYP.nichtErkannt Then

            For zeile = 0 To 3
                For spalte = 1 To 16
                    ascii = AscW(Mid(geraeteDatensatz(zeile), spalte, 1))
                    If ascii = 223 Then
                        Mid(geraeteDatensatz(zeile), spalte, 1) = "°"
                    ElseIf ascii = 253 Then
                        Mid(geraeteDatensatz(zeile), spalte, 1) = "²"
                    ElseIf ascii = 252 Then
                        Mid(geraeteDatensatz(zeile), spalte, 1) = "³"
                    ElseIf ascii = 27 Then
                        Mid(geraeteDatensatz(zeile), spalte, 1) = "←"
                    ElseIf ascii = 26 Then
                        Mid(geraeteDatensatz(zeile), spalte, 1) = "→"
                    ElseIf ascii = 24 Then
                        Mid(geraeteDatensatz(zeile), spalte, 1) = "↑"
                    ElseIf ascii = 25 Then
                        Mid(geraeteDatensatz(zeile), spalte, 1) = "↓"
                    End If
                Next
            Next

            zeile = 3
            For spalte = 1 To 16
                If 1 <= Asc(Mid(geraeteDatensatz(zeile), spalte, 1)) And Asc(Mid(geraeteDatensatz(zeile), spalte, 1)) <= 4 Or Asc(Mid(geraeteDatensatz(zeile), spalte, 1)) = 6 Or Asc(Mid(geraeteDatensatz(zeile), spalte, 1)) = 88 Then
                    balken = balken + 1
                End If
            Next
            If balken = 16 Then
                For spalte = 1 To 16
                    ascii = Asc(Mid(geraeteDatensatz(zeile), spalte, 1))
                    If ascii = 6 Then
                        Mid(geraeteDatensatz(zeile), spalte, 1) = "."
                    ElseIf ascii = 1 Then
                        Mid(geraeteDatensatz(zeile), spalte, 1) = "."
                    ElseIf ascii = 2 Then
                        Mid(geraeteDatensatz(zeile), spalte, 1) = "."
                    ElseIf ascii = 3 Then
                        Mid(geraeteDatensatz(zeile), spalte, 1) = "▌"
                    ElseIf ascii = 4 Then
                        Mid(geraeteDatensatz(zeile), spalte, 1) = "▌"
                    ElseIf ascii = 88 Then
                        Mid(geraeteDatensatz(zeile), spalte, 1) = "█"
                    End If
                Next
            End If

            ' Row, column and on flag are converted implicitly from the reply strings; the row is
            ' 1-based, hence the -1 when indexing the line fields.
            cursorZeile = geraeteDatensatz(DATENSATZcURSORzEILE)
            cursorSpalte = geraeteDatensatz(DATENSATZcURSORsPALTE)
            cursorAn = geraeteDatensatz(DATENSATZcURSORoN)

            If cursorAn And cursorOnOff Then
                Mid(geraeteDatensatz(cursorZeile - 1), cursorSpalte, 1) = " "
            End If


            lblZeile1.Text = geraeteDatensatz(DATENSATZzEILE1)
            lblZeile2.Text = geraeteDatensatz(DATENSATZzEILE1 + 1)
            lblZeile3.Text = geraeteDatensatz(DATENSATZzEILE1 + 2)
            lblZeile4.Text = geraeteDatensatz(DATENSATZzEILE1 + 3)

            cursorOnOff = Not cursorOnOff
        End If

    End Sub

#Region " Geräteeigenschaften "

    ''' <summary>
    ''' geraeteTyp is set to erkannt before sending because AntwortBehandlung only ever lowers it;
    ''' otherwise a nichtErkannt or noComPort left over from an earlier failure would make even a
    ''' valid reply count as no data.
    ''' </summary>
    Private Sub GeraeteTypSenden()

        ReDim befehl(0)
        ReDim verarbeitung(0)

        befehl(0) = BEFEHLgERAETEtYP
        verarbeitung(0) = AddressOf GeraeteTypAntwortVerarbeitung

        geraeteTyp = TYP.erkannt

        SendeBufferSchreiben(PRIORITAET.niedrig)

    End Sub

    ''' <summary>
    ''' Shows the type text and calibration table, stores the maxima and firmware text, and maps the
    ''' type text to a TYP value by the first pattern that matches, with 586a tested before 586b. A
    ''' reply that matches no pattern leaves geraeteTyp at erkannt, which allows display polling but
    ''' not logging.
    ''' </summary>
    Private Sub GeraeteTypAntwortVerarbeitung()

        Static isErsteTypAntwort As Boolean = True

        If geraeteTyp > TYP.nichtErkannt Then

            lblGeraeteTyp.Text = geraeteDatensatz(DATENSATZgERAETEtYP)
            lblKalibrierTabelle.Text = geraeteDatensatz(DATENSATZkALIBRIERtABELLE)
            MaxVolumenStrom = geraeteDatensatz(2)
            MaxMasseStrom = geraeteDatensatz(3)
            ' The last field is taken as the maximum velocity, whatever the number of fields.
            MaxGeschwindigkeit = geraeteDatensatz(geraeteDatensatz.Length - 1)

            If geraeteDatensatz(DATENSATZgERAETEtYP) Like GERAETEtYP586a Then
                geraeteTyp = TYP.sf586a
            ElseIf geraeteDatensatz(DATENSATZgERAETEtYP) Like GERAETEtYP587a Then
                geraeteTyp = TYP.sf587a
            ElseIf geraeteDatensatz(DATENSATZgERAETEtYP) Like GERAETEtYP590 Then
                geraeteTyp = TYP.sf590
            ElseIf geraeteDatensatz(DATENSATZgERAETEtYP) Like GERAETEtYP591 Then
                geraeteTyp = TYP.sf591
            ElseIf geraeteDatensatz(DATENSATZgERAETEtYP) Like GERAETEtYP6100 Then
                geraeteTyp = TYP.sf6100
            ElseIf geraeteDatensatz(DATENSATZgERAETEtYP) Like GERAETEtYP6500 Then
                geraeteTyp = TYP.sf6500
            ElseIf geraeteDatensatz(DATENSATZgERAETEtYP) Like GERAETEtYP2000 Then
                geraeteTyp = TYP.sf2000
            ElseIf geraeteDatensatz(DATENSATZgERAETEtYP) Like GERAETEtYP866 Then
                geraeteTyp = TYP.jf866
            ElseIf geraeteDatensatz(DATENSATZgERAETEtYP) Like GERAETEtYP586b Or geraeteDatensatz(DATENSATZgERAETEtYP) Like GERAETEtYPLM586 Then
                geraeteTyp = TYP.sf586b
            End If

            FW_Version = "none"
            ' Takes four characters starting at the first "V" or "v" in the type text, so "...
            ' V2.10" gives "V2.1"; a type text without one keeps "none". A reply with at least
            ' eight fields gives the maxima that replace the ones read above.
            If geraeteDatensatz(DATENSATZgERAETEtYP) Like "*[Vv]???*" Then FW_Version = geraeteDatensatz(DATENSATZgERAETEtYP).Substring(geraeteDatensatz(DATENSATZgERAETEtYP).IndexOfAny("Vv".ToCharArray()), 4)
            If geraeteDatensatz.Length > 7 Then
                MaxGeschwindigkeit = geraeteDatensatz(7)
                MaxVolumenStrom = geraeteDatensatz(2)
                MaxMasseStrom = geraeteDatensatz(4)
            End If

        End If

        ' The static flag makes the question appear only after the first type reply, whether or
        ' not a device answered; later type queries from the timer or KommunikationStarten do not
        ' ask again.
        If isErsteTypAntwort Then
            isErsteTypAntwort = False
            KommunikationsFrage()
        End If

    End Sub

#End Region

#Region " Terminal "

#Region " Tastenbefehle "

    ''' <summary>
    ''' Each keypad button queues its command at low priority; its effect appears through the
    ''' display poll that AntwortBehandlung starts once the queue is empty.
    ''' </summary>
    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click

        ReDim befehl(0)
        ReDim verarbeitung(0)

        befehl(0) = BEFEHLeNTER
        verarbeitung(0) = AddressOf TastaturButtonsAntwortVerarbeitung

        SendeBufferSchreiben(PRIORITAET.niedrig)

    End Sub

    Private Sub btnLinks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLinks.Click

        ReDim befehl(0)
        ReDim verarbeitung(0)

        befehl(0) = BEFEHLlINKS
        verarbeitung(0) = AddressOf TastaturButtonsAntwortVerarbeitung

        SendeBufferSchreiben(PRIORITAET.niedrig)

    End Sub

    Private Sub btnRechts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRechts.Click

        ReDim befehl(0)
        ReDim verarbeitung(0)

        befehl(0) = BEFEHLrECHTS
        verarbeitung(0) = AddressOf TastaturButtonsAntwortVerarbeitung

        SendeBufferSchreiben(PRIORITAET.niedrig)

    End Sub

    Private Sub btnOben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOben.Click

        ReDim befehl(0)
        ReDim verarbeitung(0)

        befehl(0) = BEFEHLoBEN
        verarbeitung(0) = AddressOf TastaturButtonsAntwortVerarbeitung

        SendeBufferSchreiben(PRIORITAET.niedrig)

    End Sub

    Private Sub btnUnten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnten.Click

        ReDim befehl(0)
        ReDim verarbeitung(0)

        befehl(0) = BEFEHLuNTEN
        verarbeitung(0) = AddressOf TastaturButtonsAntwortVerarbeitung

        SendeBufferSchreiben(PRIORITAET.niedrig)

    End Sub

    Private Sub btnMal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMal.Click

        ReDim befehl(0)
        ReDim verarbeitung(0)

        befehl(0) = BEFEHLmAL
        verarbeitung(0) = AddressOf TastaturButtonsAntwortVerarbeitung

        SendeBufferSchreiben(PRIORITAET.niedrig)

    End Sub

    Private Sub btnGeteilt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeteilt.Click

        ReDim befehl(0)
        ReDim verarbeitung(0)

        befehl(0) = BEFEHLgETEILT
        verarbeitung(0) = AddressOf TastaturButtonsAntwortVerarbeitung

        SendeBufferSchreiben(PRIORITAET.niedrig)

    End Sub

    Private Sub btnPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlus.Click

        ReDim befehl(0)
        ReDim verarbeitung(0)

        befehl(0) = BEFEHLpLUS
        verarbeitung(0) = AddressOf TastaturButtonsAntwortVerarbeitung

        SendeBufferSchreiben(PRIORITAET.niedrig)

    End Sub

    Private Sub btnMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinus.Click

        ReDim befehl(0)
        ReDim verarbeitung(0)

        befehl(0) = BEFEHLmINUS
        verarbeitung(0) = AddressOf TastaturButtonsAntwortVerarbeitung

        SendeBufferSchreiben(PRIORITAET.niedrig)

    End Sub

    Private Sub btnFeins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFeins.Click

        ReDim befehl(0)
        ReDim verarbeitung(0)

        befehl(0) = BEFEHLfEINS
        verarbeitung(0) = AddressOf TastaturButtonsAntwortVerarbeitung

        SendeBufferSchreiben(PRIORITAET.niedrig)

    End Sub

    Private Sub btnFsechs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFsechs.Click

        ReDim befehl(0)
        ReDim verarbeitung(0)

        befehl(0) = BEFEHLfSECHS
        verarbeitung(0) = AddressOf TastaturButtonsAntwortVerarbeitung

        SendeBufferSchreiben(PRIORITAET.niedrig)

    End Sub

    Private Sub btnFzehn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFzehn.Click

        ReDim befehl(0)
        ReDim verarbeitung(0)

        befehl(0) = BEFEHLfZEHN
        verarbeitung(0) = AddressOf TastaturButtonsAntwortVerarbeitung

        SendeBufferSchreiben(PRIORITAET.niedrig)

    End Sub

#End Region

    ''' <summary>
    ''' AntwortBehandlung invokes every command's callback without checking for Nothing, so keypad
    ''' commands pass this empty one.
    ''' </summary>
    Private Sub TastaturButtonsAntwortVerarbeitung()

    End Sub

#End Region

#Region "Logger"

    ''' <summary>
    ''' Choosing 24 hours forces minutes and seconds to 0 and locks them, so the interval never
    ''' exceeds 24 hours.
    ''' </summary>
    Private Sub cboStunde_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStunde.SelectedIndexChanged
        If cboStunde.Text = "24" Then
            cboMinute.Text = "0"
            cboMinute.Enabled = False
            cboSekunde.Text = "0"
            cboSekunde.Enabled = False
        Else
            cboMinute.Enabled = True
            cboSekunde.Enabled = True
            LogIntervallPruefung()
        End If
    End Sub

    Private Sub cboMinute_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMinute.SelectedIndexChanged

        LogIntervallPruefung()

    End Sub

    Private Sub cboSekunde_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSekunde.SelectedIndexChanged

        LogIntervallPruefung()

    End Sub

    ''' <summary>
    ''' When hours and minutes are both 0, raises the seconds to a minimum that depends on the baud
    ''' rate. At 9600 the minimum is 4200 / 9600 + 1.8 = 2.24, rounded to 2 seconds; at 1200 it is
    ''' 3.5 + 1.8 = 5.3, rounded to 5 seconds.
    ''' </summary>
    Private Sub LogIntervallPruefung()

        If cboStunde.Text = "0" AndAlso cboMinute.Text = "0" AndAlso cboSekunde.Text <> "" AndAlso CType(cboSekunde.Text, Integer) < Math.Round(4200 / CInt(cboBaudrate.Text) + 1.8) Then
            cboSekunde.Text = CStr(Math.Round(4200 / CInt(cboBaudrate.Text) + 1.8))
        End If

    End Sub

    ''' <summary>
    ''' Drives the logger's schedule on every tick while a session exists.
    ''' </summary>
    Private Sub tmrSekundenTakt_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSekundenTakt.Tick

        If Not logger1 Is Nothing Then logger1.SekundenEreignis()

    End Sub

    ''' <summary>
    ''' Called by the Logger when its state changes. While logging runs, the serial settings and the
    ''' interval are locked; during a pause only the interval can change; after a stop everything is
    ''' free again. The panel with the live values is visible only while logging runs.
    ''' </summary>
    Private Sub AnpassungOberflaeche(ByVal logStatus As LOG)

        Select Case logStatus
            Case LOG.gestartet
                btnLogStart.Visible = False
                btnLogStop.Visible = True
                btnLogPause.Visible = True
                cboPort.Enabled = False
                cboBaudrate.Enabled = False
                cboAdresse.Enabled = False
                cboStunde.Enabled = False
                cboMinute.Enabled = False
                cboSekunde.Enabled = False
                pnlLogAnzeigen.Visible = True
            Case LOG.angehalten
                btnLogStart.Visible = True
                btnLogStop.Visible = True
                btnLogPause.Visible = False
                cboPort.Enabled = False
                cboBaudrate.Enabled = False
                cboAdresse.Enabled = False
                cboStunde.Enabled = True
                cboMinute.Enabled = True
                cboSekunde.Enabled = True
                pnlLogAnzeigen.Visible = False
            Case LOG.beendet
                btnLogStart.Visible = True
                btnLogStop.Visible = False
                btnLogPause.Visible = False
                cboPort.Enabled = True
                cboBaudrate.Enabled = True
                cboAdresse.Enabled = True
                cboStunde.Enabled = True
                cboMinute.Enabled = True
                cboSekunde.Enabled = True
                pnlLogAnzeigen.Visible = False
        End Select

    End Sub

    ''' <summary>
    ''' Before a session starts, queries volume, velocity and mass at high priority only to learn
    ''' their units, and the third callback then creates the file and the Logger. The volume command
    ''' depends on the type, as in LoggenSenden.
    ''' </summary>
    Private Sub LogDateiSenden()

        ReDim befehl(2)
        ReDim verarbeitung(2)

        If geraeteTyp = TYP.sf591 Then
            befehl(0) = BEFEHLbETRIEBSVOLUMEN
        Else
            befehl(0) = BEFEHLnORMVOLUMEN
        End If
        verarbeitung(0) = AddressOf LogDateiAntwortVerarbeitung1

        befehl(1) = BEFEHLgESCHWINDIGKEIT
        verarbeitung(1) = AddressOf LogDateiAntwortVerarbeitung2

        befehl(2) = BEFEHLmASSE
        verarbeitung(2) = AddressOf LogDateiAntwortVerarbeitung3

        SendeBufferSchreiben(PRIORITAET.hoch)

    End Sub

    Private Sub LogDateiAntwortVerarbeitung1()

        EinheitenErmitteln(logMesswertEinheit.volumenStrom, logMesswertEinheit.volumenMenge)

    End Sub

    ''' <summary>
    ''' Setting dummy first tells EinheitenErmitteln not to read a quantity field from the velocity
    ''' reply.
    ''' </summary>
    Private Sub LogDateiAntwortVerarbeitung2()

        logMesswertEinheit.dummy = "dummy"
        EinheitenErmitteln(logMesswertEinheit.geschwindigkeit, logMesswertEinheit.dummy)

    End Sub

    ''' <summary>
    ''' Runs last of the three, after all units are known, so the CSV header can be written with
    ''' them.
    ''' </summary>
    Private Sub LogDateiAntwortVerarbeitung3()

        EinheitenErmitteln(logMesswertEinheit.masseStrom, logMesswertEinheit.masseMenge)
        LogDateiAnlegen()
        logger1 = New Logger(logDateiName, logMesswertEinheit)
        logger1.Starten()

    End Sub

    ''' <summary>
    ''' Takes the unit as the text after the last space or asterisk of field 0 (flow) and field 2
    ''' (quantity), so "12.50 m3/h" gives "m3/h". Units are read only for a recognised model with an
    ''' error-free reply; otherwise both become "?".
    ''' </summary>
    Private Sub EinheitenErmitteln(ByRef strom As String, ByRef menge As String)

        If geraeteTyp > TYP.erkannt AndAlso systemFehler = SfEHLER.fehlerfrei Then
            strom = geraeteDatensatz(DATENSATZsTROM).Substring(geraeteDatensatz(DATENSATZsTROM).LastIndexOfAny(New Char() {" "c, "*"c}) + 1)
            If menge <> "dummy" Then
                menge = geraeteDatensatz(DATENSATZmENGE).Substring(geraeteDatensatz(DATENSATZmENGE).LastIndexOfAny(New Char() {" "c, "*"c}) + 1)
            End If
        Else
            strom = "?"
            menge = "?"
        End If

    End Sub

    ''' <summary>
    ''' Creates or overwrites the chosen file and writes the header row. The velocity column exists
    ''' only for the sf586a type, matching GeschwindigkeitLoggen, and other types end the header
    ''' with a space. The file is closed again, and each reading reopens it in append mode.
    ''' </summary>
    Private Sub LogDateiAnlegen()

        logDatei = New IO.FileStream(logDateiName, IO.FileMode.Create)
        logDateiW = New IO.StreamWriter(logDatei)

        logDateiW.Write("date,")
        If geraeteTyp = TYP.sf591 Then
            logDateiW.Write("volume flow in " & logMesswertEinheit.volumenStrom & ",volume in " & logMesswertEinheit.volumenMenge & ",")
        Else
            logDateiW.Write("normvolume flow in " & logMesswertEinheit.volumenStrom & ",normvolume in " & logMesswertEinheit.volumenMenge & ",")
        End If
        logDateiW.Write("mass flow in " & logMesswertEinheit.masseStrom & ",mass in " & logMesswertEinheit.masseMenge & ",temperature in degrees C")
        If geraeteTyp = TYP.sf586a Then
            logDateiW.WriteLine(",velocity in " & logMesswertEinheit.geschwindigkeit)
        Else
            logDateiW.WriteLine(" ")
        End If

        logDateiW.Close()

    End Sub

    ''' <summary>
    ''' Queues the four readings of one log row at high priority, so they run before any waiting
    ''' display or keypad command and in this order; their callbacks write the columns in the order
    ''' of the header.
    ''' </summary>
    Private Sub LoggenSenden()

        ReDim befehl(3)
        ReDim verarbeitung(3)

        If geraeteTyp = TYP.sf591 Then
            befehl(0) = BEFEHLbETRIEBSVOLUMEN
        Else
            befehl(0) = BEFEHLnORMVOLUMEN
        End If
        verarbeitung(0) = AddressOf LoggenAntwortVerarbeitung1

        befehl(1) = BEFEHLmASSE
        verarbeitung(1) = AddressOf LoggenAntwortVerarbeitung2

        befehl(2) = BEFEHLtEMPERATUR
        verarbeitung(2) = AddressOf LoggenAntwortVerarbeitung3

        befehl(3) = BEFEHLgESCHWINDIGKEIT
        verarbeitung(3) = AddressOf LoggenAntwortVerarbeitung4

        SendeBufferSchreiben(PRIORITAET.hoch)

    End Sub

    ''' <summary>
    ''' Opens the file for the row and writes the timestamp; the writer stays open until
    ''' LoggenAntwortVerarbeitung4 closes it, so these callbacks must run in queue order.
    ''' </summary>
    Private Sub LoggenAntwortVerarbeitung1()

        logDatei = New IO.FileStream(logDateiName, IO.FileMode.Append)
        logDateiW = New IO.StreamWriter(logDatei)

        logDateiW.Write(Now.ToString & ",")
        lblLogZeit.Text = Now.ToString
        lblLogZeit.Refresh()
        VolumenLoggen()

    End Sub

    Private Sub LoggenAntwortVerarbeitung2()

        MasseLoggen()

    End Sub

    Private Sub LoggenAntwortVerarbeitung3()

        TemperaturLoggen()

    End Sub
    Private Sub LoggenAntwortVerarbeitung4()

        GeschwindigkeitLoggen()
        logDateiW.WriteLine()
        logDateiW.Close()

    End Sub

    ''' <summary>
    ''' Writes volume flow and volume. Each value is the text before the last space, trimmed, so "
    ''' 12.50 m3/h" gives "12.50"; an asterisk anywhere gives "overflow", an error reply "system
    ''' error N", and no reply "no data". A comma follows each value.
    ''' </summary>
    Private Sub VolumenLoggen()

        Dim volumenString As String
        Dim volumenStromString As String

        If geraeteTyp > TYP.nichtErkannt Then

            If systemFehler = SfEHLER.fehlerfrei Then
                volumenStromString = geraeteDatensatz(DATENSATZsTROM)
                volumenString = geraeteDatensatz(DATENSATZmENGE)
                If volumenStromString.IndexOf("*") > -1 Then
                    volumenStromString = "overflow"
                Else
                    volumenStromString = volumenStromString.Substring(0, volumenStromString.LastIndexOf(" ") + 1).Trim(" "c)
                End If
                If volumenString.IndexOf("*") > -1 Then
                    volumenString = "overflow"
                Else
                    volumenString = volumenString.Substring(0, volumenString.LastIndexOf(" ") + 1).Trim(" "c)
                End If
            Else
                volumenStromString = "system error " & CByte(systemFehler).ToString
                volumenString = "system error " & CByte(systemFehler).ToString
            End If

        Else
            volumenStromString = "no data"
            volumenString = "no data"
        End If

        logDateiW.Write(volumenStromString & ",")
        logDateiW.Write(volumenString & ",")
        lblLogVolumenStrom.Text = volumenStromString & " " & logMesswertEinheit.volumenStrom
        lblLogVolumenStrom.Refresh()
        lblLogVolumenMenge.Text = volumenString & " " & logMesswertEinheit.volumenMenge
        lblLogVolumenMenge.Refresh()

    End Sub

    ''' <summary>
    ''' Uses the same extraction as VolumenLoggen, for mass flow and mass from the mass reply.
    ''' </summary>
    Private Sub MasseLoggen()

        Dim masseString As String
        Dim masseStromString As String

        If geraeteTyp > TYP.nichtErkannt Then

            If systemFehler = SfEHLER.fehlerfrei Then
                masseStromString = geraeteDatensatz(DATENSATZsTROM)
                masseString = geraeteDatensatz(DATENSATZmENGE)
                If masseStromString.IndexOf("*") > -1 Then
                    masseStromString = "overflow"
                Else
                    masseStromString = masseStromString.Substring(0, masseStromString.LastIndexOf(" ") + 1).Trim(" "c)
                End If
                If masseString.IndexOf("*") > -1 Then
                    masseString = "overflow"
                Else
                    masseString = masseString.Substring(0, masseString.LastIndexOf(" ") + 1).Trim(" "c)
                End If
            Else
                masseStromString = "system error " & CByte(systemFehler).ToString
                masseString = "system error " & CByte(systemFehler).ToString
            End If

        Else
            masseStromString = "no data"
            masseString = "no data"
        End If

        logDateiW.Write(masseStromString & ",")
        logDateiW.Write(masseString & ",")
        lblLogMasseStrom.Text = masseStromString & " " & logMesswertEinheit.masseStrom
        lblLogMasseStrom.Refresh()
        lblLogMasseMenge.Text = masseString & " " & logMesswertEinheit.masseMenge
        lblLogMasseMenge.Refresh()

    End Sub

    ''' <summary>
    ''' Writes the temperature without a trailing comma because a velocity value brings its own
    ''' leading comma; the label always shows °C.
    ''' </summary>
    Private Sub TemperaturLoggen()

        Dim temperaturString As String

        If geraeteTyp > TYP.nichtErkannt Then

            If systemFehler = SfEHLER.fehlerfrei Then
                temperaturString = geraeteDatensatz(DATENSATZtEMPERATUR)
                If temperaturString.IndexOf("*") > -1 Then
                    temperaturString = "overflow"
                Else
                    temperaturString = temperaturString.Substring(0, temperaturString.LastIndexOf(" ") + 1).Trim(" "c)
                End If
            Else
                temperaturString = "system error " & CByte(systemFehler).ToString
            End If

        Else
            temperaturString = "no data"
        End If

        logDateiW.Write(temperaturString)
        lblLogTemperatur.Text = temperaturString & " °C"
        lblLogTemperatur.Refresh()

    End Sub

    ''' <summary>
    ''' Writes the velocity with its leading comma only for the sf586a type, matching the header;
    ''' for other types the label is blanked.
    ''' </summary>
    Private Sub GeschwindigkeitLoggen()

        Dim geschwindigkeitString As String

        If geraeteTyp > TYP.nichtErkannt Then

            If systemFehler = SfEHLER.fehlerfrei Then
                geschwindigkeitString = geraeteDatensatz(DATENSATZgESCHWINDIGKEIT)
                If geschwindigkeitString.IndexOf("*") > -1 Then
                    geschwindigkeitString = "overflow"
                Else
                    geschwindigkeitString = geschwindigkeitString.Substring(0, geschwindigkeitString.LastIndexOf(" ") + 1).Trim(" "c)
                End If
            Else
                geschwindigkeitString = "system error " & CByte(systemFehler).ToString
            End If

        Else
            geschwindigkeitString = "no data"
        End If

        If geraeteTyp = TYP.sf586a Then
            logDateiW.Write("," & geschwindigkeitString)
            lblLogGeschwindigkeit.Text = geschwindigkeitString & " " & logMesswertEinheit.geschwindigkeit
        Else
            lblLogGeschwindigkeit.Text = " "
        End If
        lblLogGeschwindigkeit.Refresh()

    End Sub

    ''' <summary>
    ''' A paused session simply resumes in the same file. Otherwise logging needs communication to
    ''' be on and a recognised model. The suggested file name is the first word of the type text
    ''' plus " Log.csv", so "586a V2.10" gives "586a Log.csv". After OK, the unit queries start the
    ''' new session.
    ''' </summary>
    Private Sub btnLogStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogStart.Click
        If Not logger1 Is Nothing Then
            logger1.Starten()
        ElseIf Not isKommunikationGestartet Then
            MessageBox.Show("Logging is NOT possible." & vbCrLf & vbCrLf & "The communication with the device is stopped.", "PELSARIA Terminal", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf geraeteTyp <= TYP.erkannt Then
            MessageBox.Show("Logging is NOT possible." & vbCrLf & vbCrLf & "No device of the type 586a, 587a, 590 oder 591 was detected.", "PELSARIA Terminal", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            svdSaveLogFile.Title = "saving Log-Datas"
            svdSaveLogFile.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
            svdSaveLogFile.FileName = lblGeraeteTyp.Text.TrimStart.Substring(0, lblGeraeteTyp.Text.TrimStart.IndexOf(" ", 1)) + " Log.csv"
            Dim messageBoxVB As System.Windows.Forms.DialogResult = svdSaveLogFile.ShowDialog()
            If messageBoxVB = System.Windows.Forms.DialogResult.OK Then
                logDateiName = svdSaveLogFile.FileName
                LogDateiSenden()
            End If
        End If

    End Sub

    ''' <summary>
    ''' logger1 is kept, so the next start resumes the same file.
    ''' </summary>
    Private Sub btnLogPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogPause.Click

        logger1.Anhalten()

    End Sub

    ''' <summary>
    ''' Clearing logger1 makes the next start ask for a new file and query the units again.
    ''' </summary>
    Private Sub btnLogStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogStop.Click

        logger1.Beenden()
        logger1 = Nothing

    End Sub

#End Region

    ''' <summary>
    ''' One-shot: the timer switches itself off after its first tick.
    ''' </summary>
    Private Sub tmrdisplay_Tick(sender As System.Object, e As System.EventArgs) Handles tmrdisplay.Tick

        tmrdisplay.Enabled = False

    End Sub

    Private Sub lblGeraeteTyp_Click(sender As System.Object, e As System.EventArgs) Handles lblGeraeteTyp.Click

    End Sub

    Private Sub lblGeraeteTyp_TextChanged(sender As System.Object, e As System.EventArgs) Handles lblGeraeteTyp.TextChanged

    End Sub
End Class
