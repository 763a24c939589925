''' <summary>
''' Client of the licence server at General.LicenseServer ("host:port", from SSTLM): one line of
''' text is sent and one line is read back for each call.
''' </summary>
Public Class _License

    Private Function Request(ByVal LineOutput As String) As String
        Try
            Dim Address() As String = Split(LicenseServer, ":")
            Using Client As New TcpClient(Address(0), CInt(Address(1)))
                Dim Writer As New StreamWriter(Client.GetStream())
                Writer.WriteLine(LineOutput)
                Writer.Flush()
                Dim Answer As String = New StreamReader(Client.GetStream()).ReadLine()
                If Not Answer Is Nothing Then Return Answer
            End Using
        Catch
        End Try
        Return "Error, Unable to reach the licence server (SSTLM=" & LicenseServer & ")."
    End Function

    ' Checks out a licence of Product; the answer holds "Error" when it is refused.
    Public Function CheckLicense(ByVal Product As String, ByVal pcode As Long) As String
        Return Request("CHECKOUT " & Product & " " & pcode)
    End Function

    ' A granting answer is "GRANTED" and its fields, separated by commas.
    Public Function DecodeRetVal(ByVal mesg As String) As Boolean
        details = Split(mesg, ",")
        Return details(0).Trim() = "GRANTED"
    End Function

    Public Sub ReleaseLicense(ByVal Product As String)
        Request("CHECKIN " & Product)
    End Sub

End Class
