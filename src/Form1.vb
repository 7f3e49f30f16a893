''' <summary>
''' Drives a serial-attached AT-command module from a form. Buttons open the port and send fixed
''' command lines, and a 30 ms timer polls the port and appends printable incoming bytes to
''' TextBox1. Outgoing bytes pass one at a time through OutPacket. InPacket holds incoming data for
''' both the timer poll and the server loop. The port must be opened (Button2) before commands reach
''' the module. Button24 runs a blocking server loop that pauses the timer and answers each "GET"
''' seen in the input over link 0, until Button26 sets StopServer.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Receive buffer of 2001 bytes (indices 0 to 2000); CollectBytes fills up to 2000 of them,
    ''' while the server loop uses only index 0.
    ''' </summary>
    Dim InPacket(2000) As Byte
    Dim OutPacket(2000) As Byte
    ''' <summary>
    ''' Blocks the calling thread, here the UI thread, so the form neither repaints nor reacts to
    ''' clicks during each wait.
    ''' </summary>
    Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Interval = 30
    End Sub

    ''' <summary>
    ''' Takes the port name from TextBox4 and the baud rate from TextBox5, with 8 data bits, no
    ''' parity and one stop bit. A non-numeric baud rate makes CInt throw and lands in the same
    ''' message as a busy port. DiscardInBuffer drops bytes queued before the first poll.
    ''' </summary>
    Public Sub OpenComPort()
        Try
            SerialPort1.PortName = TextBox4.Text
            SerialPort1.BaudRate = CInt(TextBox5.Text)
            SerialPort1.Parity = IO.Ports.Parity.None
            SerialPort1.DataBits = 8
            SerialPort1.StopBits = IO.Ports.StopBits.One
            SerialPort1.Open()
            SerialPort1.DiscardInBuffer()
        Catch ex As Exception
            MsgBox("Error opening serial port - is another program using the selected COM port?")
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        SerialPort1.Close()
    End Sub

    ''' <summary>
    ''' Sends one byte from OutPacket(0); on a closed port nothing is written and no message is
    ''' shown.
    ''' </summary>
    Public Sub SendByte(ByVal c As Byte)
        OutPacket(0) = c
        If SerialPort1.IsOpen = True Then
            SerialPort1.Write(OutPacket, 0, 1)
        End If
    End Sub

    ''' <summary>
    ''' Writes one character per call, with DoEvents between writes so the form keeps updating; Asc
    ''' turns each character into a single byte. Label5 shows the line only after every write
    ''' succeeds, while a closed port throws on the first Write and shows "Serial error" instead.
    ''' </summary>
    Public Sub SendString(ByVal Lineoftext As String)
        Dim i As Integer

        Try
            For i = 1 To Len(Lineoftext)
                OutPacket(0) = Asc(Mid(Lineoftext, i, 1))
                SerialPort1.Write(OutPacket, 0, 1)
                Application.DoEvents()
            Next
            Label5.Text = Lineoftext
        Catch ex As Exception
            MsgBox("Serial error")
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Static counters keep their values between ticks; with Interval 30 the checks below fire
        ' on every 10th, 100th and 600th tick.
        Static ThisSecond, ThisTenSeconds, ThisMinute As Integer
        ' Pausing here and re-enabling at the end measures the next interval from the end of this
        ' handler's work.
        Timer1.Enabled = False ' stop timer ticks
        CollectBytes()
        ThisSecond += 1 ' increment 1 second count (resets to zero after 1 second)
        ThisTenSeconds += 1 ' increment 10 seconds subtimer
        ThisMinute += 1
        ' can try comparison with 100 - not reliable?
        If ThisSecond > 9 Then ' wait for 1 second
            OneSecTimer()
            ThisSecond = 0
        End If
        If ThisTenSeconds > 99 Then
            TenSecTimer()
            ThisTenSeconds = 0 ' start 10 second count again
        End If
        If ThisMinute > 599 Then
            OneMinTimer()
            ThisMinute = 0 ' start 1 minute count again
        End If

        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Drains the input in chunks of at most 2000 bytes until BytesToRead reports zero, so bytes
    ''' that arrive during the loop are taken too. For example, 2500 waiting bytes are read as 2000
    ''' then 500. Only bytes below &amp;H7F are shown; 127 and above are dropped.
    ''' </summary>
    Private Sub CollectBytes() ' get all the bytes in the input buffer
        ' don't worry about whether more arrive while doing this - can do that later
        Dim Bytesavailable As Integer
        Dim i As Integer
        Dim InByte As Byte
        If SerialPort1.IsOpen = True Then
            While True
                If SerialPort1.BytesToRead = 0 Then Exit While ' end loop if no more chars
                Bytesavailable = SerialPort1.BytesToRead
                ' use read count to limit how many bytes removed because may get hung in the loop
                ' if data keeps coming computer should try to keep up
                If Bytesavailable > 2000 Then
                    Bytesavailable = 2000
                End If
                SerialPort1.Read(InPacket, 0, Bytesavailable)
                For i = 1 To Bytesavailable
                    InByte = InPacket(i - 1)
                    If InByte < &H7F Then ' if ascii
                        ' Each append raises TextChanged, which scrolls the box to its end.
                        TextBox1.Text = TextBox1.Text & Chr(InByte)
                    End If
                Next
            End While
        End If
    End Sub

    ''' <summary>
    ''' Called from Timer1_Tick on every 10th tick; TenSecTimer and OneMinTimer below run on every
    ''' 100th and 600th tick, and all three have empty bodies.
    ''' </summary>
    Private Sub OneSecTimer()

    End Sub

    Private Sub TenSecTimer()

    End Sub
    Private Sub OneMinTimer()

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SendByte(65)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The timer starts even if opening fails; CollectBytes then does nothing while the port
        ' stays closed.
        Timer1.Enabled = True
        OpenComPort()
    End Sub


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        TextBox1.Text = ""
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        SendString("AT" & vbCrLf)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        SendString("AT+RST" & vbCrLf)
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        SendString("AT+CIOBAUD=9600" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Chr(&amp;H22) is a double quote, so this sends a join command with an empty quoted name and
    ''' password, then asks for a power cycle.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' clear ap
        SendString("AT+CWJAP=" & Chr(&H22) & Chr(&H22) & "," & Chr(&H22) & Chr(&H22) & vbCrLf)
        MsgBox("Turn power to ESP8266 off then on now")

    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        SendString("AT+CWLAP" & vbCrLf)
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        SendString("AT+CWMODE=3" & vbCrLf)
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ' Wraps the name from TextBox2 and the password from TextBox3 in double quotes.
        SendString("AT+CWJAP=" & Chr(&H22) & TextBox2.Text & Chr(&H22) _
        & "," & Chr(&H22) & TextBox3.Text & Chr(&H22) & vbCrLf)

    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Moving the caret to the end before scrolling keeps the newest received text in view.
        TextBox1.Select(TextBox1.TextLength, 0)
        TextBox1.ScrollToCaret()
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        SendString("AT+CWJAP?" & vbCrLf)
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        SendString("AT+CIPSTATUS" & vbCrLf)
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        SendString("AT+CWLIF" & vbCrLf)

    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        SendString("AT+CIFSR" & vbCrLf)
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        SendString("AT+CWQAP" & vbCrLf)

    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        SendString("AT+CIOBAUD=115200" & vbCrLf)

    End Sub

    ''' <summary>
    ''' Opens TCP link 4 to the host and port 2000 named in the command.
    ''' </summary>
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click

        'MUD Name: Xcite Xtreme adventure
        'Mud Site WWW.DARKERREALMS.ORG
        'Telnet Port: 2000
        SendString("AT+CIPSTART=4," & Chr(&H22) & "TCP" & Chr(&H22) _
        & "," & Chr(&H22) & "WWW.DARKERREALMS.ORG" & Chr(&H22) _
        & ",2000" & vbCrLf)

    End Sub

    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        SendString("AT+CIPMUX?" & vbCrLf)
    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        SendString("AT+CIPMUX=1" & vbCrLf)
    End Sub

    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        SendString("AT+CIPSERVER=1,80" & vbCrLf)

    End Sub

    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        ' close TCP connection with id 4
        SendString("AT+CIPCLOSE=4" & vbCrLf)
    End Sub

    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        SendString("AT+CIPSTART=4," & Chr(&H22) & "TCP" & Chr(&H22) _
        & "," & Chr(&H22) & "WWW.GOOGLE.COM" & Chr(&H22) _
        & ",80" & vbCrLf)

    End Sub

    ''' <summary>
    ''' Announces the byte count on link 0, then sends the text. The count adds 2 for the CRLF
    ''' appended below, and Trim removes the leading space Str puts before positive numbers.
    ''' Example: "Hello" gives "AT+CIPSEND=0,7", then 7 bytes.
    ''' </summary>
    Private Sub Send(ByVal lineoftext As String)
        Dim s As String
        s = "AT+CIPSEND=0," & Trim(Str(Len(lineoftext) + 2)) & vbCrLf ' command start send
        SendString(s)
        Dim i As Integer
        ' About 300 ms (30 × 10 ms) of waiting with events pumped gives the module time to answer
        ' before the data goes out.
        For i = 1 To 30
            Sleep(10)
            Application.DoEvents()
        Next
        SendString(lineoftext & vbCrLf)
        Sleep(300) ' give time to respond

    End Sub
    ''' <summary>
    ''' Send adds a second CRLF, and its count covers both: "Hi" becomes 4 characters, announced as
    ''' 6.
    ''' </summary>
    Private Sub Sendln(ByVal lineoftext As String)
        Send(lineoftext & vbCrLf)
    End Sub

    ''' <summary>
    ''' Replies "Hello" on link 0, then closes that link after a further 500 ms.
    ''' </summary>
    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        Send("Hello")
        Sleep(500)
        ' close TCP connection with id 0
        SendString("AT+CIPCLOSE=0" & vbCrLf)

    End Sub
    ''' <summary>
    ''' Set by Button26 to end the loop in Button24_Click; it is checked once per pass, after
    ''' DoEvents.
    ''' </summary>
    Dim StopServer As Boolean
    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        ' server actually run from here

        Dim InByte As Byte
        Dim NumInFeed As Integer
        Dim Teststring As String
        Teststring = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        StopServer = False
        ' Pausing the timer keeps CollectBytes from taking bytes this loop must inspect.
        Timer1.Enabled = False
        SendString("AT+CIPSERVER=1,80" & vbCrLf)
        Do
            ' A closed port has no bytes to read: the loop waits for Stop server or a new Open Com.
            If SerialPort1.IsOpen AndAlso SerialPort1.BytesToRead > 0 Then
                Do
                    SerialPort1.Read(InPacket, 0, 1)
                    InByte = InPacket(0)
                    TextBox1.Text = TextBox1.Text & Chr(InByte)
                    ' Teststring is a 26-character sliding window: the oldest character drops off
                    ' and the new one is appended, so after "G", "E", "T" arrive its last three
                    ' characters are "GET".
                    Teststring = Mid(Teststring, 2) & Chr(InByte)
                    If Strings.Right(Teststring, 3) = "GET" Then
                        Sleep(500)
                        Send("Hello")
                        ' NumInFeed counts replies sent, starting at 0; Str gives it a leading
                        ' space.
                        Send(Str(NumInFeed))
                        Sleep(500)
                        ' close TCP connection with id 0
                        SendString("AT+CIPCLOSE=0" & vbCrLf)
                        NumInFeed += 1
                    End If
                Loop While SerialPort1.IsOpen AndAlso SerialPort1.BytesToRead <> 0
            End If
            Sleep(10)
            ' DoEvents lets a Button26 click run and set StopServer; without it the loop could not
            ' end.
            Application.DoEvents()
        Loop While StopServer = False
        Timer1.Enabled = True
        MsgBox("Server stopped")
    End Sub

    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click
        ' The loop in Button24_Click stops only at its next check; the module is also told to stop
        ' serving.
        StopServer = True
        SendString("AT+CIPSERVER=0" & vbCrLf)

    End Sub
End Class
