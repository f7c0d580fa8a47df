Imports System.Globalization

''' <summary>
''' The device's own state and its answers. Volumes and masses grow from the flows as time
''' passes, unless the display is held.
''' </summary>
Public Class Geraet

    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Public ReadOnly Adresse As String
    Public ReadOnly Typ As String
    Public Fluss As Double = 12.5            ' norm volume flow in m3/h
    Public Temperatur As Double = 21.0       ' degrees C
    Public Firmware As String = "V2.10"
    Private durchmesser As Double = 100      ' mm
    Private volumen, masse As Double         ' m3 and kg
    Private ReadOnly uhr As Stopwatch = Stopwatch.StartNew()
    Private letzteZeit As Double

    Private seite As Integer
    Private schritt As Double = 0.1
    Private halten As Boolean
    Private literProMinute As Boolean

    Private tabelle As New List(Of Integer())
    Private tabellenName As String = "cal_0001.tab"
    Private ReadOnly neueTabelle As New Dictionary(Of Integer, Integer())
    Private neuerName As String

    ' The configuration. Medium 48 is the own medium, whose density and C-factor can be set.
    Private Shared ReadOnly Sprachen As String() = {"DEUTSCH", "ENGLISH", "FRANCE", "ESPANOL"}
    Private sprache As Integer = 1
    Private ReadOnly medien As New Dictionary(Of String, String()) From {
        {"1", {"AIR", "1.293", "1.000"}}, {"2", {"NITROGEN", "1.250", "1.000"}},
        {"3", {"ARGON", "1.784", "1.400"}}, {"48", {"OWN MEDIUM", "1.000", "1.000"}}}
    Private mediumNr As String = "1"
    Private flaeche As String = "78.54"
    Private korrektur As String = "1.000"
    Private mittelung As String = "10"
    Private analogEnde As String = "100.0"
    Private analog4mA As Boolean = True
    Private relais As String = "locked"
    Private zaehlimpuls As String = "0.01"
    Private schleichmenge As String = "0.50"
    Private ReadOnly offset As String = "0.00"
    Private ReadOnly zaehler As New Dictionary(Of String, Boolean) From {{"n", True}, {"b", False}, {"m", True}}

    Public Sub New(ByVal adr As String, ByVal geraeteTyp As String)
        Adresse = adr
        Typ = geraeteTyp
        For i As Integer = 0 To 11
            tabelle.Add(New Integer() {i * i * 25, 100 + i * 150})
        Next
    End Sub

    Private ReadOnly Property TypText As String
        Get
            Return "SF-" & Typ & " " & Firmware
        End Get
    End Property

    ''' <summary>
    ''' The density in g/l of the chosen medium.
    ''' </summary>
    Private ReadOnly Property Dichte As Double
        Get
            Return Double.Parse(medien(mediumNr)(1), Inv)
        End Get
    End Property

    ''' <summary>
    ''' Only a 586b has an operating volume counter.
    ''' </summary>
    Private Function HatZaehler(ByVal art As String) As Boolean
        Return art <> "b" OrElse Typ = "586b"
    End Function

    ''' <summary>
    ''' A counter's state, "1" or "0", or that the device has no such counter.
    ''' </summary>
    Private Function Zaehlerfeld(ByVal art As String) As String
        If Not HatZaehler(art) Then Return "not Implemented"
        Return If(zaehler(art), "1", "0")
    End Function

    ''' <summary>
    ''' The medium's fields: density, C-factor, name and its number in the media table.
    ''' </summary>
    Private Function Mediumfelder() As String
        Return medien(mediumNr)(1) & " g/l\" & medien(mediumNr)(2) & "\" & medien(mediumNr)(0) & "\" & mediumNr
    End Function

    ''' <summary>
    ''' Takes a setting "c:value". A colon in the first two characters of a reply marks an
    ''' error, so the echo gives the command with "=" for its colon; the new value follows.
    ''' </summary>
    Private Function Einstellen(ByVal befehl As String) As String
        Dim wert As String = befehl.Substring(2)
        Dim felder As String() = wert.Split("\"c)
        Select Case befehl.Substring(0, 1)
            Case "y" : sprache = CInt(wert)
            Case "x" : durchmesser = Double.Parse(wert, Inv)
            Case "f" : flaeche = wert
            Case "k" : korrektur = wert
            Case "i" : mittelung = wert
            Case "a" : analogEnde = wert
            Case "r" : relais = wert
            Case "u" : schleichmenge = wert
            Case "d"
                If felder.Length = 3 AndAlso felder(0) = "48" Then medien("48") = {medien("48")(0), felder(1), felder(2)}
                If medien.ContainsKey(felder(0)) Then mediumNr = felder(0)
        End Select
        Return befehl.Replace(":", "=") & ":" & Antwort(befehl.Substring(0, 1) & "?").Substring(2)
    End Function

    ''' <summary>
    ''' Adds what flowed since the last look to the volume and the mass.
    ''' </summary>
    Private Sub Fortschreiben()
        Dim jetzt As Double = uhr.Elapsed.TotalHours
        If Not halten Then
            volumen += Fluss * (jetzt - letzteZeit)
            masse += Fluss * dichte * (jetzt - letzteZeit)
        End If
        letzteZeit = jetzt
    End Sub

    ''' <summary>
    ''' A value right-aligned in a field of nine characters, or stars where it doesn't fit.
    ''' </summary>
    Private Shared Function Feld(ByVal wert As Double, ByVal format As String, ByVal einheit As String) As String
        Dim text As String = wert.ToString(format, Inv)
        If text.Length > 9 Then text = New String("*"c, 9)
        Return text.PadLeft(9) & " " & einheit
    End Function

    Private ReadOnly Property Betriebsfluss As Double
        Get
            Return Fluss * (Temperatur + 273.15) / 273.15
        End Get
    End Property

    Private ReadOnly Property Geschwindigkeit As Double
        Get
            Return Fluss / 3600 / (Math.PI * (durchmesser / 2000) ^ 2) * 100
        End Get
    End Property

    Private Function Prozent(ByVal wert As Double, ByVal max As Double) As String
        Return (wert / max * 100).ToString("0.0", Inv) & " %"
    End Function

    ''' <summary>
    ''' Flow, its share of the range and volume, as norm or operating values, in the chosen unit.
    ''' </summary>
    Private Function Volumenfelder(ByVal betrieb As Boolean) As String()
        Dim q As Double = If(betrieb, Betriebsfluss, Fluss)
        Dim v As Double = If(betrieb, volumen * (Temperatur + 273.15) / 273.15, volumen)
        If literProMinute Then
            Return {Feld(q * 1000 / 60, "0.00", "l/min"), Prozent(q, 100), Feld(v * 1000, "0.0", "l")}
        End If
        Return {Feld(q, "0.00", "m3/h"), Prozent(q, 100), Feld(v, "0.000", "m3")}
    End Function

    ''' <summary>
    ''' The reply to one command: its echo, then the fields split by backslashes.
    ''' </summary>
    Public Function Antwort(ByVal befehl As String) As String
        Fortschreiben()
        Select Case befehl
            Case "?"
                Return "?" & String.Join("\", TypText, tabellenName, "100", "m3/h", CStr(100 * dichte).Replace(",", "."), "kg/h", "cm/s", "350")
            Case "l"
                Return "l" & Display()
            Case "n", "b"
                Return befehl & String.Join("\", Volumenfelder(befehl = "b"))
            Case "m"
                Return "m" & String.Join("\", Feld(Fluss * dichte, "0.00", "kg/h"), Prozent(Fluss * dichte, 100 * dichte), Feld(masse, "0.000", "kg"))
            Case "s"
                Return "s" & Feld(Temperatur, "0.0", "C")
            Case "g"
                Return "g" & String.Join("\", Feld(Geschwindigkeit, "0.0", "cm/s"), Prozent(Geschwindigkeit, 350))
            Case "y?"
                Return "y?" & Sprachen(sprache)
            Case "x?"
                Return "x?" & durchmesser.ToString(Inv) & " mm"
            Case "f?"
                Return "f?" & flaeche
            Case "d?"
                Return "d?" & Mediumfelder()
            Case "k?"
                Return "k?" & korrektur
            Case "i?"
                Return "i?" & mittelung
            Case "a?", "a#"
                If befehl = "a#" Then analog4mA = Not analog4mA
                Return befehl & analogEnde & "\" & If(analog4mA, "1", "0")
            Case "r?"
                Return "r?" & relais
            Case "ra"
                relais = "locked"
                Return "ra" & relais
            Case "zi?"
                Return "zi:" & zaehlimpuls
            Case "zia"
                zaehlimpuls = "locked"
                Return "zia:0"
            Case "u?"
                Return "u?" & schleichmenge & " %"
            Case "o?"
                Return "o?" & offset
            Case "z?"
                Dim felder As New List(Of String) From {Zaehlerfeld("n"), Zaehlerfeld("m"), If(zaehlimpuls = "locked", "0", "1")}
                If HatZaehler("b") Then felder.Insert(1, Zaehlerfeld("b"))
                Return "z?" & String.Join("\", felder)
            Case "zne", "zna", "zbe", "zba", "zme", "zma"
                Dim art As String = befehl.Substring(1, 1)
                If HatZaehler(art) Then zaehler(art) = befehl.EndsWith("e")
                Return befehl & ":" & Zaehlerfeld(art)
            Case "n?", "b?", "m?"
                Dim art As String = befehl.Substring(0, 1)
                If Not HatZaehler(art) Then Return befehl & Zaehlerfeld(art)
                Return befehl & Antwort(art).Substring(1)
            Case "cp"
                If neueTabelle.Count > 0 Then
                    tabelle = New List(Of Integer())
                    Dim n As Integer = 0
                    While neueTabelle.ContainsKey(n) AndAlso neueTabelle(n)(0) <> -1
                        tabelle.Add(neueTabelle(n))
                        n += 1
                    End While
                    neueTabelle.Clear()
                End If
                If neuerName IsNot Nothing Then tabellenName = neuerName
                neuerName = Nothing
                Return "cp"
        End Select
        If befehl.StartsWith("p") Then
            Taste(befehl.Substring(1))
            Return befehl
        ElseIf befehl.StartsWith("kt?") Then
            Dim n As Integer = CInt(befehl.Substring(3))
            If n = 61 Then Return "kt61\" & tabellenName
            If n < tabelle.Count Then Return "kt" & n & "\" & tabelle(n)(0) & "\" & tabelle(n)(1)
            Return "kt" & n & "\-1\-1"
        ElseIf befehl.StartsWith("kt:n\") Then
            neuerName = befehl.Substring(5)
            Return befehl
        ElseIf befehl.StartsWith("zi:") Then
            zaehlimpuls = befehl.Substring(3)
            Return befehl
        ElseIf befehl.Length > 1 AndAlso befehl.Substring(1, 1) = ":" Then
            Return Einstellen(befehl)
        ElseIf befehl.StartsWith("kt:") Then
            Dim teile As String() = befehl.Substring(3).Split("\"c)
            neueTabelle(CInt(teile(0))) = New Integer() {CInt(teile(1)), CInt(teile(2))}
            Return befehl
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Up and down step through the pages, left and right change the step that plus and minus
    ''' add to the flow, times and divide double and halve it, enter holds the counters, F1 goes
    ''' to the first page, F6 switches the flow unit and F10 clears the counters.
    ''' </summary>
    Private Sub Taste(ByVal code As String)
        Select Case code
            Case "177" : seite = (seite + 3) Mod 4
            Case "178" : seite = (seite + 1) Mod 4
            Case "179" : schritt = Math.Min(schritt * 10, 100)
            Case "180" : schritt = Math.Max(schritt / 10, 0.01)
            Case "43" : Fluss += schritt
            Case "45" : Fluss = Math.Max(Fluss - schritt, 0)
            Case "42" : Fluss *= 2
            Case "47" : Fluss /= 2
            Case "13" : halten = Not halten
            Case "144" : seite = 0
            Case "149" : literProMinute = Not literProMinute
            Case "153" : volumen = 0 : masse = 0
        End Select
    End Sub

    Private Function Display() As String
        Dim zeilen(3) As String
        zeilen(0) = Typ.PadRight(6) & "P" & (seite + 1) & If(halten, "  HOLD", "   RUN")
        Select Case seite
            Case 0
                Dim felder As String() = Volumenfelder(False)
                zeilen(1) = "Qn" & felder(0)
                zeilen(2) = "Vn" & felder(2)
            Case 1
                zeilen(1) = "Qm" & Feld(Fluss * dichte, "0.00", "kg/h")
                zeilen(2) = "M " & Feld(masse, "0.000", "kg")
            Case 2
                zeilen(1) = "T " & Feld(Temperatur, "0.0", ChrW(223) & "C")
                zeilen(2) = "v " & Feld(Geschwindigkeit, "0.0", "cm/s")
            Case 3
                zeilen(1) = tabellenName
                zeilen(2) = "adr " & Adresse & " " & Firmware
        End Select
        Dim stufe As String = schritt.ToString("0.00", Inv)
        zeilen(3) = "step " & stufe.PadLeft(11)
        For i As Integer = 0 To 3
            zeilen(i) = zeilen(i).PadRight(16).Substring(0, 16)
        Next
        ' The cursor stands under the step's leading digit.
        Dim spalte As Integer = 17 - stufe.Length + stufe.IndexOfAny("123456789".ToCharArray())
        Return String.Join("\", zeilen) & "\4\" & spalte & "\1"
    End Function

End Class
