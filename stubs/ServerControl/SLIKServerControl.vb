' Stand-in for the server control (stubs/): the real control is a Windows ActiveX control that
' can't be had here. SLIKServer creates this class by its ProgID off Windows. It keeps the tags and
' settings it is given, registers the server in the current user's registry, serves clients on a
' TCP port (ClientPort.vb), and raises its events by calling the sink's methods by name, as a COM
' control calls an event interface.

''' <summary>
''' The server control: ISLIKServer3, with a connection point for the _ISLIKServerEvents3 sink.
''' </summary>
<ProgId("ServerControl.SLIKServerControl")>
Partial Public Class SLIKServerControl
    Implements ISLIKServer3, IConnectionPointContainer, IConnectionPoint

    ''' <summary>The IID of _ISLIKServerEvents3, the event interface that the sink implements.</summary>
    Private Shared ReadOnly EventsIID As New Guid("44A80AE2-08FF-11d6-A2A5-0001024220DD")
    ''' <summary>
    ''' Any other IID gives Nothing here and no error, where a COM connection point container fails
    ''' the call with CONNECT_E_NOCONNECTION.
    ''' </summary>
    Private sink As Object

    Public Property ProgID As String = "ServerControl.SimpleServer" Implements ISLIKServer3.ProgID
    Public Property CLSID As String = "{4222B392-BDA8-4638-8A1B-71064F8F6AA7}" Implements ISLIKServer3.CLSID
    Public Property AppID As String Implements ISLIKServer3.AppID
    Public Property AppName As String Implements ISLIKServer3.AppName
    Public Property Description As String Implements ISLIKServer3.Description
    Public Property VendorName As String Implements ISLIKServer3.VendorName
    Public Property MaxUpdateRate As Integer Implements ISLIKServer3.MaxUpdateRate
    Public Property ServerStatus As ServerStatusEnum Implements ISLIKServer3.ServerStatus
    Public Property StatsSamplePeriod As Integer Implements ISLIKServer3.StatsSamplePeriod
    Public Property UseBuiltinBrowser As Boolean Implements ISLIKServer3.UseBuiltinBrowser
    Public Property NamespaceDelimiter As String Implements ISLIKServer3.NamespaceDelimiter
    Public Property COMCallTracingEnabled As Boolean Implements ISLIKServer3.COMCallTracingEnabled
    Public Property SecurityGranularity As SecurityGranularityEnum Implements ISLIKServer3.SecurityGranularity
    Public Property SecurityPrivateEnabled As Boolean Implements ISLIKServer3.SecurityPrivateEnabled
    Public Property SecurityNTEnabled As Boolean Implements ISLIKServer3.SecurityNTEnabled
    Public ReadOnly Property TraceLevel As TraceLevelEnum Implements ISLIKServer3.TraceLevel
    Public ReadOnly Property TraceDest As TraceDestEnum Implements ISLIKServer3.TraceDest
    Public ReadOnly Property TraceFileName As String Implements ISLIKServer3.TraceFileName
    Public ReadOnly Property SLIKTags As ISLIKTags = New SLIKTags() Implements ISLIKServer3.SLIKTags
    ''' <summary>The stand-in keeps no statistics.</summary>
    Public ReadOnly Property SLIKStatistics As ISLIKStatistics Implements ISLIKServer3.SLIKStatistics

    ''' <summary>
    ''' Writes ProgID to CLSID and CLSID to the program's path under the current user's classes.
    ''' </summary>
    Public Sub RegisterServer() Implements ISLIKServer3.RegisterServer
        Using key = Registry.CurrentUser.CreateSubKey("Software\Classes\" & ProgID & "\CLSID")
            key.SetValue("", CLSID)
        End Using
        Using key = Registry.CurrentUser.CreateSubKey("Software\Classes\CLSID\" & CLSID & "\LocalServer32")
            key.SetValue("", Reflection.Assembly.GetEntryAssembly().Location)
        End Using
    End Sub

    Public Sub UnregisterServer() Implements ISLIKServer3.UnregisterServer
        Registry.CurrentUser.DeleteSubKeyTree("Software\Classes\" & ProgID, False)
        Registry.CurrentUser.DeleteSubKeyTree("Software\Classes\CLSID\" & CLSID, False)
    End Sub

    Public Sub SetTraceInfo(traceLevel As TraceLevelEnum, Optional TraceDest As TraceDestEnum = TraceDestEnum.sdaTraceToIgnore, Optional TraceFileName As String = "", Optional MaxFileSize As Integer = 10000000) Implements ISLIKServer3.SetTraceInfo
        _TraceLevel = traceLevel
        _TraceDest = TraceDest
        _TraceFileName = TraceFileName
    End Sub

#Region "OPC UA settings: kept and read back; the stand-in has no OPC UA server"
    Private opcUAEnabled As Boolean
    Private opcUAConfig As String
    Private opcUAApplicationDirectory As String

    Public Sub SetOpcUAEnable(EnableOpcUA As Boolean) Implements ISLIKServer3.SetOpcUAEnable
        opcUAEnabled = EnableOpcUA
    End Sub

    Public Sub SetOpcUAConfigFile(ConfigType As UAConfigEnum, OPCUAConfig As String) Implements ISLIKServer3.SetOpcUAConfigFile
        opcUAConfig = OPCUAConfig
    End Sub

    Public Sub ReadOpcUAConfigFile(ByRef OPCUAConfig As String) Implements ISLIKServer3.ReadOpcUAConfigFile
        OPCUAConfig = opcUAConfig
    End Sub

    Public Sub SetOpcUAApplicationDirectory(ApplicationDirectory As String) Implements ISLIKServer3.SetOpcUAApplicationDirectory
        opcUAApplicationDirectory = ApplicationDirectory
    End Sub

    Public Sub GetOPCUAApplicationDirectory(ByRef ApplicationDirectory As String) Implements ISLIKServer3.GetOPCUAApplicationDirectory
        ApplicationDirectory = opcUAApplicationDirectory
    End Sub

    Public Sub RestartOpcUAServer() Implements ISLIKServer3.RestartOpcUAServer
        Throw New NotSupportedException("The stand-in has no OPC UA server.")
    End Sub

    Public Sub CreateOpcUACertificate(CertLocation As UACertLocationEnum, NodeName As String, URI As String, CommonName As String, Organization As String, OrganizationUnit As String, Location As String, State As String, Country As String, CertLocation1 As String, CertLocation2 As String, ByRef Thumbprint As String) Implements ISLIKServer3.CreateOpcUACertificate
        Throw New NotSupportedException("The stand-in creates no certificates.")
    End Sub
#End Region

#Region "Connection point for the event sink"
    Public Sub FindConnectionPoint(ByRef riid As Guid, ByRef ppCP As IConnectionPoint) Implements IConnectionPointContainer.FindConnectionPoint
        ppCP = If(riid = EventsIID, Me, Nothing)
    End Sub

    Public Sub EnumConnectionPoints(ByRef ppEnum As IEnumConnectionPoints) Implements IConnectionPointContainer.EnumConnectionPoints
        ' Throws in this stub, where a COM connection point container hands back an enumerator of
        ' its connection points.
        Throw New NotImplementedException()
    End Sub

    Public Sub GetConnectionInterface(ByRef pIID As Guid) Implements IConnectionPoint.GetConnectionInterface
        pIID = EventsIID
    End Sub

    Public Sub GetConnectionPointContainer(ByRef ppCPC As IConnectionPointContainer) Implements IConnectionPoint.GetConnectionPointContainer
        ppCPC = Me
    End Sub

    ''' <summary>Keeps the one sink; its cookie is 1.</summary>
    Public Sub Advise(pUnkSink As Object, ByRef pdwCookie As Integer) Implements IConnectionPoint.Advise
        ' A second Advise replaces the first sink here, where a COM connection point keeps each
        ' sink under a cookie of its own.
        sink = pUnkSink
        pdwCookie = 1
    End Sub

    Public Sub Unadvise(dwCookie As Integer) Implements IConnectionPoint.Unadvise
        ' The cookie is not checked: any Unadvise drops the sink.
        sink = Nothing
    End Sub

    Public Sub EnumConnections(ByRef ppEnum As IEnumConnections) Implements IConnectionPoint.EnumConnections
        ' Throws in this stub, where a COM connection point hands back an enumerator of its sinks.
        Throw New NotImplementedException()
    End Sub
#End Region
End Class
