' Stand-in for the licence server that STL2PD asks for its licence; it is not that server.
' It listens on 127.0.0.1 at the port given as its argument, prints each request it receives,
' refuses every checkout with an "Error, ..." answer and answers anything else with "OK".
' It never grants a licence.
Module LicenseServer

    Sub Main(ByVal args() As String)
        Dim Listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        Listener.Start()
        Console.WriteLine("Licence server stand-in listening on 127.0.0.1:" & args(0))
        Do
            Using Client As TcpClient = Listener.AcceptTcpClient()
                Dim Request As String = New StreamReader(Client.GetStream()).ReadLine()
                Console.WriteLine(Request)
                Dim Writer As New StreamWriter(Client.GetStream())
                If Request Like "CHECKOUT *" Then
                    Writer.WriteLine("Error, No licence is available for " & Mid(Request, 10) & ".")
                Else
                    Writer.WriteLine("OK")
                End If
                Writer.Flush()
            End Using
        Loop
    End Sub

End Module
