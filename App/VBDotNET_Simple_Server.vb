Option Strict Off
Option Explicit On

''' <summary>
''' The form hosts the SLIK-DA server control, and its controls hold the data behind the six
''' published tags.
''' </summary>
Public Class VBDotNET_Simple_Server

#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
#End Region
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' Any failure to open the browser is swallowed, so a click can never stop the server.
            Diagnostics.Process.Start("http://www.softwaretoolbox.com/quicklink.asp?partnumber=41262110")

        Catch
            'Sometimes it doesn't work, particularly on Vista.
        End Try
    End Sub

#Region " Server Startup Code "
    'This is the VB.NET syntax for a "field" in this module that will be used from
    'within any method in the server.
    Dim randomizer As New Random()

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Before doing anything else, we check to see whether we are being called by the server.
        'We do this by checking for the regsever and unregserver command line switch.  If either of these is
        'present (and they will not be present during normal operation), we do NOT execute the rest of 
        'form1_load.
        'We do this so that we won't start a server while in the act of registering a server;  that would
        'normally put the system into an infinite loop.

        Dim servermode As Boolean = False
        Dim commandline As String
        ' Command() returns only the arguments, not the program path.
        commandline = Command()
        ' Check "unregserver" before "regserver", because "regserver" is part of "unregserver" and
        ' InStr with CompareMethod.Text ignores case. Swapping the two tests would register the
        ' server when asked to unregister it.
        If InStr(1, commandline, "unregserver", CompareMethod.Text) > 0 Then
            SlikServer1.UnregisterServer()
            servermode = True
        ElseIf InStr(1, commandline, "regserver", CompareMethod.Text) > 0 Then
            SlikServer1.RegisterServer()
            servermode = True
        Else
            'Normal start up of the application.  
            'NOTE THAT you can add additional code, and simply check the 
            'appropriate registry entries to see whether they exist.
        End If

        'if we are pasing through to the server code, then be quiet, don't put up
        'error messages, etc.
        If servermode Then
            ' Leaving here means no tags exist and StartServer is never called, so every UI
            ' handler's Nothing check stays false.
            Exit Sub
        End If

        'ok, so you are in user mode, one can do what is appropriate here.
        'add all of the tags to the server 
        'we only need to do this once, not every startup.  It would make more sense
        'to do this ONLY for a first-time load.
        'NOTE that these would be more appropriately called "ITEMS" in OPC-speak, 
        'but that the naming convention used in SLIK is that "items" are registry
        'objects.  This might eventually mean that stuff belonging in a .NET CONFIG file
        'for the server in SLIK-DA 3.0, might well be "registered" as a tag even
        'though that wasn't really the intent when we made this decision.
        myOpcTags = SlikServer1.SLIKTags
        ' All six tags are read/write, so clients may also overwrite the simulation values.
        Dim accessPermissions As TORRALIX.SLIKDA.Interop.AccessPermissionsEnum = TORRALIX.SLIKDA.Interop.AccessPermissionsEnum.ReadandWrite
        ' These names must match exactly the strings used in the UI handlers, the Timer1_Tick
        ' lookup and the Select Case blocks in OnRead and OnWrite. A new tag needs an entry in
        ' every one of those places.
        myOpcTags.Add("User.CheckBox", accessPermissions, 0, TORRALIX.SLIKDA.Interop.QualityStatusEnum.sdaBad, Now, Nothing)
        myOpcTags.Add("User.Numeric", accessPermissions, 0, TORRALIX.SLIKDA.Interop.QualityStatusEnum.sdaBad, Now, Nothing)
        myOpcTags.Add("User.TextBox", accessPermissions, 0, TORRALIX.SLIKDA.Interop.QualityStatusEnum.sdaBad, Now, Nothing)
        myOpcTags.Add("Simulation.ProgressBar", accessPermissions, 0, TORRALIX.SLIKDA.Interop.QualityStatusEnum.sdaBad, Now, Nothing)
        myOpcTags.Add("Simulation.Numeric", accessPermissions, 0, TORRALIX.SLIKDA.Interop.QualityStatusEnum.sdaBad, Now, Nothing)
        myOpcTags.Add("Simulation.CheckBox", accessPermissions, 0, TORRALIX.SLIKDA.Interop.QualityStatusEnum.sdaBad, Now, Nothing)

        'now set the datatypes
        myOpcTags("User.CheckBox").DataType = TORRALIX.SLIKDA.Interop.VartypeEnum.VT_BOOL
        ' Each data type must match what SetVQT is given: VT_I4 with Convert.ToInt32, VT_BOOL with
        ' Checked and VT_BSTR with Text.
        myOpcTags("User.Numeric").DataType = TORRALIX.SLIKDA.Interop.VartypeEnum.VT_I4
        myOpcTags("User.TextBox").DataType = TORRALIX.SLIKDA.Interop.VartypeEnum.VT_BSTR
        myOpcTags("Simulation.ProgressBar").DataType = TORRALIX.SLIKDA.Interop.VartypeEnum.VT_I4
        myOpcTags("Simulation.Numeric").DataType = TORRALIX.SLIKDA.Interop.VartypeEnum.VT_I4
        myOpcTags("Simulation.CheckBox").DataType = TORRALIX.SLIKDA.Interop.VartypeEnum.VT_BOOL

        'now we can get afraid, very very afraid.  This just starts the OPC Server
        SlikServer1.StartServer()
    End Sub

    'myOpcTags contains the data for ALL of your custom tags, the ones you just created.  They
    'can be changed just like any ordinary collection.  Note that if your server is "locked"
    'the tags cannot be changed.  Depending upon the server's state, it may be necessary to 
    'call server.unlock before making changes to the tags.

    Private myOpcTags As TORRALIX.SLIKDA.Interop.ISLIKTags
#End Region

#Region "User Interface Code"
    'The Exit button MUST be implemented either on a form or somewhere else.
    'Otherwise, one cannot shut down a SLIK-DA server.  
    'Note that while clicking on the X is a non-graceful close, and may log every client off
    'and leave you exposed to trouble, clicking the X is common.  One should at the very least
    'handle that event with a dialog that prevents inadvertent clicks from causing havoc.
    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        ' Button2 (No) is the default, so pressing Enter does not shut the server down.
        If MessageBox.Show("Close the OPC Server and Exit?", "Exit?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Try
                SlikServer1.RequestDisconnect("User Requested Shutdown")
            Catch ex As Exception
                System.Diagnostics.Debug.WriteLine(ex.Message)
            Finally
                ' Exit runs in Finally, so the application closes even when RequestDisconnect
                ' throws.
                Application.Exit()
            End Try
        End If
    End Sub

    'When someone sets the checkbox that requests simulation, enable the timer.
    Private Sub SimulationEnabled_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimulationEnabled.CheckStateChanged
        ' The designer never enables Timer1, so simulation runs only while this box is checked.
        Timer1.Enabled = SimulationEnabled.Checked
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ' NumericUpDown1 limits the interval to 100 to 5000 ms in steps of 100, which keeps
        ' Timer1.Interval positive.
        Timer1.Interval = Convert.ToInt32(NumericUpDown1.Value)
    End Sub

    'When the user changes data on the screen, 
    'set the value of the OPC TAG to show the same value.
    'NOTE that the quality is set to GOOD
    'NOTE that the time of the last change is set to Now

    'Simulation Numeric
    Private Sub SimulationNumeric_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimulationNumeric.ValueChanged
        ' myOpcTags stays Nothing until Form1_Load builds the tags. It also stays Nothing in
        ' register or unregister mode. Designer values that raise this event before then must be
        ' skipped.
        If Not myOpcTags Is Nothing Then
            Dim tag As TORRALIX.SLIKDA.Interop.ISLIKTag
            tag = myOpcTags("Simulation.Numeric")
            tag.SetVQT(Convert.ToInt32(SimulationNumeric.Value), TORRALIX.SLIKDA.Interop.QualityStatusEnum.sdaGood, Now)
        End If
    End Sub

    'Simulation CheckBox
    Private Sub SimulationCheckbox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimulationCheckbox.CheckedChanged
        If Not myOpcTags Is Nothing Then
            Dim tag As TORRALIX.SLIKDA.Interop.ISLIKTag
            tag = myOpcTags("Simulation.CheckBox")
            tag.SetVQT(SimulationCheckbox.Checked, TORRALIX.SLIKDA.Interop.QualityStatusEnum.sdaGood, Now)
        End If
    End Sub

    'User Controls
    Private Sub UserCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles UserCheckBox.CheckedChanged
        If Not myOpcTags Is Nothing Then
            Dim tag As TORRALIX.SLIKDA.Interop.ISLIKTag
            tag = myOpcTags("User.CheckBox")
            tag.SetVQT(UserCheckBox.Checked, TORRALIX.SLIKDA.Interop.QualityStatusEnum.sdaGood, Now)
        End If
    End Sub

    Private Sub UserNumeric_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles UserNumeric.ValueChanged
        If Not myOpcTags Is Nothing Then
            Dim tag As TORRALIX.SLIKDA.Interop.ISLIKTag
            tag = myOpcTags("User.Numeric")
            tag.SetVQT(Convert.ToInt32(UserNumeric.Value), TORRALIX.SLIKDA.Interop.QualityStatusEnum.sdaGood, Now)
        End If
    End Sub

    Private Sub UserTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles UserTextBox.TextChanged
        If Not myOpcTags Is Nothing Then
            Dim tag As TORRALIX.SLIKDA.Interop.ISLIKTag
            tag = myOpcTags("User.TextBox")
            tag.SetVQT(UserTextBox.Text, TORRALIX.SLIKDA.Interop.QualityStatusEnum.sdaGood, Now)
        End If
    End Sub
#End Region

#Region "Simulation Code"
    'The following code is simulation code (and will be commonly found in just about any SLIK 
    'Gateway server.  It causes randomly changing values to come out on the OPC 
    'connection in the three selected tags.
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Next(100) returns 0 to 99, which fits the progress bar's default range of 0 to 100.
        SimulationProgressBar.Value = randomizer.Next(100)
        ' Next(99999) returns 0 to 99998, well under SimulationNumeric's Maximum of 9999999.
        SimulationNumeric.Value = randomizer.Next(99999)
        ' Next(-1, 1) returns only -1 or 0. Convert.ToBoolean turns -1 into True and 0 into False,
        ' so the checkbox flips about half the time.
        SimulationCheckbox.Checked = Convert.ToBoolean(randomizer.Next(-1, 1))
        ' The progress bar has no change handler, so its tag is pushed here. The numeric and
        ' checkbox tags are pushed by their own change handlers when the two lines above change
        ' their values. When a random draw equals the current value, no event fires and that tag
        ' keeps its old timestamp.
        ' In register or unregister mode there are no tags to push.
        If Not myOpcTags Is Nothing Then
            myOpcTags("Simulation.ProgressBar").SetVQT(SimulationProgressBar.Value, _
                TORRALIX.SLIKDA.Interop.QualityStatusEnum.sdaGood, Now)
        End If
        'It is interesting to note that on clients connected (burst speeed default 1 second
        'the simulation numeric normally times out due to a 1000 msec update update rate, i.e.
        'you burst at almost the same speed as the T/O time of the client updates, and so that
        'tag often falls behind, whereas all of the other tags go on up to date.  This shows a 
        'significant characteristic of burst speed and client update rate.

    End Sub

#End Region

#Region "Server Events"

    'Let the user know that a client connection was made.  Note that the code for that may
    'change with novel transport mechanisms, but the information given to the user is the same.
    Private Sub SlikServer1_OnClientConnect(ByVal sender As System.Object, ByVal eventArgs As TORRALIX.SLIKDA.Interop.SLIKServer.OnClientConnectEventArgs) _
    Handles SlikServer1.OnClientConnect
        ' NumClients must stay within ConnectedClients' range of 0 to 10000, or setting Value
        ' fails.
        ConnectedClients.Value = eventArgs.NumClients
    End Sub

    'Let the user know that a client disconnection was requested.  
    Private Sub SlikServer1_OnClientDisconnect(ByVal sender As System.Object, ByVal eventArgs As TORRALIX.SLIKDA.Interop.SLIKServer.OnClientDisconnectEventArgs) _
    Handles SlikServer1.OnClientDisconnect
        ConnectedClients.Value = eventArgs.NumClients
    End Sub


    'Note that these "events" are actually handled (VB.NET) with a delegate.
    'REMEMBER that OPC Write events are queued by the client and one is guaranteed that
    'you will receive every one.  This is because in process control many writes are 
    'temporal like the "recipe change" scenario (write this value to tag A, then tag B,
    'then start process).
    Private Sub SlikServer1_OnWrite(ByVal sender As System.Object, ByVal eventArgs As TORRALIX.SLIKDA.Interop.SLIKServer.OnWriteEventArgs) Handles SlikServer1.OnWrite
        ' This code simply handles incoming OPC client write events.

        Dim Index As Integer
        Dim theTag As TORRALIX.SLIKDA.Interop.ISLIKTag
        Dim value As Object

        'the eventargs supply the tag objects that are being written.
        For Index = 0 To eventArgs.Count - 1
            ' Get the SLIKTag object and new value from the event arguments
            theTag = eventArgs.Tags(Index)
            ' Values is indexed in parallel with Tags. Entry Index belongs to tag Index.
            value = eventArgs.Values(Index)

            'we basically set the data on the UI to the values supplied from the
            'OPC client.  In this case, the path from the server to the 
            'UI is a simple method call, in a non-simulation server it 
            'could actually listen to some physical device, reaching
            'values which could not be otherwise obtained.
            Try
                Select Case theTag.Name
                    ' Setting a control here raises its change handler, which writes the value back
                    ' into the tag with Good quality and the current time.
                    Case "User.CheckBox"
                        UserCheckBox.Checked = Convert.ToBoolean(value)
                    Case "User.Numeric"
                        ' UserNumeric keeps the default range of 0 to 100, and a written value outside
                        ' it is rejected by Value, which answers sdaERange for the item.
                        UserNumeric.Value = Convert.ToInt32(value)
                    Case "User.TextBox"
                        UserTextBox.Text = Convert.ToString(value)
                    Case "Simulation.ProgressBar"
                        ' The written value must fall within the progress bar's range of 0 to 100.
                        SimulationProgressBar.Value = Convert.ToInt32(value)
                    Case "Simulation.Numeric"
                        ' The written value must fall within 0 to 9999999.
                        SimulationNumeric.Value = Convert.ToInt32(value)
                    Case "Simulation.CheckBox"
                        SimulationCheckbox.Checked = Convert.ToBoolean(value)
                End Select

                ' Set the write Error to OPC_E_NOERROR ( = 0)
                eventArgs.Errors(Index) = TORRALIX.SLIKDA.Interop.OPCDAErrorsEnum.sdaSOK
            Catch ex As ArgumentOutOfRangeException
                ' The control refused the value: this item alone fails, with OPC_E_RANGE.
                eventArgs.Errors(Index) = TORRALIX.SLIKDA.Interop.OPCDAErrorsEnum.sdaERange
            End Try
        Next

        ' Set the function return value to 0, or to S_FALSE where an item failed.
        eventArgs.Result = If(eventArgs.Errors.Any(Function(code) code <> TORRALIX.SLIKDA.Interop.OPCDAErrorsEnum.sdaSOK), TORRALIX.SLIKDA.Interop.OPCDAErrorsEnum.sdaSFalse, TORRALIX.SLIKDA.Interop.OPCDAErrorsEnum.sdaSOK)
    End Sub

    'Handle Read events.  
    Private Sub SlikServer1_OnRead(ByVal sender As System.Object, ByVal eventArgs As TORRALIX.SLIKDA.Interop.SLIKServer.OnReadEventArgs) Handles SlikServer1.OnRead
        ' This code simply handles incoming OPC client read events.
        ' An exception handling in this case (VB6) maps to the need to write to a
        ' PLC, then wait for the answer, etc.  That is clearly beyond scope.  Specific
        ' OPC Gateway examples are available for request.

        Dim Index As Integer
        Dim theTag As TORRALIX.SLIKDA.Interop.ISLIKTag

        ' The eventArgs.Tags property is a collection of all
        ' the SLIKTag objects to be read
        For Index = 0 To eventArgs.Count - 1
            ' Get the SLIKTag object being read
            theTag = eventArgs.Tags(Index)

            'we basically query the data on the UI for each value
            'supplied by the OPC client.  
            Select Case theTag.Name
                Case "User.CheckBox"
                    ' Reads are answered from the current screen state, so a read always returns
                    ' what the form shows at that moment.
                    eventArgs.Tags(Index).SetVQT(UserCheckBox.Checked, TORRALIX.SLIKDA.Interop.QualityStatusEnum.sdaGood, System.DateTime.Now)
                Case "User.Numeric"
                    eventArgs.Tags(Index).SetVQT(Convert.ToInt32(UserNumeric.Value), TORRALIX.SLIKDA.Interop.QualityStatusEnum.sdaGood, Now)
                Case "User.TextBox"
                    eventArgs.Tags(Index).SetVQT(UserTextBox.Text, TORRALIX.SLIKDA.Interop.QualityStatusEnum.sdaGood, Now)
                Case "Simulation.ProgressBar"
                    eventArgs.Tags(Index).SetVQT(SimulationProgressBar.Value, TORRALIX.SLIKDA.Interop.QualityStatusEnum.sdaGood, Now)
                Case "Simulation.Numeric"
                    eventArgs.Tags(Index).SetVQT(Convert.ToInt32(SimulationNumeric.Value), TORRALIX.SLIKDA.Interop.QualityStatusEnum.sdaGood, Now)
                Case "Simulation.CheckBox"
                    eventArgs.Tags(Index).SetVQT(SimulationCheckbox.Checked, TORRALIX.SLIKDA.Interop.QualityStatusEnum.sdaGood, Now)
            End Select

            ' Set the read Error to OPC_E_NOERROR ( = 0)
            eventArgs.Errors(Index) = TORRALIX.SLIKDA.Interop.OPCDAErrorsEnum.sdaSOK
        Next

        ' Set the function return value to 0.
        eventArgs.Result = TORRALIX.SLIKDA.Interop.OPCDAErrorsEnum.sdaSOK
    End Sub
#End Region

End Class
