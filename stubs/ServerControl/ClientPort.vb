' The client port of the server control's stand-in (stubs/): on Windows the control's clients come
' over COM; here each client is a TCP connection to 127.0.0.1 that sends one request a line, its
' fields separated by tabs, and gets one answer a line (README).

Partial Public Class SLIKServerControl

    Private listener As TcpListener
    Private ReadOnly clients As New List(Of TcpClient)
    Private ReadOnly clientEvents As New Object()

    Public ReadOnly Property InUse As Boolean Implements ISLIKServer3.InUse
        Get
            SyncLock clients
                Return clients.Count > 0
            End SyncLock
        End Get
    End Property

    ''' <summary>Listens on 127.0.0.1, on the port in SLIKSERVER_PORT, 5150 where it is not set.</summary>
    Public Sub StartServer() Implements ISLIKServer3.StartServer
        listener = New TcpListener(IPAddress.Loopback, CInt(If(Environment.GetEnvironmentVariable("SLIKSERVER_PORT"), "5150")))
        listener.Start()
        ServerStatus = ServerStatusEnum.sdaStatusRunning
        StartBackground(AddressOf AcceptClients)
    End Sub

    ''' <summary>Sends the reason to every client, closes them, and accepts no more.</summary>
    Public Sub RequestDisconnect(reason As String) Implements ISLIKServer3.RequestDisconnect
        listener?.Stop()
        SyncLock clients
            For Each client In clients
                Dim writer As New StreamWriter(client.GetStream())
                writer.WriteLine("DISCONNECT" & vbTab & reason)
                writer.Flush()
                client.Close()
            Next
        End SyncLock
    End Sub

    ''' <summary>Background threads, so that the program ends when its window closes.</summary>
    Private Shared Sub StartBackground(work As Threading.ThreadStart)
        Dim thread As New Threading.Thread(work) With {.IsBackground = True}
        thread.Start()
    End Sub

    Private Sub AcceptClients()
        Try
            Do
                Dim client = listener.AcceptTcpClient()
                StartBackground(Sub() Serve(client))
            Loop
        Catch ex As Exception
            ' RequestDisconnect stopped the listener.
        End Try
    End Sub

    ''' <summary>
    ''' Adds or removes the client and raises OnClientConnect (answering its AcceptConnection) or
    ''' OnClientDisconnect with the new number of clients, one client at a time, so that the numbers
    ''' arrive in order.
    ''' </summary>
    Private Function Connected(client As TcpClient, added As Boolean) As Boolean
        SyncLock clientEvents
            Dim count As Integer
            SyncLock clients
                If added Then clients.Add(client) Else clients.Remove(client)
                count = clients.Count
            End SyncLock
            Dim accept As Boolean = True
            If added Then sink.OnClientConnect(count, accept) Else sink.OnClientDisconnect(count)
            Return accept
        End SyncLock
    End Function

    Private Sub Serve(client As TcpClient)
        Try
            If Connected(client, True) Then
                Dim reader As New StreamReader(client.GetStream())
                Dim writer As New StreamWriter(client.GetStream()) With {.AutoFlush = True}
                Dim line = reader.ReadLine()
                While line IsNot Nothing
                    writer.WriteLine(Answer(line))
                    line = reader.ReadLine()
                End While
            End If
        Catch ex As Exception
            ' The connection broke, or RequestDisconnect closed it.
        End Try
        client.Close()
        Try
            Connected(client, False)
        Catch ex As Exception
            ' The program's window is closing.
        End Try
    End Sub

    ''' <summary>
    ''' READ (from the device: raises OnRead) or CACHE, then tag names: answers name, value, quality,
    ''' timestamp and error for each. WRITE, then name and value pairs: raises OnWrite with the values
    ''' converted to each tag's DataType, and answers the Result and each pair's error. Unknown names
    ''' get sdaEUnknownItemID and are left out of the event; a failed request answers ERROR.
    ''' </summary>
    Private Function Answer(line As String) As String
        Try
            Dim fields = line.Split(ControlChars.Tab)
            Dim writing = fields(0) = "WRITE"
            If Not writing AndAlso fields(0) <> "READ" AndAlso fields(0) <> "CACHE" Then Return "ERROR" & vbTab & "unknown request"
            Dim names = If(writing, fields.Where(Function(field, i) i Mod 2 = 1), fields.Skip(1)).ToArray()
            Dim tags = names.Select(Function(name) SLIKTags(name)).ToArray()
            Dim known = Enumerable.Range(0, tags.Length).Where(Function(i) tags(i) IsNot Nothing).ToArray()
            Dim knownTags As Array = known.Select(Function(i) tags(i)).ToArray()
            Dim errors(known.Length - 1) As Integer, result As Integer
            If writing AndAlso known.Length > 0 Then
                Dim values = known.Select(Function(i) ToDataType(fields(2 * i + 2), tags(i).DataType)).ToArray()
                sink.OnWrite(known.Length, knownTags, New String(known.Length - 1) {}, values, errors, result)
            ElseIf fields(0) = "READ" AndAlso known.Length > 0 Then
                sink.OnRead(known.Length, knownTags, New String(known.Length - 1) {}, errors, result)
            End If

            Dim errorOf = Function(i As Integer) CType(If(tags(i) Is Nothing, OPCDAErrorsEnum.sdaEUnknownItemID, errors(Array.IndexOf(known, i))), OPCDAErrorsEnum).ToString()
            If writing Then Return String.Join(vbTab, {CType(result, OPCDAErrorsEnum).ToString()}.Concat(Enumerable.Range(0, tags.Length).Select(errorOf)))
            Return String.Join(vbTab, Enumerable.Range(0, tags.Length).Select(
                Function(i) String.Join(vbTab, names(i), ValueQualityTimestamp(tags(i)), errorOf(i))))
        Catch ex As Exception
            Return "ERROR" & vbTab & ex.GetBaseException().Message.Replace(vbCr, "").Replace(vbLf, " ")
        End Try
    End Function

    ''' <summary>Value, quality and timestamp; three empty fields for an unknown tag.</summary>
    Private Shared Function ValueQualityTimestamp(tag As ISLIKTag) As String
        If tag Is Nothing Then Return vbTab & vbTab
        Return String.Join(vbTab, Convert.ToString(tag.Value, CultureInfo.InvariantCulture), tag.Quality, tag.Timestamp.ToString("o"))
    End Function

    Private Shared Function ToDataType(text As String, dataType As Short) As Object
        Select Case dataType
            Case VartypeEnum.VT_BOOL : Return Boolean.Parse(text)
            Case VartypeEnum.VT_I4 : Return Integer.Parse(text, CultureInfo.InvariantCulture)
            Case Else : Return text
        End Select
    End Function
End Class
