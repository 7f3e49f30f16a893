' Stand-in for the ESP8266 Wi-Fi module: its AT firmware, on standard input and output, which
' socat joins to a pty (esp8266.sh). The access points that it knows come on the command line as
' name=password; its Wi-Fi is this machine's loopback, so its TCP links are real loopback sockets.
' AT+CIPSTART connects to the address in the variable ESP8266_REMOTE (the loopback address unless
' set), whatever host the command names.
Module Esp8266
    ReadOnly Output As Stream = Console.OpenStandardOutput()
    ReadOnly Gate As New Object
    ReadOnly AccessPoints As New Dictionary(Of String, String)
    ReadOnly Links(4) As TcpClient
    ReadOnly Accepted(4) As Boolean
    Dim Joined As String
    Dim Mux As Integer
    Dim Server As TcpListener
    Dim SendLink, SendLeft As Integer ' AT+CIPSEND: the link, and how many bytes still go to it

    Sub Main(ByVal args() As String)
        For Each pair In args
            Dim parts = pair.Split({"="c}, 2)
            AccessPoints(parts(0)) = If(parts.Length > 1, parts(1), "")
        Next
        Dim input = Console.OpenStandardInput()
        Dim line As New StringBuilder
        Dim data As New MemoryStream
        Dim b = input.ReadByte()
        Do While b >= 0
            Write(New Byte() {CByte(b)}) ' echo on
            If SendLeft > 0 Then
                data.WriteByte(CByte(b))
                SendLeft -= 1
                If SendLeft = 0 Then
                    Try
                        Links(SendLink).GetStream().Write(data.ToArray(), 0, CInt(data.Length))
                        Answer("SEND OK")
                    Catch ex As Exception
                        Answer("SEND FAIL")
                    End Try
                    data.SetLength(0)
                End If
            Else
                line.Append(ChrW(b))
                Dim text = line.ToString()
                If text.EndsWith(vbCrLf) Then
                    line.Clear()
                    Dim start = text.IndexOf("AT")
                    If start >= 0 Then Execute(text.Substring(start, text.Length - start - 2))
                End If
            End If
            b = input.ReadByte()
        Loop
    End Sub

    Sub Execute(ByVal command As String)
        Dim m As Match = Nothing
        If command = "AT" OrElse command = "AT+CIOBAUD=9600" OrElse command = "AT+CIOBAUD=115200" _
            OrElse command = "AT+CWLIF" OrElse Regex.IsMatch(command, "^AT\+CWMODE=[123]$") Then
            Answer("OK")
        ElseIf command = "AT+RST" Then
            Answer("OK")
            Thread.Sleep(200)
            SyncLock Gate
                Joined = Nothing
                Mux = 0
                StopServer()
                For id = 0 To 4
                    CloseLink(id)
                Next
            End SyncLock
            Report("ready")
        ElseIf command = "AT+CWLAP" Then
            ' Each access point is listed with just its encryption (3 for any password, 0 for
            ' none) and its name; the real firmware's +CWLAP lines also carry signal strength, MAC
            ' address and channel.
            Answer("OK", AccessPoints.Select(Function(ap) "+CWLAP:(" & If(ap.Value = "", 0, 3) & ",""" & ap.Key & """)").ToArray())
        ElseIf command = "AT+CWJAP?" Then
            Answer("OK", If(Joined Is Nothing, "No AP", "+CWJAP:""" & Joined & """"))
        ElseIf command = "AT+CWQAP" Then
            Joined = Nothing
            Answer("OK")
        ElseIf Match(command, "^AT\+CWJAP=""(.*)"",""(.*)""$", m) Then
            Dim ssid = m.Groups(1).Value, password As String = Nothing
            If ssid = "" AndAlso m.Groups(2).Value = "" Then
                Joined = Nothing
                Answer("OK")
            ElseIf AccessPoints.TryGetValue(ssid, password) AndAlso password = m.Groups(2).Value Then
                Joined = ssid
                Answer("OK", "WIFI CONNECTED", "WIFI GOT IP")
            Else
                ' 2: wrong password, 3: no such access point.
                Answer("FAIL", "+CWJAP:" & If(password Is Nothing, 3, 2))
            End If
        ElseIf command = "AT+CIFSR" Then
            ' Only the station address is given; the real firmware's answer also has a
            ' +CIFSR:STAMAC line.
            Answer("OK", "+CIFSR:STAIP,""" & If(Joined Is Nothing, "0.0.0.0", IPAddress.Loopback.ToString()) & """")
        ElseIf Match(command, "^AT\+CIPMUX=([01])$", m) Then
            Mux = CInt(m.Groups(1).Value)
            Answer("OK")
        ElseIf command = "AT+CIPMUX?" Then
            Answer("OK", "+CIPMUX:" & Mux)
        ElseIf command = "AT+CIPSERVER=0" Then
            StopServer()
            Answer("OK")
        ElseIf Match(command, "^AT\+CIPSERVER=1,(\d+)$", m) Then
            Answer(If(Mux = 1 AndAlso StartServer(CInt(m.Groups(1).Value)), "OK", "ERROR"))
        ElseIf Match(command, "^AT\+CIPSTART=([0-4]),""TCP"",""[^""]*"",(\d+)$", m) Then
            Dim id = CInt(m.Groups(1).Value)
            Dim client As New TcpClient
            Try
                If Links(id) IsNot Nothing Then Throw New InvalidOperationException("ALREADY CONNECTED")
                client.Connect(If(Environment.GetEnvironmentVariable("ESP8266_REMOTE"), IPAddress.Loopback.ToString()), CInt(m.Groups(2).Value))
                SyncLock Gate ' OK comes before what the link receives
                    Open(id, client, False)
                    Answer("OK")
                End SyncLock
            Catch ex As Exception
                client.Close()
                Answer("ERROR")
            End Try
        ElseIf Match(command, "^AT\+CIPSEND=([0-4]),(\d+)$", m) AndAlso Links(CInt(m.Groups(1).Value)) IsNot Nothing Then
            SendLink = CInt(m.Groups(1).Value)
            SendLeft = CInt(m.Groups(2).Value)
            Write(Encoding.ASCII.GetBytes(vbCrLf & "OK" & vbCrLf & "> "))
        ElseIf Match(command, "^AT\+CIPCLOSE=([0-4])$", m) Then
            Answer(If(CloseLink(CInt(m.Groups(1).Value)), "OK", "ERROR"))
        ElseIf command = "AT+CIPSTATUS" Then
            Dim status As New List(Of String)
            SyncLock Gate
                For id = 0 To 4
                    If Links(id) IsNot Nothing Then
                        Dim remote = CType(Links(id).Client.RemoteEndPoint, IPEndPoint)
                        status.Add("+CIPSTATUS:" & id & ",""TCP"",""" & remote.Address.ToString() & """," & remote.Port & "," _
                                   & CType(Links(id).Client.LocalEndPoint, IPEndPoint).Port & "," & If(Accepted(id), 1, 0))
                    End If
                Next
            End SyncLock
            ' 2: got IP, 3: links open, 5: no access point joined.
            status.Insert(0, "STATUS:" & If(Joined Is Nothing, 5, If(status.Count > 0, 3, 2)))
            Answer("OK", status.ToArray())
        Else
            Answer("ERROR")
        End If
    End Sub

    Function Match(ByVal command As String, ByVal pattern As String, ByRef m As Match) As Boolean
        m = Regex.Match(command, pattern)
        Return m.Success
    End Function

    Function StartServer(ByVal port As Integer) As Boolean
        SyncLock Gate
            If Server IsNot Nothing Then Return True
            Try
                Server = New TcpListener(IPAddress.Loopback, port)
                Server.Start()
            Catch ex As SocketException
                Server = Nothing
                Return False
            End Try
            Dim listener = Server
            Dim accepting As New Thread(
                Sub()
                    Try
                        Do
                            Dim client = listener.AcceptTcpClient()
                            SyncLock Gate
                                Dim id = Array.IndexOf(Links, Nothing)
                                If id < 0 Then client.Close() Else Open(id, client, True)
                            End SyncLock
                        Loop
                    Catch ex As Exception
                    End Try
                End Sub)
            accepting.IsBackground = True
            accepting.Start()
            Return True
        End SyncLock
    End Function

    Sub StopServer()
        SyncLock Gate
            If Server IsNot Nothing Then Server.Stop()
            Server = Nothing
        End SyncLock
    End Sub

    ' The link reports what its peer sends as +IPD, and CLOSED when the peer closes it.
    Sub Open(ByVal id As Integer, ByVal client As TcpClient, ByVal fromServer As Boolean)
        SyncLock Gate
            Links(id) = client
            Accepted(id) = fromServer
            Report(id & ",CONNECT")
        End SyncLock
        Dim reading As New Thread(
            Sub()
                Dim buffer(2047) As Byte
                Dim count As Integer
                Do
                    Try
                        count = client.GetStream().Read(buffer, 0, buffer.Length)
                    Catch ex As Exception
                        count = 0
                    End Try
                    If count = 0 Then Exit Do
                    SyncLock Gate
                        Write(Encoding.ASCII.GetBytes(vbCrLf & "+IPD," & id & "," & count & ":"))
                        Write(buffer.Take(count).ToArray())
                    End SyncLock
                Loop
                SyncLock Gate
                    If Links(id) Is client Then CloseLink(id)
                End SyncLock
            End Sub)
        reading.IsBackground = True
        reading.Start()
    End Sub

    Function CloseLink(ByVal id As Integer) As Boolean
        SyncLock Gate
            If Links(id) Is Nothing Then Return False
            Links(id).Close()
            Links(id) = Nothing
            Report(id & ",CLOSED")
            Return True
        End SyncLock
    End Function

    ' The module's answer: its lines, a blank line, then OK, ERROR or FAIL.
    Sub Answer(ByVal result As String, ByVal ParamArray lines() As String)
        Report(String.Join(vbCrLf, lines.Concat({"", result})))
    End Sub

    Sub Report(ByVal text As String)
        Write(Encoding.ASCII.GetBytes(text & vbCrLf))
    End Sub

    Sub Write(ByVal bytes() As Byte)
        SyncLock Gate
            Output.Write(bytes, 0, bytes.Length)
            Output.Flush()
        End SyncLock
    End Sub
End Module
