Imports Tests.FormTests

''' <summary>
''' Each test shows the form on a free port through ShowForm, then talks to its client port over
''' TCP; both helpers come from FormTests through the Imports above.
''' </summary>
Public Class ClientPortTests

    ''' <summary>A client of the port; it pumps the form's messages while it waits for an answer.</summary>
    Private Class Client
        Implements IDisposable

        Private ReadOnly connection As New TcpClient()
        Private ReadOnly reader As IO.StreamReader
        Private ReadOnly writer As IO.StreamWriter

        Public Sub New()
            ' The port is the one UseFreePort put in SLIKSERVER_PORT, so each Using names
            ' ShowForm() ahead of its clients and the variable is set before they connect.
            connection.Connect(IPAddress.Loopback, CInt(Environment.GetEnvironmentVariable("SLIKSERVER_PORT")))
            reader = New IO.StreamReader(connection.GetStream())
            writer = New IO.StreamWriter(connection.GetStream()) With {.AutoFlush = True}
        End Sub

        ''' <summary>Sends one request of tab-separated fields and answers the answer's fields.</summary>
        Public Function Ask(ParamArray fields() As String) As String()
            ' AutoFlush sends the line at once, so the server can answer before Ask starts
            ' waiting.
            writer.WriteLine(String.Join(vbTab, fields))
            Return ReadLine().Split(ControlChars.Tab)
        End Function

        Public Function ReadLine() As String
            ' The read runs on a pool thread while this thread pumps messages: a test below
            ' asserts that the form's OnWrite handler runs on this thread, so the answer depends
            ' on this thread handling its messages.
            Dim line = Task.Run(Function() reader.ReadLine())
            PumpUntil(Function() line.IsCompleted)
            Return line.Result
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Closing ends the server's ReadLine loop for this client, which then raises
            ' OnClientDisconnect with one client fewer.
            connection.Close()
        End Sub
    End Class

    <Fact>
    Public Sub TheFormCountsClientsThatConnectAndLeave()
        Using form = ShowForm(), first As New Client(), second As New Client()
            Dim connectedClients = Find(Of NumericUpDown)(form, "ConnectedClients")
            ' Connections are counted on the server's threads, so the display is polled rather
            ' than read once.
            PumpUntil(Function() connectedClients.Value = 2)
            first.Dispose()
            PumpUntil(Function() connectedClients.Value = 1)
        End Using
    End Sub

    <Fact>
    Public Sub ADeviceReadAnswersTheScreenAndACacheReadTheTag()
        Using form = ShowForm(), client As New Client()
            Find(Of TextBox)(form, "UserTextBox").Text = "some text"
            Find(Of NumericUpDown)(form, "UserNumeric").Value = 33
            ' CACHE answers the stored value without raising OnRead, so it gives this value with
            ' quality 0, while READ below takes the screen's values with quality 192.
            Find(Of SLIKServer)(form, "SlikServer1").SLIKTags("User.TextBox").SetVQT("cached", QualityStatusEnum.sdaBad, Now)

            Dim cache = client.Ask("CACHE", "User.TextBox")
            Assert.Equal({"User.TextBox", "cached", "0"}, cache.Take(3))

            Dim read = client.Ask("READ", "User.TextBox", "User.Numeric", "No.Such")
            Assert.Equal({"User.TextBox", "some text", "192"}, read.Take(3))
            ' Each tag answers five fields, name, value, quality, timestamp and error, so field 4
            ' is the first tag's error, the second tag starts at field 5 and the unknown one at
            ' field 10 with three empty fields.
            Assert.Equal("sdaSOK", read(4))
            Assert.Equal({"User.Numeric", "33", "192"}, read.Skip(5).Take(3))
            Assert.Equal({"No.Such", "", "", "", "sdaEUnknownItemID"}, read.Skip(10))
        End Using
    End Sub

    <Fact>
    Public Sub AWriteSetsTheScreenAndATooLargeNumberAnswersAnError()
        Using form = ShowForm(), client As New Client()
            ' The form's handlers run on the form's thread, as a control's events do.
            Dim handlerThread As Threading.Thread = Nothing
            AddHandler Find(Of SLIKServer)(form, "SlikServer1").OnWrite, Sub(sender, e) handlerThread = Threading.Thread.CurrentThread
            ' Names sit at fields 1, 3 and 5 and values at 2, 4 and 6; the answer is the Result
            ' and then one error per pair, and No.Such is left out of OnWrite.
            Assert.Equal({"sdaSOK", "sdaSOK", "sdaSOK", "sdaEUnknownItemID"},
                         client.Ask("WRITE", "User.Numeric", "42", "User.TextBox", "written text", "No.Such", "1"))
            Assert.Same(Threading.Thread.CurrentThread, handlerThread)
            Assert.Equal(42, Find(Of NumericUpDown)(form, "UserNumeric").Value)
            Assert.Equal("written text", Find(Of TextBox)(form, "UserTextBox").Text)
            Dim tags = Find(Of SLIKServer)(form, "SlikServer1").SLIKTags
            Assert.Equal(42, tags("User.Numeric").Value)
            Assert.Equal("written text", tags("User.TextBox").Value)

            ' The refused item fails alone; the write goes on with the next one.
            Assert.Equal({"sdaSFalse", "sdaERange", "sdaSOK"}, client.Ask("WRITE", "User.Numeric", "500", "User.TextBox", "after"))
            ' 500 was refused, so the tag keeps the 42 written above.
            Assert.Equal({"User.Numeric", "42"}, client.Ask("CACHE", "User.Numeric").Take(2))
            Assert.Equal("after", tags("User.TextBox").Value)

            Assert.Equal({"sdaSOK", "sdaSOK"}, client.Ask("WRITE", "User.CheckBox", "true"))
            ' VT_BOOL makes the server parse "true" with Boolean.Parse, and the cache answers it
            ' in .NET's "True" spelling.
            Assert.Equal({"User.CheckBox", "True", "192"}, client.Ask("CACHE", "User.CheckBox").Take(3))
        End Using
    End Sub

    <Fact>
    Public Sub RequestDisconnectSendsTheReasonToClients()
        Using form = ShowForm(), client As New Client()
            Dim connectedClients = Find(Of NumericUpDown)(form, "ConnectedClients")
            PumpUntil(Function() connectedClients.Value = 1)
            Find(Of SLIKServer)(form, "SlikServer1").RequestDisconnect("User Requested Shutdown")
            Assert.Equal("DISCONNECT" & vbTab & "User Requested Shutdown", client.ReadLine())
            ' RequestDisconnect closes the connection after sending the reason, so the next read
            ' meets the end of the stream.
            Assert.Null(client.ReadLine())
        End Using
    End Sub

End Class
