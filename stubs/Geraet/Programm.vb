' Stand-in for the flow meter, a device that can't be had here. It answers as COM port n: it
' listens on TCP port 20000 + n of this machine, where the terminal's serial control stand-in
' connects. Arguments: COM number, device address, device type, flow in m3/h, temperature in
' degrees C, firmware version (defaults 1, 00, 586a, 12.5, 21.0, V2.10).
Imports System.Net
Imports System.Net.Sockets
Imports System.Globalization

Module Programm

    Private ReadOnly Latin1 As Text.Encoding = Text.Encoding.GetEncoding(28591)

    Sub Main(ByVal args() As String)
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 1)
        Dim geraet As New Geraet(If(args.Length > 1, args(1), "00"), If(args.Length > 2, args(2), "586a"))
        If args.Length > 3 Then geraet.Fluss = Double.Parse(args(3), CultureInfo.InvariantCulture)
        If args.Length > 4 Then geraet.Temperatur = Double.Parse(args(4), CultureInfo.InvariantCulture)
        If args.Length > 5 Then geraet.Firmware = args(5)
        Dim listener As New TcpListener(IPAddress.Loopback, 20000 + port)
        listener.Start()
        Console.WriteLine("device " & geraet.Typ & " at address " & geraet.Adresse & " on COM" & port)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Threading.Thread(Sub() Bedienen(client, geraet))
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    ''' <summary>
    ''' Reads frames ESC + address + command + CR and answers ESC + address + reply + CR; a frame
    ''' for another address gets no answer.
    ''' </summary>
    Private Sub Bedienen(ByVal client As TcpClient, ByVal geraet As Geraet)
        Dim frame As New List(Of Byte)
        Try
            Using client
                Dim stream As NetworkStream = client.GetStream()
                Do
                    Dim b As Integer = stream.ReadByte()
                    If b < 0 Then Exit Do
                    If b = 27 Then
                        frame.Clear()
                    ElseIf b = 13 Then
                        Dim text As String = Latin1.GetString(frame.ToArray())
                        frame.Clear()
                        If text.Length < 2 Then Continue Do
                        Dim antwort As String
                        SyncLock geraet
                            antwort = If(text.Substring(0, 2) = geraet.Adresse, geraet.Antwort(text.Substring(2)), Nothing)
                        End SyncLock
                        If antwort IsNot Nothing Then
                            Dim bytes As Byte() = Latin1.GetBytes(ChrW(27) & geraet.Adresse & antwort & vbCr)
                            stream.Write(bytes, 0, bytes.Length)
                        End If
                    Else
                        frame.Add(CByte(b))
                    End If
                Loop
            End Using
        Catch ex As Exception
            ' The terminal closed the port.
        End Try
    End Sub

End Module
