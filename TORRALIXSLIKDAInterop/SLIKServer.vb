' Hosts a COM server control inside a Windows Forms AxHost so .NET code can configure it, start it
' and answer its callbacks as ordinary events. Every property and method checks the held interface
' `ocx` and forwards the call to it. `ocx` is filled either by AxHost's own activation through
' AttachInterfaces on Windows, or by CreateObject inside CreateHandle on other platforms.
' Callbacks from the control reach the nested multicaster, which packs their parameters into
' mutable EventArgs objects and calls the Raise methods. The Raise methods run the handlers on the
' form's thread through Invoke, and the multicaster then copies fields the handlers set back into
' the ByRef parameters the control reads. The handle must therefore exist before any member is
' used, and handlers reply to the control only by writing to the args' public fields.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

''' <summary>
''' DefaultEvent makes OnClientConnect the event a designer wires up when the control is
''' double-clicked, and ToolboxItem and DesignTimeVisible let the wrapper be placed on a form from
''' the toolbox.
''' </summary>
<ComponentModel.DefaultEvent("OnClientConnect"), Drawing.ToolboxBitmap(GetType(SLIKDA.Interop.SLIKServer)), ComponentModel.DesignTimeVisible(true), AxHost.ClsidAttribute("69323d51-f7f9-42c2-9a46-10d70f07428b"), ComponentModel.ToolboxItem(true)> _
Public Class SLIKServer
    Inherits AxHost
    Implements ISLIKServer3

    ''' <summary>
    ''' The control's interface that all properties and methods forward to; it stays Nothing until
    ''' AttachInterfaces succeeds or the non-Windows branch of CreateHandle creates the object, and
    ''' every member throws InvalidActiveXStateException while it is Nothing.
    ''' </summary>
    Private ocx As ISLIKServer3
    ''' <summary>
    ''' Sink object registered with the control's event connection point; it turns COM callbacks
    ''' into calls on the Raise methods of this instance.
    ''' </summary>
    Private eventMulticaster As SLIKServerEventMulticaster
    ''' <summary>
    ''' Connection made in CreateSink on the Windows path and broken in DetachSink; the non-Windows
    ''' path in CreateHandle never assigns it.
    ''' </summary>
    Private cookie As AxHost.ConnectionPointCookie


    ''' <summary>
    ''' Each event is raised only through its Raise method below, and handlers answer the control by
    ''' changing fields of the eventArgs object, which are copied back to the control after all
    ''' handlers return.
    ''' </summary>
    Public Event OnClientConnect(ByVal sender As Object, ByVal eventArgs As OnClientConnectEventArgs)
    Public Event OnClientDisconnect(ByVal sender As Object, ByVal eventArgs As OnClientDisconnectEventArgs)
    Public Event OnTrace(ByVal sender As Object, ByVal eventArgs As OnTraceEventArgs)
    Public Event OnCreateBrowser(ByVal sender As Object, ByVal eventArgs As OnCreateBrowserEventArgs)
    Public Event OnValidateTag(ByVal sender As Object, ByVal eventArgs As OnValidateTagEventArgs)
    Public Event OnAddTag(ByVal sender As Object, ByVal eventArgs As OnAddTagEventArgs)
    Public Event OnRemoveTag(ByVal sender As Object, ByVal eventArgs As OnRemoveTagEventArgs)
    Public Event OnTagActiveStateChange(ByVal sender As Object, ByVal eventArgs As OnTagActiveStateChangeEventArgs)
    ''' <summary>
    ''' OnRead, OnWrite, OnWriteVQT and OnUpdate carry batches as parallel arrays whose first Count
    ''' entries line up by index, so Tags(i), AccessPaths(i) and Errors(i) describe the same item.
    ''' </summary>
    Public Event OnRead(ByVal sender As Object, ByVal eventArgs As OnReadEventArgs)
    Public Event OnWrite(ByVal sender As Object, ByVal eventArgs As OnWriteEventArgs)
    Public Event OnWriteVQT(ByVal sender As Object, ByVal eventArgs As OnWriteVQTEventArgs)
    Public Event OnUpdate(ByVal sender As Object, ByVal eventArgs As OnUpdateEventArgs)
    ''' <summary>
    ''' Carries the user name and password exactly as the control passed them; the handler's reply
    ''' goes back through the UserSID and Result fields.
    ''' </summary>
    Public Event OnAuthenticate(ByVal sender As Object, ByVal eventArgs As OnAuthenticateEventArgs)
    Public Event OnAccessCheck(ByVal sender As Object, ByVal eventArgs As OnAccessCheckEventArgs)

    Public Sub New()
        ' AxHost uses this class id string to create the ActiveX control when the handle is
        ' created on Windows; no COM object exists yet after construction.
        MyBase.New("44A80AE7-08FF-11d6-A2A5-0001024220DD")
    End Sub


    ''' <summary>
    ''' Hidden serialization visibility keeps the designer from writing this value into generated
    ''' form code, so it must be set at run time once the control exists, and the same applies to
    ''' every property marked this way below.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(1), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ProgID() As String Implements ISLIKServer3.ProgID
        Get
            ' Same guard as every member: before the control is attached, the call fails with the
            ' member name and invoke kind instead of a NullReferenceException.
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("ProgID", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            ' The value comes straight from the control on every read; nothing is cached in the
            ' wrapper.
            Return ocx.ProgID
        End Get
        Set(ByVal value As String)
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("ProgID", _
                AxHost.ActiveXInvokeKind.PropertySet)
            End If
            ' The value is passed through unchanged; any check on the format happens inside the
            ' control, not here.
            ocx.ProgID = value
        End Set
    End Property


    ''' <summary>
    ''' The GUIDEditor attribute gives this string property a custom property-grid editor; the
    ''' stored value is still a plain string handed to the control.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(2), _
    System.ComponentModel.Editor(GetType(GUIDEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property CLSID() As String Implements ISLIKServer3.CLSID
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("CLSID", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.CLSID
        End Get
        Set(ByVal value As String)
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("CLSID", _
                AxHost.ActiveXInvokeKind.PropertySet)
            End If
            ocx.CLSID = value
        End Set
    End Property


    ''' <summary>
    ''' Edited with the same GUIDEditor as CLSID and forwarded the same way.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(3), _
    System.ComponentModel.Editor(GetType(GUIDEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property AppID() As String Implements ISLIKServer3.AppID
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("AppID", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.AppID
        End Get
        Set(ByVal value As String)
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("AppID", _
                AxHost.ActiveXInvokeKind.PropertySet)
            End If
            ocx.AppID = value
        End Set
    End Property


    ''' <summary>
    ''' Plain string pass-through, guarded like ProgID.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(4), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property AppName() As String Implements ISLIKServer3.AppName
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("AppName", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.AppName
        End Get
        Set(ByVal value As String)
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("AppName", _
                AxHost.ActiveXInvokeKind.PropertySet)
            End If
            ocx.AppName = value
        End Set
    End Property


    ''' <summary>
    ''' Plain string pass-through, guarded like ProgID.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(5), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Description() As String Implements ISLIKServer3.Description
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("Description", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.Description
        End Get
        Set(ByVal value As String)
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("Description", _
                AxHost.ActiveXInvokeKind.PropertySet)
            End If
            ocx.Description = value
        End Set
    End Property


    ''' <summary>
    ''' Plain string pass-through, guarded like ProgID.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(6), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property VendorName() As String Implements ISLIKServer3.VendorName
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("VendorName", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.VendorName
        End Get
        Set(ByVal value As String)
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("VendorName", _
                AxHost.ActiveXInvokeKind.PropertySet)
            End If
            ocx.VendorName = value
        End Set
    End Property


    ''' <summary>
    ''' No range check is made here; whatever Integer the caller sets reaches the control as is.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(7), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property MaxUpdateRate() As Integer Implements ISLIKServer3.MaxUpdateRate
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("MaxUpdateRate", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.MaxUpdateRate
        End Get
        Set(ByVal value As Integer)
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("MaxUpdateRate", _
                AxHost.ActiveXInvokeKind.PropertySet)
            End If
            ocx.MaxUpdateRate = value
        End Set
    End Property


    ''' <summary>
    ''' Settable as well as readable, so code can change the status by assigning a ServerStatusEnum
    ''' value, which the control receives directly.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(8), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ServerStatus() As ServerStatusEnum Implements ISLIKServer3.ServerStatus
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("ServerStatus", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.ServerStatus
        End Get
        Set(ByVal value As ServerStatusEnum)
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("ServerStatus", _
                AxHost.ActiveXInvokeKind.PropertySet)
            End If
            ocx.ServerStatus = value
        End Set
    End Property


    ''' <summary>
    ''' Read-only and hidden from the property grid; its value is whatever the control reports at
    ''' the moment of the call.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(9), _
    System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property InUse() As Boolean Implements ISLIKServer3.InUse
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("InUse", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.InUse
        End Get
    End Property


    ''' <summary>
    ''' Integer pass-through with no range check in the wrapper.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(10), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property StatsSamplePeriod() As Integer Implements ISLIKServer3.StatsSamplePeriod
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("StatsSamplePeriod", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.StatsSamplePeriod
        End Get
        Set(ByVal value As Integer)
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("StatsSamplePeriod", _
                AxHost.ActiveXInvokeKind.PropertySet)
            End If
            ocx.StatsSamplePeriod = value
        End Set
    End Property


    ''' <summary>
    ''' Boolean pass-through; the setting is held by the control, not by the wrapper.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(11), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property UseBuiltinBrowser() As Boolean Implements ISLIKServer3.UseBuiltinBrowser
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("UseBuiltinBrowser", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.UseBuiltinBrowser
        End Get
        Set(ByVal value As Boolean)
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("UseBuiltinBrowser", _
                AxHost.ActiveXInvokeKind.PropertySet)
            End If
            ocx.UseBuiltinBrowser = value
        End Set
    End Property


    ''' <summary>
    ''' String pass-through; the wrapper does not check length or content.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(12), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property NamespaceDelimiter() As String Implements ISLIKServer3.NamespaceDelimiter
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("NamespaceDelimiter", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.NamespaceDelimiter
        End Get
        Set(ByVal value As String)
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("NamespaceDelimiter", _
                AxHost.ActiveXInvokeKind.PropertySet)
            End If
            ocx.NamespaceDelimiter = value
        End Set
    End Property


    ''' <summary>
    ''' Boolean pass-through, guarded like the others.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(13), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property COMCallTracingEnabled() As Boolean Implements ISLIKServer3.COMCallTracingEnabled
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("COMCallTracingEnabled ", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.COMCallTracingEnabled
        End Get
        Set(ByVal value As Boolean)
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("COMCallTracingEnabled", _
                AxHost.ActiveXInvokeKind.PropertySet)
            End If
            ocx.COMCallTracingEnabled = value
        End Set
    End Property


    ''' <summary>
    ''' Enum pass-through; any value of SecurityGranularityEnum is forwarded without a check.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(14), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SecurityGranularity() As SecurityGranularityEnum Implements ISLIKServer3.SecurityGranularity
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("COMCallTracingEnabled ", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.SecurityGranularity
        End Get
        Set(ByVal value As SecurityGranularityEnum)
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("COMCallTracingEnabled", _
                AxHost.ActiveXInvokeKind.PropertySet)
            End If
            ocx.SecurityGranularity = value
        End Set
    End Property


    ''' <summary>
    ''' Boolean pass-through, guarded like the others.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(15), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SecurityPrivateEnabled() As Boolean Implements ISLIKServer3.SecurityPrivateEnabled
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("COMCallTracingEnabled ", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.SecurityPrivateEnabled
        End Get
        Set(ByVal value As Boolean)
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("COMCallTracingEnabled", _
                AxHost.ActiveXInvokeKind.PropertySet)
            End If
            ocx.SecurityPrivateEnabled = value
        End Set
    End Property


    ''' <summary>
    ''' Hidden from both the property grid and IntelliSense, but still public and callable from
    ''' code, forwarding like the others.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(16), _
    System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Public Property SecurityNTEnabled() As Boolean Implements ISLIKServer3.SecurityNTEnabled
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("COMCallTracingEnabled ", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.SecurityNTEnabled
        End Get
        Set(ByVal value As Boolean)
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("COMCallTracingEnabled", _
                AxHost.ActiveXInvokeKind.PropertySet)
            End If
            ocx.SecurityNTEnabled = value
        End Set
    End Property


    ''' <summary>
    ''' Read-only here; SetTraceInfo is the only member of this class that hands a trace level to
    ''' the control.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(17), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property TraceLevel() As TraceLevelEnum Implements ISLIKServer3.TraceLevel
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("TraceLevel", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.TraceLevel
        End Get
    End Property


    ''' <summary>
    ''' Read-only; reports the destination last accepted by the control, which this class sets only
    ''' through SetTraceInfo.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(18), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property TraceDest() As TraceDestEnum Implements ISLIKServer3.TraceDest
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("TraceDest", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.TraceDest
        End Get
    End Property


    ''' <summary>
    ''' Read-only; mirrors the file name the control holds, which this class passes only through
    ''' SetTraceInfo.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(19), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property TraceFileName() As String Implements ISLIKServer3.TraceFileName
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("TraceFileName", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.TraceFileName
        End Get
    End Property


    ''' <summary>
    ''' Returns the control's tag collection object itself, so changes made through it act on the
    ''' control directly.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(20), _
    System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SLIKTags() As ISLIKTags Implements ISLIKServer3.SLIKTags
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("SLIKTags", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.SLIKTags
        End Get
    End Property


    ''' <summary>
    ''' Returns the control's statistics object directly; nothing is copied or cached by the
    ''' wrapper.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(21), _
    System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SLIKStatistics() As ISLIKStatistics Implements ISLIKServer3.SLIKStatistics
        Get
            If (ocx Is Nothing) Then
                Throw New AxHost.InvalidActiveXStateException("SLIKStatistics", _
                AxHost.ActiveXInvokeKind.PropertyGet)
            End If
            Return ocx.SLIKStatistics
        End Get
    End Property


    ''' <summary>
    ''' Forwards to the control; property values set earlier through this wrapper are already held
    ''' by the control when this runs.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(22)> _
    Public Sub StartServer() Implements ISLIKServer3.StartServer
        If (ocx Is Nothing) Then
            Throw New AxHost.InvalidActiveXStateException("StartServer", _
            AxHost.ActiveXInvokeKind.MethodInvoke)
        End If
        ocx.StartServer()
    End Sub


    ''' <summary>
    ''' Forwards the registration request to the control with no arguments of its own.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(23)> _
    Public Sub RegisterServer() Implements ISLIKServer3.RegisterServer
        If (ocx Is Nothing) Then
            Throw New AxHost.InvalidActiveXStateException("RegisterServer", _
            AxHost.ActiveXInvokeKind.MethodInvoke)
        End If
        ocx.RegisterServer()
    End Sub


    ''' <summary>
    ''' Forwards to the control, mirroring RegisterServer.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(24)> _
    Public Sub UnregisterServer() Implements ISLIKServer3.UnregisterServer
        If (ocx Is Nothing) Then
            Throw New AxHost.InvalidActiveXStateException("UnregisterServer", _
            AxHost.ActiveXInvokeKind.MethodInvoke)
        End If
        ocx.UnregisterServer()
    End Sub


    ''' <summary>
    ''' When only TraceLevel is given, the declared defaults for destination, file name and maximum
    ''' size are filled in by the compiler and sent to the control unchanged.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(25)> _
    Public Sub SetTraceInfo(ByVal TraceLevel As TraceLevelEnum, _
                    Optional ByVal TraceDest As TraceDestEnum = TraceDestEnum.sdaTraceToIgnore, _
                    Optional ByVal TraceFileName As String = "", _
                    Optional ByVal MaxFileSize As Integer = 10000000) Implements ISLIKServer3.SetTraceInfo
        If (ocx Is Nothing) Then
            Throw New AxHost.InvalidActiveXStateException("SetTraceInfo", _
            AxHost.ActiveXInvokeKind.MethodInvoke)
        End If
        ' All four values are forwarded in declaration order, so the control sees the defaults
        ' exactly as written in the signature.
        ocx.SetTraceInfo(TraceLevel, TraceDest, TraceFileName, MaxFileSize)
    End Sub


    ''' <summary>
    ''' Reason is forwarded verbatim; the wrapper adds no text of its own.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(26)> _
    Public Sub RequestDisconnect(ByVal Reason As String) Implements ISLIKServer3.RequestDisconnect
        If (ocx Is Nothing) Then
            Throw New AxHost.InvalidActiveXStateException("RequestDisconnect", _
            AxHost.ActiveXInvokeKind.MethodInvoke)
        End If
        ocx.RequestDisconnect(Reason)
    End Sub


    ''' <summary>
    ''' Forwards the flag; whether the change takes effect at once is up to the control.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(27)> _
    Public Sub SetOpcUAEnable(ByVal EnableOPCUA As Boolean) Implements ISLIKServer3.SetOpcUAEnable
        If (ocx Is Nothing) Then
            Throw New AxHost.InvalidActiveXStateException("SetOpcUAEnable", _
            AxHost.ActiveXInvokeKind.MethodInvoke)
        End If
        ocx.SetOpcUAEnable(EnableOPCUA)
    End Sub


    ''' <summary>
    ''' Passes the config kind and its string together, so the control receives both in one call.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(28)> _
    Public Sub SetOpcUAConfigFile(ByVal ConfigType As UAConfigEnum, ByVal OPCUAConfig As String) Implements ISLIKServer3.SetOpcUAConfigFile
        If (ocx Is Nothing) Then
            Throw New AxHost.InvalidActiveXStateException("SetOpcUAConfigFile", _
            AxHost.ActiveXInvokeKind.MethodInvoke)
        End If
        ocx.SetOpcUAConfigFile(ConfigType, OPCUAConfig)
    End Sub


    ''' <summary>
    ''' ByRef lets the control write the configuration into the caller's variable; any value the
    ''' caller put there beforehand is also passed in.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(29)> _
    Public Sub ReadOpcUAConfigFile(ByRef OPCUAConfig As String) Implements ISLIKServer3.ReadOpcUAConfigFile
        If (ocx Is Nothing) Then
            Throw New AxHost.InvalidActiveXStateException("ReadOpcUAConfigFile", _
            AxHost.ActiveXInvokeKind.MethodInvoke)
        End If
        ' Passing the ByRef parameter straight on means the control's output lands directly in the
        ' caller's variable.
        ocx.ReadOpcUAConfigFile(OPCUAConfig)
    End Sub


    ''' <summary>
    ''' The directory string is forwarded without a path check.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(30)> _
    Public Sub SetOpcUAApplicationDirectory(ByVal ApplicationDirectory As String) Implements ISLIKServer3.SetOpcUAApplicationDirectory
        If (ocx Is Nothing) Then
            Throw New AxHost.InvalidActiveXStateException("SetOpcUAApplicationDirectory", _
            AxHost.ActiveXInvokeKind.MethodInvoke)
        End If
        ocx.SetOpcUAApplicationDirectory(ApplicationDirectory)
    End Sub


    ''' <summary>
    ''' Output parameter like ReadOpcUAConfigFile: the control fills the caller's variable through
    ''' the ByRef chain.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(31)> _
    Public Sub GetOPCUAApplicationDirectory(ByRef ApplicationDirectory As String) Implements ISLIKServer3.GetOPCUAApplicationDirectory
        If (ocx Is Nothing) Then
            Throw New AxHost.InvalidActiveXStateException("GetOPCUAApplicationDirectory", _
            AxHost.ActiveXInvokeKind.MethodInvoke)
        End If
        ocx.GetOPCUAApplicationDirectory(ApplicationDirectory)
    End Sub


    ''' <summary>
    ''' Forwards with no arguments; the wrapper tracks no restart state.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(32)> _
    Public Sub RestartOpcUAServer() Implements ISLIKServer3.RestartOpcUAServer
        If (ocx Is Nothing) Then
            Throw New AxHost.InvalidActiveXStateException("RestartOpcUAServer", _
            AxHost.ActiveXInvokeKind.MethodInvoke)
        End If
        ocx.RestartOpcUAServer()
    End Sub


    ''' <summary>
    ''' This method is part of ISLIKServer3 and forwards to the control like the others.
    ''' Thumbprint is ByRef so the control can return it to the caller.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(33)> _
    Public Sub CreateOpcUACertificate(ByVal CertLocation As UACertLocationEnum, ByVal NodeName As String, ByVal URI As String, ByVal CommonName As String, ByVal Organization As String, ByVal OrganizationUnit As String, ByVal Location As String, ByVal State As String, ByVal Country As String, ByVal CertLocation1 As String, ByVal CertLocation2 As String, ByRef Thumbprint As String) Implements ISLIKServer3.CreateOpcUACertificate
        If (ocx Is Nothing) Then
            Throw New AxHost.InvalidActiveXStateException("CreateOpcUACertificate", _
            AxHost.ActiveXInvokeKind.MethodInvoke)
        End If
        ' The twelve arguments go to the control in the same order as the signature, so the two
        ' string location fields and the enum location stay paired as the caller gave them.
        ocx.CreateOpcUACertificate(CertLocation, NodeName, URI, CommonName, Organization, OrganizationUnit, Location, State, Country, CertLocation1, CertLocation2, Thumbprint)
    End Sub


    ''' <summary>
    ''' Off Windows there is no COM to host the control: it is created by its ProgID, and the
    ''' multicaster is handed to its connection point as ConnectionPointCookie does on Windows.
    ''' AxHost.ConnectionPointCookie must not be constructed there.
    ''' </summary>
    Protected Overrides Sub CreateHandle()
        ' On Windows the normal AxHost path runs, which creates the ActiveX control from the class
        ' id and then calls AttachInterfaces and CreateSink.
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            MyBase.CreateHandle()
        ElseIf ocx Is Nothing Then
            ' The guard keeps a second handle creation from making a second object and a second
            ' event registration; the cast fails here at once if the created object lacks
            ' ISLIKServer3.
            ocx = CType(CreateObject("ServerControl.SLIKServerControl"), ISLIKServer3)
            ' A new sink is made for this instance; on this path CreateSink is not what registers
            ' it.
            eventMulticaster = New SLIKServerEventMulticaster(Me)
            Dim point As ComTypes.IConnectionPoint = Nothing
            Dim adviseCookie As Integer
            ' The connection point is looked up by the GUID of the event interface, and a failure
            ' here throws out of CreateHandle, since nothing in this branch catches it, unlike
            ' CreateSink.
            CType(ocx, ComTypes.IConnectionPointContainer).FindConnectionPoint(GetType(_ISLIKServerEvents3).GUID, point)
            ' After Advise the control calls the multicaster for each event; the returned cookie
            ' is kept only in the local variable, and the field `cookie` stays unset on this path.
            point.Advise(eventMulticaster, adviseCookie)
        End If
    End Sub

    ''' <summary>
    ''' Off Windows the control has no window of its own, and Control.Invoke would run the handlers
    ''' on the calling thread: the form's window runs them instead, on the form's thread.
    ''' </summary>
    Private Shadows Function Invoke(ByVal method As [Delegate], ByVal ParamArray args() As Object) As Object
        ' On Windows Control.Invoke runs the delegate on the thread that owns this control's
        ' handle and waits for it to return, so changes handlers make are in place when the Raise
        ' method reads the args back.
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then Return MyBase.Invoke(method, args)
        ' FindForm returns Nothing when the control is not on a form, so off Windows the control
        ' has to be placed on a form before any event fires, or this line throws.
        Return FindForm().Invoke(method, args)
    End Function

    'Handles the events during the managed activeX container wrapper object existence    
    Protected Overrides Sub CreateSink()
        Try
            ' A new multicaster replaces any earlier one each time AxHost asks for a sink.
            eventMulticaster = New SLIKServerEventMulticaster(Me)
            ' ConnectionPointCookie finds the control's connection point for _ISLIKServerEvents3
            ' and advises the multicaster; if that fails, the exception is swallowed, `cookie`
            ' stays Nothing, and no events are ever raised, though properties and methods still
            ' work.
            cookie = New AxHost.ConnectionPointCookie(ocx, eventMulticaster, GetType(_ISLIKServerEvents3))
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Called by AxHost when the control is torn down, so the control stops calling back into a
    ''' wrapper that is going away.
    ''' </summary>
    Protected Overrides Sub DetachSink()
        Try
            ' If CreateSink had failed, `cookie` is Nothing, and the resulting exception is
            ' swallowed, so teardown continues either way.
            cookie.Disconnect()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' NotOverridable so derived classes cannot change how `ocx` is obtained; AxHost calls this
    ''' once the underlying object exists.
    ''' </summary>
    Protected NotOverridable Overrides Sub AttachInterfaces()
        Try
            ' If GetOcx fails or the object does not implement ISLIKServer3, the error is
            ' swallowed and `ocx` stays Nothing, so every later member call throws
            ' InvalidActiveXStateException.
            ocx = CType(GetOcx(), ISLIKServer3)
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Shared pattern of every Raise method: return early when no handler is attached, otherwise
    ''' run the handlers through Invoke on the form's thread and hand the args object back through
    ''' ByRef.
    ''' </summary>
    Friend Sub RaiseOnOnClientConnect(ByVal Sender As Object, ByRef e As OnClientConnectEventArgs)
        ' OnClientConnectEvent is the delegate field Visual Basic generates for the
        ' OnClientConnect event; it is Nothing when no handler has been added, and then e goes
        ' back untouched.
        If OnClientConnectEvent Is Nothing Then
            Exit Sub
        End If
        ' A two-slot array is needed because Invoke takes the delegate's arguments as an Object
        ' array in parameter order: sender first, then the args.
        Dim args(1) As Object
        args(0) = Sender
        args(1) = e
        ' Me.Invoke resolves to the private Shadows Invoke of this class, so the platform choice
        ' between the control's own thread and the form's thread is made there.
        Me.Invoke(OnClientConnectEvent, args)
        ' Reading slot 1 back returns the same args object, whose fields the handlers may have
        ' changed, so the caller sees their AcceptConnection answer.
        e = CType(args(1), OnClientConnectEventArgs)
    End Sub

    ''' <summary>
    ''' Nothing is read back by the multicaster for this event, so handler changes to NumClients
    ''' have no effect on the control.
    ''' </summary>
    Friend Sub RaiseOnOnClientDisconnect(ByVal Sender As Object, ByRef e As OnClientDisconnectEventArgs)
        If OnClientDisconnectEvent Is Nothing Then
            Exit Sub
        End If
        Dim args(1) As Object
        args(0) = Sender
        args(1) = e
        Me.Invoke(OnClientDisconnectEvent, args)
        e = CType(args(1), OnClientDisconnectEventArgs)
    End Sub

    ''' <summary>
    ''' Notification only: the multicaster ignores the args after the handlers run.
    ''' </summary>
    Friend Sub RaiseOnOnTrace(ByVal Sender As Object, ByRef e As OnTraceEventArgs)
        If OnTraceEvent Is Nothing Then
            Exit Sub
        End If
        Dim args(1) As Object
        args(0) = Sender
        args(1) = e
        Me.Invoke(OnTraceEvent, args)
        e = CType(args(1), OnTraceEventArgs)
    End Sub

    ''' <summary>
    ''' Handlers may replace Browser and Result on the args; the multicaster copies both back to the
    ''' control.
    ''' </summary>
    Friend Sub RaiseOnOnCreateBrowser(ByVal Sender As Object, ByRef e As OnCreateBrowserEventArgs)
        If OnCreateBrowserEvent Is Nothing Then
            Exit Sub
        End If
        Dim args(1) As Object
        args(0) = Sender
        args(1) = e
        Me.Invoke(OnCreateBrowserEvent, args)
        e = CType(args(1), OnCreateBrowserEventArgs)
    End Sub

    ''' <summary>
    ''' Handlers are expected to set AccessPermissions, CanonicalDataType and Result; all three are
    ''' read back after this returns.
    ''' </summary>
    Friend Sub RaiseOnOnValidateTag(ByVal Sender As Object, ByRef e As OnValidateTagEventArgs)
        If OnValidateTagEvent Is Nothing Then
            Exit Sub
        End If
        Dim args(1) As Object
        args(0) = Sender
        args(1) = e
        Me.Invoke(OnValidateTagEvent, args)
        e = CType(args(1), OnValidateTagEventArgs)
    End Sub

    ''' <summary>
    ''' Only Result is read back by the multicaster for tag additions.
    ''' </summary>
    Friend Sub RaiseOnOnAddTag(ByVal Sender As Object, ByRef e As OnAddTagEventArgs)
        If OnAddTagEvent Is Nothing Then
            Exit Sub
        End If
        Dim args(1) As Object
        args(0) = Sender
        args(1) = e
        Me.Invoke(OnAddTagEvent, args)
        e = CType(args(1), OnAddTagEventArgs)
    End Sub

    ''' <summary>
    ''' Notification only; the Tag object is the control's own, so handlers act on it directly.
    ''' </summary>
    Friend Sub RaiseOnOnRemoveTag(ByVal Sender As Object, ByRef e As OnRemoveTagEventArgs)
        If OnRemoveTagEvent Is Nothing Then
            Exit Sub
        End If
        Dim args(1) As Object
        args(0) = Sender
        args(1) = e
        Me.Invoke(OnRemoveTagEvent, args)
        e = CType(args(1), OnRemoveTagEventArgs)
    End Sub

    ''' <summary>
    ''' Notification only, with the same direct Tag object as OnRemoveTag.
    ''' </summary>
    Friend Sub RaiseOnOnTagActiveStateChange(ByVal Sender As Object, ByRef e As OnTagActiveStateChangeEventArgs)
        If OnTagActiveStateChangeEvent Is Nothing Then
            Exit Sub
        End If
        Dim args(1) As Object
        args(0) = Sender
        args(1) = e
        Me.Invoke(OnTagActiveStateChangeEvent, args)
        e = CType(args(1), OnTagActiveStateChangeEventArgs)
    End Sub

    ''' <summary>
    ''' Handlers fill in Errors and Result; the multicaster returns both, together with wrapped
    ''' tags, to the control.
    ''' </summary>
    Friend Sub RaiseOnOnRead(ByVal Sender As Object, ByRef e As OnReadEventArgs)
        If OnReadEvent Is Nothing Then
            Exit Sub
        End If
        Dim args(1) As Object
        args(0) = Sender
        args(1) = e
        Me.Invoke(OnReadEvent, args)
        e = CType(args(1), OnReadEventArgs)
    End Sub

    ''' <summary>
    ''' Like OnRead, but handlers also get the values to write; only Errors and Result are read
    ''' back.
    ''' </summary>
    Friend Sub RaiseOnOnWrite(ByVal Sender As Object, ByRef e As OnWriteEventArgs)
        If OnWriteEvent Is Nothing Then
            Exit Sub
        End If
        Dim args(1) As Object
        args(0) = Sender
        args(1) = e
        Me.Invoke(OnWriteEvent, args)
        e = CType(args(1), OnWriteEventArgs)
    End Sub

    ''' <summary>
    ''' Like OnWrite, with qualities and timestamps added; only Errors and Result go back.
    ''' </summary>
    Friend Sub RaiseOnOnWriteVQT(ByVal Sender As Object, ByRef e As OnWriteVQTEventArgs)
        If OnWriteVQTEvent Is Nothing Then
            Exit Sub
        End If
        Dim args(1) As Object
        args(0) = Sender
        args(1) = e
        Me.Invoke(OnWriteVQTEvent, args)
        e = CType(args(1), OnWriteVQTEventArgs)
    End Sub

    ''' <summary>
    ''' The only batch event whose AccessPaths are read back after the handlers run; there is no
    ''' Result.
    ''' </summary>
    Friend Sub RaiseOnOnUpdate(ByVal Sender As Object, ByRef e As OnUpdateEventArgs)
        If OnUpdateEvent Is Nothing Then
            Exit Sub
        End If
        Dim args(1) As Object
        args(0) = Sender
        args(1) = e
        Me.Invoke(OnUpdateEvent, args)
        e = CType(args(1), OnUpdateEventArgs)
    End Sub

    ''' <summary>
    ''' Handlers set UserSID and Result to answer the authentication; both are copied back to the
    ''' control.
    ''' </summary>
    Friend Sub RaiseOnAuthenticate(ByVal Sender As Object, ByRef e As OnAuthenticateEventArgs)
        If OnAuthenticateEvent Is Nothing Then
            Exit Sub
        End If
        Dim args(1) As Object
        args(0) = Sender
        args(1) = e
        Me.Invoke(OnAuthenticateEvent, args)
        e = CType(args(1), OnAuthenticateEventArgs)
    End Sub

    ''' <summary>
    ''' Handlers set AccessGranted and Result; both are copied back to the control.
    ''' </summary>
    Friend Sub RaiseOnAccessCheck(ByVal Sender As Object, ByRef e As OnAccessCheckEventArgs)
        If OnAccessCheckEvent Is Nothing Then
            Exit Sub
        End If
        Dim args(1) As Object
        args(0) = Sender
        args(1) = e
        Me.Invoke(OnAccessCheckEvent, args)
        e = CType(args(1), OnAccessCheckEventArgs)
    End Sub

    ''' <summary>
    ''' Receives the COM callbacks of _ISLIKServerEvents3 for one SLIKServer: each method builds an
    ''' args object from the incoming values, raises the managed event, then writes handler results
    ''' into its ByRef parameters.
    ''' </summary>
    Private Class SLIKServerEventMulticaster
        Implements _ISLIKServerEvents3

        ''' <summary>
        ''' The wrapper whose Raise methods are called; it is also passed as the sender, so handlers
        ''' see the SLIKServer, not this sink.
        ''' </summary>
        Private parent As SLIKServer
        Public Sub New(ByVal parent As SLIKServer)
            MyBase.New()
            Me.parent = parent
        End Sub


        <System.Runtime.InteropServices.DispIdAttribute(1)> _
        Public Sub OnClientConnect(ByVal NumClients As Integer, ByRef AcceptConnection As Boolean) Implements _ISLIKServerEvents3.OnClientConnect
            ' For example, when the control passes NumClients 3 and AcceptConnection True and a
            ' handler sets args.AcceptConnection to False, False is written back and the control
            ' reads it as its answer; with no handler, True goes back unchanged.
            Dim args As New OnClientConnectEventArgs(NumClients, AcceptConnection)
            parent.RaiseOnOnClientConnect(parent, args)
            AcceptConnection = args.AcceptConnection
        End Sub

        <System.Runtime.InteropServices.DispIdAttribute(2)> _
        Public Sub OnClientDisconnect(ByVal NumClients As Integer) Implements _ISLIKServerEvents3.OnClientDisconnect
            ' Nothing is returned to the control, so this is a one-way notification.
            Dim args As New OnClientDisconnectEventArgs(NumClients)
            parent.RaiseOnOnClientDisconnect(parent, args)
        End Sub

        <System.Runtime.InteropServices.DispIdAttribute(3)> _
        Public Sub OnTrace(ByVal TraceMessage As String) Implements _ISLIKServerEvents3.OnTrace
            ' The trace text is passed as is; no reply is expected.
            Dim args As New OnTraceEventArgs(TraceMessage)
            parent.RaiseOnOnTrace(parent, args)
        End Sub

        <System.Runtime.InteropServices.DispIdAttribute(4)> _
        Public Sub OnCreateBrowser(ByRef Browser As ISLIKBrowser2, ByRef Result As Integer) Implements _ISLIKServerEvents3.OnCreateBrowser
            ' Browser and Result both start from the incoming values, so if no handler changes
            ' them the control gets its own values back.
            Dim args As New OnCreateBrowserEventArgs(Browser, Result)
            parent.RaiseOnOnCreateBrowser(parent, args)
            Browser = args.Browser
            Result = args.Result
        End Sub

        <System.Runtime.InteropServices.DispIdAttribute(5)> _
        Public Sub OnValidateTag(ByVal Name As String, ByVal RequestedAccessPath As String, ByVal RequestedDataType As Short, ByRef AccessPermissions As Integer, ByRef CanonicalDataType As Short, ByRef Result As Integer) Implements _ISLIKServerEvents3.OnValidateTag
            ' AccessPermissions and CanonicalDataType are not passed to the constructor, so they
            ' start at 0 in the args, and 0 is what goes back to the control unless a handler sets
            ' them; Result starts from the incoming value.
            Dim args As New OnValidateTagEventArgs(Name, RequestedAccessPath, RequestedDataType, Result)
            parent.RaiseOnOnValidateTag(parent, args)
            AccessPermissions = args.AccessPermissions
            CanonicalDataType = args.CanonicalDataType
            Result = args.Result
        End Sub

        <System.Runtime.InteropServices.DispIdAttribute(6)> _
        Public Sub OnAddTag(ByVal Name As String, ByVal RequestedAccessPath As String, ByVal RequestedDataType As Short, ByRef Result As Integer) Implements _ISLIKServerEvents3.OnAddTag
            ' Result starts from the incoming value and is returned as the handler leaves it.
            Dim args As New OnAddTagEventArgs(Name, RequestedAccessPath, RequestedDataType, Result)
            parent.RaiseOnOnAddTag(parent, args)
            Result = args.Result
        End Sub

        <System.Runtime.InteropServices.DispIdAttribute(7)> _
        Public Sub OnRemoveTag(ByVal Tag As ISLIKTag) Implements _ISLIKServerEvents3.OnRemoveTag
            ' The control's tag object goes to handlers directly; nothing is returned.
            Dim args As New OnRemoveTagEventArgs(Tag)
            parent.RaiseOnOnRemoveTag(parent, args)
        End Sub

        <System.Runtime.InteropServices.DispIdAttribute(8)> _
        Public Sub OnTagActiveStateChange(ByVal Tag As ISLIKTag) Implements _ISLIKServerEvents3.OnTagActiveStateChange
            ' Same one-way pattern as OnRemoveTag.
            Dim args As New OnTagActiveStateChangeEventArgs(Tag)
            parent.RaiseOnOnTagActiveStateChange(parent, args)
        End Sub

        <System.Runtime.InteropServices.DispIdAttribute(9)> _
        Public Sub OnRead(ByVal Count As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Tags As System.Array, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef AccessPaths As String(), <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Errors() As Integer, ByRef Result As Integer) Implements _ISLIKServerEvents3.OnRead
            ' The raw Tags array is turned into a typed ISLIKTag array of length Count for
            ' handlers; AccessPaths and Errors are passed as the same array objects, so writes
            ' into args.Errors elements land in the array the control passed.
            Dim args As New OnReadEventArgs(Count, getISLIKTags(Count, Tags), AccessPaths, Errors, Result)
            parent.RaiseOnOnRead(parent, args)
            ' Tags is rebuilt from the original incoming array, not from args.Tags, with each
            ' entry wrapped so it is marshalled back as IDispatch; a handler that replaces
            ' args.Tags has no effect on the control.
            Tags = getDispatchWrappers(Count, Tags)
            ' Whatever array args.Errors points to after the handlers return goes back; for
            ' example with Count 2 and a handler setting args.Errors(1), the control sees that
            ' value at index 1.
            Errors = args.Errors
            Result = args.Result
        End Sub

        <System.Runtime.InteropServices.DispIdAttribute(10)> _
        Public Sub OnWrite(ByVal Count As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Tags As System.Array, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef AccessPaths As String(), <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Values As Object(), <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Errors() As Integer, ByRef Result As Integer) Implements _ISLIKServerEvents3.OnWrite
            ' Values and Errors are passed into the args as received; only Errors and Result are
            ' read back below.
            Dim args As New OnWriteEventArgs(Count, getISLIKTags(Count, Tags), AccessPaths, Values, Errors, Result)
            parent.RaiseOnOnWrite(parent, args)
            ' Same re-wrapping of the incoming tags as in OnRead.
            Tags = getDispatchWrappers(Count, Tags)
            Errors = args.Errors
            Result = args.Result
        End Sub

        <System.Runtime.InteropServices.DispIdAttribute(11)> _
        Public Sub OnWriteVQT(ByVal Count As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Tags As System.Array, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef AccessPaths As String(), <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Values As Object(), <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Qualities() As Short, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Timestamps() As Date, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Errors() As Integer, ByRef Result As Integer) Implements _ISLIKServerEvents3.OnWriteVQT
            ' All six arrays share index positions, so Values(i), Qualities(i) and Timestamps(i)
            ' belong to Tags(i).
            Dim args As New OnWriteVQTEventArgs(Count, getISLIKTags(Count, Tags), AccessPaths, Values, Qualities, Timestamps, Errors, Result)
            parent.RaiseOnOnWriteVQT(parent, args)
            ' Same re-wrapping of the incoming tags as in OnRead.
            Tags = getDispatchWrappers(Count, Tags)
            Errors = args.Errors
            Result = args.Result
        End Sub

        <System.Runtime.InteropServices.DispIdAttribute(12)> _
        Public Sub OnUpdate(ByVal Count As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Tags As System.Array, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef AccessPaths As String(), ByVal groupUpdateRate As Integer) Implements _ISLIKServerEvents3.OnUpdate
            ' groupUpdateRate is passed to handlers for information; it is not returned.
            Dim args As New OnUpdateEventArgs(Count, getISLIKTags(Count, Tags), AccessPaths, groupUpdateRate)
            parent.RaiseOnOnUpdate(parent, args)
            Tags = getDispatchWrappers(Count, Tags)
            ' AccessPaths is the one array read back here, so a handler may replace it or change
            ' its elements before the control reads it.
            AccessPaths = args.AccessPaths
        End Sub

        <System.Runtime.InteropServices.DispIdAttribute(13)> _
        Public Sub OnAuthenticate(ByVal UserName As String, ByVal Password As String, ByRef UserSID As Integer, ByRef Result As Integer) Implements _ISLIKServerEvents3.OnAuthenticate
            ' UserSID and Result start from the incoming values, so with no handler attached they
            ' are returned unchanged.
            Dim args As New OnAuthenticateEventArgs(UserName, Password, UserSID, Result)
            parent.RaiseOnAuthenticate(parent, args)
            UserSID = args.UserSID
            Result = args.Result
        End Sub

        <System.Runtime.InteropServices.DispIdAttribute(14)> _
        Public Sub OnAccessCheck(ByVal UserSID As Integer, ByVal TagName As String, ByRef AccessGranted As Integer, ByRef Result As Integer) Implements _ISLIKServerEvents3.OnAccessCheck
            ' AccessGranted and Result start from the incoming values and are returned as the
            ' handlers leave them.
            Dim args As New OnAccessCheckEventArgs(UserSID, TagName, AccessGranted, Result)
            parent.RaiseOnAccessCheck(parent, args)
            AccessGranted = args.AccessGranted
            Result = args.Result
        End Sub

        ''' <summary>
        ''' The body does nothing, so no managed event is raised and AccessGranted and Result return
        ''' to the control as received.
        ''' </summary>
        <System.Runtime.InteropServices.DispIdAttribute(15)> _
        Public Sub OnAccessCheckNT(ByVal Principal As String, ByVal TagName As String, ByRef AccessGranted As Integer, ByRef Result As Integer) Implements _ISLIKServerEvents3.OnAccessCheckNT
            ' This event not implemented in SLIK DA
        End Sub


        ''' <summary>
        ''' Copies the first Count entries of the incoming COM array into a typed array that
        ''' handlers can index without casts.
        ''' </summary>
        Private Function getISLIKTags(ByVal Count As Integer, ByVal objs As System.Array) As ISLIKTag()
            ' With Count 0 the bounds 0 To -1 give an empty array, so a zero-item batch reaches
            ' handlers as an empty Tags array, not Nothing.
            Dim res(0 To Count - 1) As ISLIKTag
            Dim idx As Integer
            For idx = 0 To Count - 1
                ' Option Strict Off lets the Object returned by GetValue be assigned to ISLIKTag
                ' with a run-time cast; an entry that is not an ISLIKTag fails here, and a Count
                ' larger than the array throws.
                res(idx) = objs.GetValue(idx)
            Next
            Return res
        End Function


        ''' <summary>
        ''' Builds the array returned to the control in place of Tags, one wrapper per entry, so
        ''' each element is marshalled as an IDispatch.
        ''' </summary>
        Private Function getDispatchWrappers(ByVal Count As Integer, ByVal objs As System.Array) As System.Runtime.InteropServices.DispatchWrapper()
            Dim res(0 To Count - 1) As System.Runtime.InteropServices.DispatchWrapper
            Dim idx As Integer
            For idx = 0 To Count - 1
                ' Each wrapper holds the object read from the original array at the same index, so
                ' order and count match what the control sent.
                res(idx) = New DispatchWrapper(objs.GetValue(idx))
            Next
            Return res
        End Function

    End Class

    ''' <summary>
    ''' Every args class below uses public fields, not properties, so handlers write answers
    ''' straight into them and the multicaster reads the same fields back.
    ''' </summary>
    Public Class OnClientConnectEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' Count of clients the control reported; it is not read back after the handlers run.
        ''' </summary>
        Public NumClients As Integer
        ''' <summary>
        ''' Initialised from the control's value; what a handler leaves here decides the connection.
        ''' </summary>
        Public AcceptConnection As Boolean

        Public Sub New(ByVal NumClients As Integer, ByVal AcceptConnection As Boolean)
            MyBase.New()
            Me.NumClients = NumClients
            Me.AcceptConnection = AcceptConnection
        End Sub
    End Class

    Public Class OnClientDisconnectEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' Client count after the disconnect, as the control reported it.
        ''' </summary>
        Public NumClients As Integer

        Public Sub New(ByVal NumClients As Integer)
            MyBase.New()
            Me.NumClients = NumClients
        End Sub
    End Class

    Public Class OnTraceEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' Text from the control; handlers only read it.
        ''' </summary>
        Public TraceMessage As String

        Public Sub New(ByVal TraceMessage As String)
            MyBase.New()
            Me.TraceMessage = TraceMessage
        End Sub
    End Class

    Public Class OnCreateBrowserEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' Handlers may assign their own browser object; it is returned to the control with Result.
        ''' </summary>
        Public Browser As ISLIKBrowser2
        Public Result As Integer

        Public Sub New(ByVal Browser As ISLIKBrowser2, ByVal Result As Integer)
            MyBase.New()
            Me.Browser = Browser
            Me.Result = Result
        End Sub
    End Class

    ''' <summary>
    ''' Carries the tag request and the three answers a handler gives: permissions, canonical type
    ''' and result.
    ''' </summary>
    Public Class OnValidateTagEventArgs
        Inherits EventArgs
        Public Name As String
        Public RequestedAccessPath As String
        Public RequestedDataType As Short
        ''' <summary>
        ''' Not set by the constructor, so it is 0 until a handler assigns it.
        ''' </summary>
        Public AccessPermissions As Integer
        ''' <summary>
        ''' Also left at 0 by the constructor; a handler's value is the one sent back.
        ''' </summary>
        Public CanonicalDataType As Short
        Public Result As Integer

        Public Sub New(ByVal Name As String, ByVal RequestedAccessPath As String, ByVal RequestedDataType As Short, _
            ByVal Result As Integer)
            MyBase.New()
            Me.Name = Name
            Me.RequestedAccessPath = RequestedAccessPath
            Me.RequestedDataType = RequestedDataType
            Me.Result = Result
        End Sub
    End Class

    ''' <summary>
    ''' Same request fields as validation, with Result as the only answer.
    ''' </summary>
    Public Class OnAddTagEventArgs
        Inherits EventArgs
        Public Name As String
        Public RequestedAccessPath As String
        Public RequestedDataType As Short
        Public Result As Integer

        Public Sub New(ByVal Name As String, ByVal RequestedAccessPath As String, ByVal RequestedDataType As Short, _
            ByVal Result As Integer)
            MyBase.New()
            Me.Name = Name
            Me.RequestedAccessPath = RequestedAccessPath
            Me.RequestedDataType = RequestedDataType
            Me.Result = Result
        End Sub
    End Class

    ''' <summary>
    ''' Holds the control's own tag object, not a copy made here.
    ''' </summary>
    Public Class OnRemoveTagEventArgs
        Inherits EventArgs
        Public Tag As ISLIKTag

        Public Sub New(ByVal Tag As ISLIKTag)
            MyBase.New()
            Me.Tag = Tag
        End Sub
    End Class

    ''' <summary>
    ''' Holds the tag whose active state changed, passed as the control gave it.
    ''' </summary>
    Public Class OnTagActiveStateChangeEventArgs
        Inherits EventArgs
        Public Tag As ISLIKTag

        Public Sub New(ByVal Tag As ISLIKTag)
            MyBase.New()
            Me.Tag = Tag
        End Sub
    End Class

    ''' <summary>
    ''' Tags is the typed copy made by getISLIKTags, while AccessPaths and Errors are the arrays the
    ''' control passed, so writing Errors elements answers per item.
    ''' </summary>
    Public Class OnReadEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' Number of items in the batch; it matches the length of Tags built by getISLIKTags.
        ''' </summary>
        Public Count As Integer
        Public Tags() As ISLIKTag
        Public AccessPaths() As String
        Public Errors() As Integer
        Public Result As Integer

        Public Sub New(ByVal Count As Integer, ByVal Tags() As ISLIKTag, _
            ByVal AccessPaths() As String, ByVal Errors() As Integer, ByVal Result As Integer)
            MyBase.New()
            Me.Count = Count
            Me.Tags = Tags
            Me.AccessPaths = AccessPaths
            Me.Errors = Errors
            Me.Result = Result
        End Sub
    End Class

    ''' <summary>
    ''' Values(i) is the value requested for Tags(i); handlers report per-item outcomes in Errors.
    ''' </summary>
    Public Class OnWriteEventArgs
        Inherits EventArgs
        Public Count As Integer
        Public Tags() As ISLIKTag
        Public AccessPaths() As String
        Public Values() As Object
        Public Errors() As Integer
        Public Result As Integer

        Public Sub New(ByVal Count As Integer, ByVal Tags() As ISLIKTag, _
            ByVal AccessPaths() As String, ByVal Values() As Object, ByVal Errors() As Integer, ByVal Result As Integer)
            MyBase.New()
            Me.Count = Count
            Me.Tags = Tags
            Me.AccessPaths = AccessPaths
            Me.Values = Values
            Me.Errors = Errors
            Me.Result = Result
        End Sub
    End Class

    ''' <summary>
    ''' Extends the write batch with Qualities and Timestamps, all indexed like Tags.
    ''' </summary>
    Public Class OnWriteVQTEventArgs
        Inherits EventArgs
        Public Count As Integer
        Public Tags() As ISLIKTag
        Public AccessPaths() As String
        Public Values() As Object
        Public Qualities() As Short
        Public Timestamps() As Date
        Public Errors() As Integer
        Public Result As Integer

        Public Sub New(ByVal Count As Integer, ByVal Tags() As ISLIKTag, _
                       ByVal AccessPaths() As String, ByVal Values() As Object, ByVal Qualities() As Short, _
                       ByVal Timestamps() As Date, ByVal Errors() As Integer, ByVal result As Integer)
            MyBase.New()
            Me.Count = Count
            Me.Tags = Tags
            Me.AccessPaths = AccessPaths
            Me.Values = Values
            Me.Qualities = Qualities
            Me.Timestamps = Timestamps
            Me.Errors = Errors
            ' The lowercase parameter is the constructor argument, and Me.Result names the field,
            ' so the incoming result is stored here.
            Me.Result = result
        End Sub
    End Class

    ''' <summary>
    ''' GroupUpdateRate comes from the control's callback; AccessPaths is the only field read back.
    ''' </summary>
    Public Class OnUpdateEventArgs
        Inherits EventArgs
        Public Count As Integer
        Public Tags() As ISLIKTag
        Public AccessPaths() As String
        Public GroupUpdateRate As Integer

        Public Sub New(ByVal Count As Integer, ByVal Tags() As ISLIKTag, _
            ByVal AccessPaths() As String, ByVal groupUpdateRate As Integer)
            MyBase.New()
            Me.Count = Count
            Me.Tags = Tags
            Me.AccessPaths = AccessPaths
            Me.GroupUpdateRate = groupUpdateRate
        End Sub
    End Class

    ''' <summary>
    ''' Handlers check UserName and Password and answer by setting UserSID and Result.
    ''' </summary>
    Public Class OnAuthenticateEventArgs
        Inherits EventArgs
        Public UserName As String
        Public Password As String
        Public UserSID As Integer
        Public Result As Integer

        Public Sub New(ByVal UserName As String, ByVal Password As String, ByVal UserSID As Integer, ByVal Result As Integer)
            MyBase.New()
            Me.UserName = UserName
            Me.Password = Password
            Me.UserSID = UserSID
            Me.Result = Result
        End Sub
    End Class

    ''' <summary>
    ''' UserSID identifies the user as given by the control; AccessGranted and Result are the
    ''' handler's answer.
    ''' </summary>
    Public Class OnAccessCheckEventArgs
        Inherits EventArgs
        Public UserSID As Integer
        Public TagName As String
        Public AccessGranted As Integer
        Public Result As Integer

        Public Sub New(ByVal UserSID As Integer, ByVal TagName As String, ByVal AccessGranted As Integer, ByVal Result As Integer)
            MyBase.New()
            Me.UserSID = UserSID
            Me.TagName = TagName
            Me.AccessGranted = AccessGranted
            Me.Result = Result
        End Sub
    End Class

    ''' <summary>
    ''' Same shape as OnAccessCheckEventArgs, with a Principal string where that class has a numeric
    ''' UserSID.
    ''' </summary>
    Public Class OnAccessCheckNTEventArgs
        Inherits EventArgs
        Public Principal As String
        Public TagName As String
        Public AccessGranted As Integer
        Public Result As Integer

        Public Sub New(ByVal Principal As String, ByVal TagName As String, ByVal AccessGranted As Integer, ByVal Result As Integer)
            MyBase.New()
            Me.Principal = Principal
            Me.TagName = TagName
            Me.AccessGranted = AccessGranted
            Me.Result = Result
        End Sub
    End Class

    ''' <summary>
    ''' Handler signature matching OnAccessCheckNTEventArgs, in the same sender and eventArgs form
    ''' as the events above.
    ''' </summary>
    Public Delegate Sub OnAccessCheckNTEventHandler(ByVal sender As Object, ByVal eventArgs As OnAccessCheckNTEventArgs)

End Class
