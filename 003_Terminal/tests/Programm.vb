''' <summary>
''' Exiting the terminal ends its process, so the test of exiting runs it in a process of its own:
''' "Terminal.Tests.exe [BAUDRATE SEKUNDE]" starts it, prints its baud rate and log seconds, sets
''' the given ones, and exits with Yes.
''' </summary>
Module Programm

    <STAThread>
    Sub Main(ByVal args() As String)
        Dim f As Terminal.frmTerminal = Ui.Starten()
        Console.WriteLine(f.cboBaudrate.Text & " " & f.cboSekunde.Text)
        If args.Length > 1 Then
            f.cboBaudrate.Text = args(0)
            f.cboSekunde.Text = args(1)
        End If
        f.Close()
        Environment.Exit(2)
    End Sub

End Module
