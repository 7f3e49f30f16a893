' Drives the real Form1 as a user does, against the ESP8266 stand-in (stubs/esp8266.sh) on a pty.
<TestFixture, Apartment(ApartmentState.STA)>
Public Class Form1Tests
    Const Pty = "/tmp/esp8266-tests"
    Dim StandIn As Process
    Dim Form As Form1
    Dim Watcher As Windows.Forms.Timer
    ReadOnly Messages As New List(Of String)

    <OneTimeSetUp> Sub StartStandIn()
        File.Delete(Pty)
        ' The script, four folders up from the test output directory, gets the pty path and one
        ' access point, MyHomeAP with password esp8266pass, which the join tests rely on.
        StandIn = Process.Start("bash", """" & TestContext.CurrentContext.TestDirectory & "/../../../../stubs/esp8266.sh"" " & Pty & " MyHomeAP=esp8266pass")
        For i = 1 To 100
            If File.Exists(Pty) Then Exit For
            Thread.Sleep(100)
        Next
    End Sub

    <OneTimeTearDown> Sub StopStandIn()
        StandIn.Kill()
        StandIn.WaitForExit()
    End Sub

    <SetUp> Sub ShowForm()
        Messages.Clear()
        Form = New Form1
        Form.Show()
        ' A Windows Forms timer ticks only while this thread pumps messages: in WaitFor's
        ' DoEvents, or in the modal loop of an open MsgBox. That is how a box shown inside a click
        ' gets read and closed.
        Watcher = New Windows.Forms.Timer With {.Interval = 100}
        AddHandler Watcher.Tick, AddressOf CloseMessages
        Watcher.Start()
    End Sub

    <TearDown> Sub CloseForm()
        Watcher.Dispose()
        Click("Button3") ' Close COM
        Form.Dispose()
    End Sub

    ' A MsgBox is a modal form of its own: its text is kept and it is closed, as a user reads and shuts it.
    Sub CloseMessages(ByVal sender As Object, ByVal e As EventArgs)
        ' ToArray copies first, since closing a form removes it from OpenForms; every open form
        ' other than the test's Form is taken as a message box.
        For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot Form).ToArray()
            Messages.Add(CStr(dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog)))
            dialog.Close()
        Next
    End Sub

    Sub Click(ByVal name As String)
        ' PerformClick runs the handler on this thread and returns when it ends, so a click that
        ' shows a MsgBox returns only after Watcher closes the box.
        CType(Form.Controls(name), Button).PerformClick()
    End Sub

    Function Box(ByVal name As String) As String
        Return Form.Controls(name).Text
    End Function

    Sub OpenPort()
        Form.Controls("TextBox4").Text = Pty
        Click("Button2") ' Open Com
    End Sub

    ' Lets the form's timer collect the stand-in's answers until the terminal box shows the text.
    Sub WaitFor(ByVal text As String)
        Dim deadline = Date.Now.AddSeconds(5)
        Do While Not Box("TextBox1").Contains(text) AndAlso Date.Now < deadline
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Assert.That(Box("TextBox1"), Does.Contain(text))
    End Sub

    <Test> Sub StartShowsTheWindow()
        Assert.That(Form.Visible)
        Assert.That(Form.Text, [Is].EqualTo("ESP8266"))
        Assert.That(Form.Controls.OfType(Of Button)().Count(), [Is].EqualTo(26))
    End Sub

    <Test> Sub LoopbackShowsTheByteAndClsEmptiesTheBox()
        OpenPort()
        Click("Button1") ' Loopback
        WaitFor("A")
        Click("Button4") ' CLS
        Assert.That(Box("TextBox1"), [Is].Empty)
    End Sub

    <Test> Sub BytesFromDelUpAreNotShown()
        OpenPort()
        Form.Controls("TextBox2").Text = "My" & Chr(&H7F) & "AP"
        Click("Button11") ' Join AP
        WaitFor("FAIL")
        Assert.That(Box("TextBox1"), Does.StartWith("AT+CWJAP=""MyAP"""))
    End Sub

    <Test> Sub FailedOpenShowsTheErrorAndLeavesThePortClosed()
        Form.Controls("TextBox4").Text = "/dev/no-such-port"
        Click("Button2")
        Form.Controls("TextBox4").Text = Pty
        Form.Controls("TextBox5").Text = "fast"
        Click("Button2")
        Click("Button5") ' AT test alive
        Const Failed = "Error opening serial port - is another program using the selected COM port?"
        ' Both opens fail, the first on a missing device and the second with TextBox5 set to fast.
        ' The AT test on the still-closed port then gives Serial error.
        Assert.That(Messages, [Is].EqualTo({Failed, Failed, "Serial error"}))
    End Sub

    <Test> Sub AtTestAliveShowsTheLineAndTheAnswer()
        OpenPort()
        Click("Button5")
        WaitFor("AT" & vbCrLf & vbCrLf & "OK")
        Assert.That(Box("Label5"), [Is].EqualTo("AT" & vbCrLf))
    End Sub

    <Test> Sub JoinApThenCurrentApReportsTheSsid()
        OpenPort()
        Form.Controls("TextBox3").Text = "esp8266pass"
        Click("Button11") ' Join AP
        WaitFor("WIFI GOT IP")
        Click("Button12") ' Current AP
        WaitFor("+CWJAP:""MyHomeAP""")
    End Sub

    <Test> Sub JoinApWithAWrongPasswordFails()
        OpenPort()
        Form.Controls("TextBox3").Text = "wrong"
        Click("Button11")
        WaitFor("+CWJAP:2" & vbCrLf & vbCrLf & "FAIL")
    End Sub

    <Test> Sub MudTestCarriesTheLinkAndClose4EndsIt()
        Dim mud As New TcpListener(IPAddress.Loopback, 2000)
        mud.Start()
        Try
            OpenPort()
            Click("Button20") ' CIPMUX=1
            Click("Button18") ' MUD test
            WaitFor("4,CONNECT")
            Using peer = mud.AcceptTcpClient()
                peer.GetStream().Write(Text.Encoding.ASCII.GetBytes("Welcome"), 0, 7)
                WaitFor("+IPD,4,7:Welcome")
                Click("Button22") ' Close4
                WaitFor("4,CLOSED")
                Assert.That(peer.GetStream().Read(New Byte(0) {}, 0, 1), [Is].EqualTo(0))
            End Using
        Finally
            mud.Stop()
        End Try
    End Sub

    Shared Function Browse() As String
        Using browser As New TcpClient("127.0.0.1", 80)
            browser.ReceiveTimeout = 10000
            ' 18 is the byte count of the request: 14 for the request line and 4 for the two CR LF
            ' pairs.
            browser.GetStream().Write(Text.Encoding.ASCII.GetBytes("GET / HTTP/1.0" & vbCrLf & vbCrLf), 0, 18)
            Return New StreamReader(browser.GetStream()).ReadToEnd()
        End Using
    End Function

    <Test> Sub ServePageSendsHelloAndClosesTheLink()
        OpenPort()
        Click("Button20")
        Click("Button21") ' Server On
        WaitFor("AT+CIPSERVER=1,80" & vbCrLf & vbCrLf & "OK")
        Dim page = Task.Run(AddressOf Browse)
        WaitFor("0,CONNECT")
        Click("Button25") ' Serve page
        Assert.That(page.Result, [Is].EqualTo("Hello" & vbCrLf))
    End Sub

    <Test> Sub RunServerAnswersEachGetWithACountUntilStopped()
        OpenPort()
        Click("Button20")
        Dim pages As Task(Of String()) = Nothing
        Dim deadline = Date.Now.AddSeconds(30)
        ' The Run Server click does not return until Stop server. This timer, ticking inside that
        ' click, starts the browsers and ends the loop once both pages arrive or 30 s pass.
        Dim browsing As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler browsing.Tick,
            Sub()
                If pages Is Nothing AndAlso Box("TextBox1").Contains("AT+CIPSERVER=1,80" & vbCrLf & vbCrLf & "OK") Then
                    ' The array runs the two Browse calls in order, so the second GET starts only
                    ' after the first page closes; the expected counts 0 and 1 follow that order.
                    pages = Task.Run(Function() {Browse(), Browse()})
                ElseIf (pages IsNot Nothing AndAlso pages.IsCompleted) OrElse Date.Now > deadline Then
                    browsing.Stop()
                    Click("Button26") ' Stop server
                End If
            End Sub
        browsing.Start()
        Click("Button24") ' Run Server: returns when the loop ends
        browsing.Dispose()
        Assert.That(pages.Result, [Is].EqualTo({"Hello" & vbCrLf & " 0" & vbCrLf, "Hello" & vbCrLf & " 1" & vbCrLf}))
        Assert.That(Messages, [Is].EqualTo({"Server stopped"}))
    End Sub

    <Test> Sub RunServerWithThePortClosedWaitsForStopServer()
        ' With the port never opened, the test expects the Run Server loop to show Serial error
        ' twice before the click at 500 ms stops it.
        Dim stopping As New Windows.Forms.Timer With {.Interval = 500}
        AddHandler stopping.Tick,
            Sub()
                stopping.Stop()
                Click("Button26")
            End Sub
        stopping.Start()
        Click("Button24")
        stopping.Dispose()
        Assert.That(Messages, [Is].EqualTo({"Serial error", "Serial error", "Server stopped"}))
    End Sub
End Class
