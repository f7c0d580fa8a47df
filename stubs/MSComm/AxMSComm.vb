' Stand-in for the MSComm serial ActiveX control, which can't be had here (no COM, and no
' serial line can be made on this machine). COM port n is a TCP connection to port 20000 + n
' on the host named by the environment variable TERMINAL_COM_HOST (localhost when unset).
' Only the members that the terminal calls are here.
Imports System.Net.Sockets

Namespace MSCommLib

    Public Enum InputModeConstants
        comInputModeText = 0
        comInputModeBinary = 1
    End Enum

End Namespace

Namespace AxMSCommLib

    Public Class AxMSComm
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        Public Event OnComm As EventHandler

        Public Property CommPort As Short = 1
        Public Property Settings As String = "9600,n,8,1"
        Public Property InputMode As MSCommLib.InputModeConstants
        Public Property InputLen As Short
        Public Property OcxState As System.Windows.Forms.AxHost.State

        Private client As TcpClient
        Private ReadOnly puffer As New List(Of Byte)
        Private kontext As System.Threading.SynchronizationContext

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' Opening connects to the port's TCP address and throws where nothing answers, as
        ''' opening an absent COM port does. Closing drops what was not read.
        ''' </summary>
        Public Property PortOpen As Boolean
            Get
                Return client IsNot Nothing
            End Get
            Set(ByVal value As Boolean)
                If value = PortOpen Then Return
                SyncLock puffer
                    puffer.Clear()
                End SyncLock
                If value Then
                    Dim host As String = Environment.GetEnvironmentVariable("TERMINAL_COM_HOST")
                    If String.IsNullOrEmpty(host) Then host = "localhost"
                    Dim neu As New TcpClient()
                    neu.NoDelay = True
                    neu.Connect(host, 20000 + CommPort)
                    kontext = System.Threading.SynchronizationContext.Current
                    client = neu
                    Dim leser As New System.Threading.Thread(Sub() Lesen(neu))
                    leser.IsBackground = True
                    leser.Start()
                Else
                    client.Close()
                    client = Nothing
                End If
            End Set
        End Property

        ''' <summary>
        ''' Each character goes out as the byte of the same code.
        ''' </summary>
        Public WriteOnly Property Output As Object
            Set(ByVal value As Object)
                Dim text As String = CStr(value)
                Dim bytes(text.Length - 1) As Byte
                For i As Integer = 0 To text.Length - 1
                    bytes(i) = CByte(AscW(text(i)) And 255)
                Next
                client.GetStream().Write(bytes, 0, bytes.Length)
            End Set
        End Property

        Public ReadOnly Property InBufferCount As Short
            Get
                SyncLock puffer
                    Return CShort(puffer.Count)
                End SyncLock
            End Get
        End Property

        ''' <summary>
        ''' Takes InputLen bytes (all when 0) from the buffer: a Byte array in binary mode, else a
        ''' string.
        ''' </summary>
        Public ReadOnly Property Input As Object
            Get
                Dim teil As Byte()
                SyncLock puffer
                    Dim anzahl As Integer = puffer.Count
                    If InputLen > 0 AndAlso InputLen < anzahl Then anzahl = InputLen
                    teil = puffer.GetRange(0, anzahl).ToArray()
                    puffer.RemoveRange(0, anzahl)
                End SyncLock
                If InputMode = MSCommLib.InputModeConstants.comInputModeBinary Then Return teil
                Return New String(Array.ConvertAll(teil, Function(b) ChrW(b)))
            End Get
        End Property

        ''' <summary>
        ''' Keeps what arrives and raises OnComm on the thread that opened the port.
        ''' </summary>
        Private Sub Lesen(ByVal verbindung As TcpClient)
            Dim daten(255) As Byte
            Try
                Do
                    Dim anzahl As Integer = verbindung.GetStream().Read(daten, 0, daten.Length)
                    If anzahl <= 0 Then Exit Do
                    SyncLock puffer
                        If verbindung IsNot client Then Exit Do
                        For i As Integer = 0 To anzahl - 1
                            puffer.Add(daten(i))
                        Next
                    End SyncLock
                    kontext.Post(Sub(zustand) Melden(verbindung), Nothing)
                Loop
            Catch ex As Exception
                ' The port was closed.
            End Try
        End Sub

        Private Sub Melden(ByVal verbindung As TcpClient)
            If verbindung Is client AndAlso InBufferCount > 0 Then RaiseEvent OnComm(Me, EventArgs.Empty)
        End Sub

    End Class

End Namespace
