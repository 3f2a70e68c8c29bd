Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization



'''<summary>Represents the Win32_TapeDrive WMI Class.</summary>
Public Class TapeDrive
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' This wraps the same object as curObj and exposes its double-underscore system
    ''' properties.
    ''' </summary>
    Private PrivateSystemProperties As TapeDrive.ManagementSystemProperties
    
    '''<Summary>This property represents the latebound object corresponding to the WMI instance<Summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    '''<Summary>If this property is set to true, any changes made to the object through an
    ''' access-property will be committed to the WMI repository, else, the change is not
    ''' propagated..<Summary>
    Private AutoCommitProp As Boolean
    
    '''<Summary>Embedded WMI object<Summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    '''<Summary>Indicates if the instance wraps an embedded object<Summary>
    Private isEmbedded As Boolean
    
    '''<Summary>The WMI namespace in which the class resides<Summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    '''<Summary>The name of the Wmi class whose properties are exposed by this .NET class<Summary>
    Private Shared CreatedClassName As String = "Win32_TapeDrive"
    
    '''<Summary>The management scope (namespace) in which the WMI object resides<Summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    '''<Summary>The WMI object currently wrapped by this instance, either the ManagementObject
    ''' or the embedded object.
    '''<Summary>
    Private curObj As System.Management.ManagementBaseObject
    
    '''<Summary>Creates an instance that is not yet bound to a WMI object<Summary>
    Public Sub New()
        ' No path is given, so the class check is skipped and the wrapper starts without being
        ' bound to any instance.
        Me.New(Nothing, Nothing, Nothing)
    End Sub
    
    '''<Summary>Creates an instance bound to the tape drive with the given DeviceID<Summary>
    Public Sub New(keyDeviceID As String)
        ' The key is turned into a full object path by ConstructPath. No scope is passed, so
        ' the namespace comes from the path and StaticScope is ignored.
        Me.New(Nothing, New System.Management.ManagementPath(TapeDrive.ConstructPath(keyDeviceID)), Nothing)
    End Sub
    
    '''<Summary>Creates an instance bound to the tape drive with the given DeviceID in the given scope<Summary>
    Public Sub New(mgmtScope As System.Management.ManagementScope, keyDeviceID As String)
        ' The scope is used as given together with a path built from the key.
        Me.New(mgmtScope, New System.Management.ManagementPath(TapeDrive.ConstructPath(keyDeviceID)), Nothing)
    End Sub
    
    ''' <summary>
    ''' No scope is passed here, so the namespace is taken from the path.
    ''' </summary>
    Public Sub New(path As System.Management.ManagementPath, getOptions As System.Management.ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub
    
    ''' <summary>
    ''' The default get options of the management library apply.
    ''' </summary>
    Public Sub New(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub
    
    ''' <summary>
    ''' Both scope and options are left to the management library's defaults.
    ''' </summary>
    Public Sub New(path As System.Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub
    
    Public Sub New(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        Me.AutoCommitProp = True
        Me.isEmbedded = False
        ' Only a supplied path is checked. While curObj is still unset, ManagementClassName
        ' returns "Win32_TapeDrive", so this check compares against that name.
        If ((Not (path) Is Nothing) _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' Scope and options are handed on as given, even when they are Nothing. StaticScope is
        ' not consulted by any constructor, only by GetInstances and CreateInstance.
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        ' The system properties wrapper reads from the same object that the typed getters
        ' read. Both must be built from the object that curObj ends up pointing at.
        Me.PrivateSystemProperties = New TapeDrive.ManagementSystemProperties(Me.PrivateLateBoundObject)
        ' Every typed getter reads through curObj. For a bound instance, curObj must be the
        ' ManagementObject itself so that Put, Delete and method calls act on the same data.
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Overload choice is made from the compile-time type. A ManagementObject held in a
    ''' ManagementBaseObject variable reaches the embedded constructor below instead of this
    ''' one.
    ''' </summary>
    Public Sub New(theObject As System.Management.ManagementObject)
        MyBase.New
        Me.AutoCommitProp = True
        Me.isEmbedded = False
        ' An object of another class, or not derived from it, throws ArgumentException. The
        ' object is then never stored.
        If (Me.CheckIfProperClass(theObject) = True) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New TapeDrive.ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' This wraps an object that has no path of its own, such as an embedded property value or
    ''' a method result. For such an instance, Scope and Path read as Nothing, their setters do
    ''' nothing, CommitObject writes nothing, and Reset and SetPowerState return 0 without
    ''' calling WMI.
    ''' </summary>
    Public Sub New(theObject As System.Management.ManagementBaseObject)
        MyBase.New
        Me.AutoCommitProp = True
        Me.isEmbedded = False
        ' The embedded object passes the same class or derivation test as a bound object.
        If (Me.CheckIfProperClass(theObject) = True) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New TapeDrive.ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            ' isEmbedded is set last and is the only flag the other members test to choose
            ' between the bound object and the embedded one.
            Me.isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '''<Summary>Checks whether the object path points to an instance of the proper class<Summary>
    Private Function CheckIfProperClass(mgmtScope As System.Management.ManagementScope, mgmtPath As System.Management.ManagementPath, OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' A path whose class name already matches is accepted without contacting WMI. The
        ' comparison ignores case because WMI class names are case-insensitive, and it uses
        ' the invariant culture so the current locale cannot change the result.
        If ((Not (mgmtPath) Is Nothing) _
                    AndAlso (String.Compare(mgmtPath.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' Otherwise the instance at the path is fetched and its class and ancestry are
            ' inspected. A path without a class name can therefore still pass if it resolves
            ' to a tape drive. This costs a round trip, and an instance that cannot be
            ' retrieved surfaces as an exception from the management library.
            Return Me.CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, mgmtPath, OptionsParam))
        End If
    End Function
    
    '''<Summary>Checks whether the object is of the proper class or derived from it<Summary>
    Private Function CheckIfProperClass(theObj As System.Management.ManagementBaseObject) As Boolean
        ' A direct match on __CLASS accepts the object without looking at its ancestry.
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        End If
        ' __DERIVATION lists every superclass of the object's class. An instance of a class
        ' derived from Win32_TapeDrive is therefore accepted as well.
        Dim parents As System.Array = CType(theObj("__DERIVATION"), System.Array)
        If (Not (parents) Is Nothing) Then
            Dim i As Integer
            i = 0
            Do While (i < parents.Length)
                If (String.Compare(CType(parents.GetValue(i), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                    Return True
                End If
                i = (i + 1)
            Loop
        End If
        ' The object is of an unrelated class. The callers turn this result into
        ' ArgumentException.
        Return False
    End Function
    
    '''<summary>Property returning the namespace of the WMI class.<summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property
    
    '''<summary>Property returning the class name of the WMI class.<summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            ' Without a wrapped object, without a class path, or with an empty __CLASS, the
            ' fixed name Win32_TapeDrive is returned. Otherwise the actual class is returned,
            ' which may be a derived one.
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    strRet = CType(Me.curObj("__CLASS"), String)
                    If ((strRet Is Nothing) _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    '''<summary>The embedded WMI system object<summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As TapeDrive.ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    '''<summary>The embedded WMI object<summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return Me.curObj
        End Get
    End Property
    
    '''<summary>The ManagementScope of the object<summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded object has no scope, so Nothing is returned.
            If (Me.isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Assignment is silently ignored for an embedded object.
            If (Me.isEmbedded = False) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    '''<summary>Indicates whether changes are committed automatically<summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            ' The flag starts True in every constructor. All typed WMI properties here are
            ' read-only, and writes go through CommitObject.
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    '''<summary>The ManagementPath of the object<summary>
    <Browsable(true)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' An embedded object has no path, so Nothing is returned.
            If (Me.isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = False) Then
                ' The new path must name a tape drive or a class derived from it, or
                ' ArgumentException is thrown and the current path is kept. The check compares
                ' against the wrapped object's current class.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    '''<summary>The static ManagementScope of the WMI object<summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' This one shared scope serves every instance and thread, and only GetInstances
            ' and CreateInstance read it.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    '''<summary>Property to show whether the Availability is null<summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsAvailabilityNull() As Boolean
        Get
            If (Me.curObj("Availability") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.Availability WMI Property<summary><remarks>Availability is an enumerated Integer property which represents the current status of the device.<br/><br/>Range of value:<br/>0 = (&quot;Other&quot;)<br/>1 = (&quot;Unknown&quot;)<br/>2 = (&quot;Running/Full Power&quot;)<br/>3 = (&quot;Warning&quot;)<br/>4 = (&quot;In Test&quot;)<br/>5 = (&quot;Not Applicable&quot;)<br/>6 = (&quot;Power Off&quot;)<br/>7 = (&quot;Off Line&quot;)<br/>8 = (&quot;Off Duty&quot;)<br/>9 = (&quot;Degraded&quot;)<br/>10 = (&quot;Not Installed&quot;)<br/>11 = (&quot;Install Error&quot;)<br/>12 = (&quot;Power Save - Unknown&quot;)<br/>13 = (&quot;Power Save - Low Power Mode&quot;)<br/>14 = (&quot;Power Save - Standby&quot;)<br/>15 = (&quot;Power Cycle&quot;)<br/>16 = (&quot;Power Save - Warning&quot;)<br/>17 = (&quot;Paused&quot;)<br/>18 = (&quot;Not Ready&quot;)<br/>19 = (&quot;Not Configured&quot;)<br/>20 = (&quot;Quiesced&quot;)<br/></remarks>
    <Browsable(true), TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), DescriptionAttribute("The availability and status of the device.  For example, the Availability proper"& _ 
        "ty indicates that the device is running and has full power (value=3), or is in a"& _ 
        " warning (4), test (5), degraded (10) or power save state (values 13-15 and 17). "& _ 
        "Regarding the power saving states, these are defined as follows: Value 13 (""Power"& _ 
        " Save - Unknown"") indicates that the device is known to be in a power save mode,"& _ 
        " but its exact status in this mode is unknown; 14 (""Power Save - Low Power Mode"""& _ 
        ") indicates that the device is in a power save state but still functioning, and m"& _ 
        "ay exhibit degraded performance; 15 (""Power Save - Standby"") describes that the "& _ 
        "device is not functioning but could be brought to full power 'quickly'; and value"& _ 
        " 17 (""Power Save - Warning"") indicates that the device is in a warning state, thou"& _ 
        "gh also in a power save mode."), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Availability() As TapeDrive.AvailabilityValues
        Get
            If (Me.curObj("Availability") Is Nothing) Then
                ' A null value yields INVALID_ENUM_VALUE (0) because the named values start at
                ' Other = 1. Use IsAvailabilityNull to tell the two apart.
                Return CType(0,TapeDrive.AvailabilityValues)
            Else
                Return CType(curObj("Availability"),TapeDrive.AvailabilityValues)
            End If
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.Capabilities WMI Property<summary><remarks>Capabilities is an integer array property that captures the media access device's capabilites.<br/><br/>Value range:<br/>0 = (&quot;Unknown&quot;)<br/>1 = (&quot;Other&quot;)<br/>2 = (&quot;Sequential Access&quot;)<br/>3 = (&quot;Random Access&quot;)<br/>4 = (&quot;Supports Writing&quot;)<br/>5 = (&quot;Encryption&quot;)<br/>6 = (&quot;Compression&quot;)<br/>7 = (&quot;Supports Removeable Media&quot;)<br/>8 = (&quot;Manual Cleaning&quot;)<br/>9 = (&quot;Automatic Cleaning&quot;)<br/>10 = (&quot;SMART Notification&quot;)<br/>11 = (&quot;Supports Dual Sided Media&quot;)<br/>12 = (&quot;Predismount Eject Not Required&quot;)<br/></remarks>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("Capabilities of the media access device.  For example, the device may support ""Ra"& _ 
        "ndom Access"", removable media and ""Automatic Cleaning"".  In this case, the values "& _ 
        "3, 7 and 9 would be written to the array. "&Global.Microsoft.VisualBasic.ChrW(10)&"Several of the"& _ 
        " enumerated values require some explanation: 1) Value 11, Supports Dual Sided Me"& _ 
        "dia, distinguishes a Device that can access both sides of dual sided Media, from"& _ 
        " a Device that reads only a single side and requires the Media to be flipped; and"& _ 
        ", 2) Value 12, Predismount Eject Not Required, indicates that Media does not have"& _ 
        " to be explicitly ejected from the Device before being accessed by a PickerEleme"& _ 
        "nt.")> _
    Public ReadOnly Property Capabilities() As TapeDrive.CapabilitiesValues()
        Get
            Dim arrCapabilities As System.Array = CType(curObj("Capabilities"),System.Array)
            If (arrCapabilities Is Nothing) Then
                Return Nothing
            End If
            ' The result keeps WMI's order, so element i pairs with CapabilityDescriptions(i).
            Dim arrEnumValues((arrCapabilities.Length) - 1) As CapabilitiesValues
            Dim i As Integer = 0
            Do While (i < arrCapabilities.Length)
                arrEnumValues(i) = CType(arrCapabilities.GetValue(i),TapeDrive.CapabilitiesValues)
                i = (i + 1)
            Loop
            Return arrEnumValues
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.CapabilityDescriptions WMI Property<summary><remarks>CapabilityDescriptions is an array of strings containing descriptions of the media access device's capabilities. Each entry of this array is related to the entry in the Capabilities array that is located at the same index.</remarks>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("An array of free-form strings providing more detailed explanations for any of th"& _ 
        "e access device features indicated in the Capabilities array. Note, each entry of"& _ 
        " this array is related to the entry in the Capabilities array that is located at"& _ 
        " the same index.")> _
    Public ReadOnly Property CapabilityDescriptions() As String()
        Get
            ' Nothing comes back when WMI holds no value.
            Return CType(curObj("CapabilityDescriptions"),String())
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.Caption WMI Property<summary><remarks>The Caption property is a short textual description (one-line string) of the object.</remarks>
    <Browsable(true), DescriptionAttribute("The Caption property is a short textual description (one-line string) of the object."), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Caption() As String
        Get
            ' String properties return Nothing for a null WMI value and need no companion
            ' Is...Null property.
            Return CType(Me.curObj("Caption"),String)
        End Get
    End Property
    
    '''<summary>Property to show whether the Compression is null<summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsCompressionNull() As Boolean
        Get
            If (Me.curObj("Compression") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.Compression WMI Property<summary><remarks>The Compression property specifies whether hardware data compression is enabled or disabled.<br/><br/>Values: 1 (true) or 0 (false). If true, hardware data compression is enabled.<br/></remarks>
    <Browsable(true), TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), DescriptionAttribute("The Compression property specifies whether hardware data compression is enabled"& _ 
        " or disabled."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: 1 (true) or 0 (false). If true, hardw"& _ 
        "are data compression is enabled."), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Compression() As UInt32
        Get
            If (Me.curObj("Compression") Is Nothing) Then
                ' A value of 0 means compression is disabled, and 0 is also returned when the
                ' value is null. IsCompressionNull separates the two cases.
                Return CType(0,UInt32)
            Else
                Return CType(curObj("Compression"),UInt32)
            End If
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.CompressionMethod WMI Property<summary><remarks>CompressionMethod is a string property that can be used to indicate the media access device's compression scheme. If it is not possible or not desired to describe the compression scheme (perhaps because it is not known), recommend using the following words: &quot;Unknown&quot; to represent that it is not known whether the device supports compression capabilities or not, &quot;Compressed&quot; to represent that the device supports compression capabilities but either its compression scheme is not known or not disclosed, and &quot;Not Compressed&quot; to represent that the devices does not support compression capabilities.</remarks>
    <Browsable(true), DescriptionAttribute("A free form string indicating the algorithm or tool used by the device to support co"& _ 
        "mpression. If it is not possible or not desired to describe the compression schem"& _ 
        "e (perhaps because it is not known), recommend using the following words: ""Unkno"& _ 
        "wn"" to represent that it is not known whether the device supports compression ca"& _ 
        "pabilities or not, ""Compressed"" to represent that the device supports compression"& _ 
        " capabilities but either its compression scheme is not known or not disclosed, an"& _ 
        "d ""Not Compressed"" to represent that the devices does not support compression cap"& _ 
        "abilities."), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CompressionMethod() As String
        Get
            Return CType(Me.curObj("CompressionMethod"),String)
        End Get
    End Property
    
    '''<summary>Property to show whether the ConfigManagerErrorCode is null<summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
        Get
            If (Me.curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.ConfigManagerErrorCode WMI Property<summary><remarks>ConfigManagerErrorCode is an enumerated UInteger property indicating the error code returned by the Configuration Manager.</remarks>
    <Browsable(true), TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), DescriptionAttribute("Indicates the Win32 Configuration Manager error code.  The following values may"& _ 
        " be returned: "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "0"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is working properly. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "1"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is not configured correctly. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "2"&Global.Microsoft.VisualBasic.ChrW(9)&"Windows cannot load the driver for this device. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "3"&Global.Microsoft.VisualBasic.ChrW(9)&"The driver for this device might be corrupted, or your system may be running low on memory or other resources. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "4"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is not working properly. One of its drivers or your registry might be corrupted. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "5"&Global.Microsoft.VisualBasic.ChrW(9)&"The driver for this device needs a resource that Windows cannot manage. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "6"&Global.Microsoft.VisualBasic.ChrW(9)&"The boot configuration for this device conflicts with other devices. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "7"&Global.Microsoft.VisualBasic.ChrW(9)&"Cannot filter. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "8"&Global.Microsoft.VisualBasic.ChrW(9)&"The driver loader for the device is missing. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "9"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "10"&Global.Microsoft.VisualBasic.ChrW(9)&"This device cannot start. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "11"&Global.Microsoft.VisualBasic.ChrW(9)&"This device failed. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "12"&Global.Microsoft.VisualBasic.ChrW(9)&"This device cannot find enough free resources that it can use. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "13"&Global.Microsoft.VisualBasic.ChrW(9)&"Windows cannot verify this device's resources. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "14"&Global.Microsoft.VisualBasic.ChrW(9)&"This device cannot work properly until you restart your computer. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "15"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is not working properly because there is probably a re-enumeration problem. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "16"&Global.Microsoft.VisualBasic.ChrW(9)&"Windows cannot identify all the resources this device uses. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "17"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is asking for an unknown resource type. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "18"&Global.Microsoft.VisualBasic.ChrW(9)&"Reinstall the drivers for this device. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "19"&Global.Microsoft.VisualBasic.ChrW(9)&"Your registry might be corrupted. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "20"&Global.Microsoft.VisualBasic.ChrW(9)&"Failure using the VxD loader. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "21"&Global.Microsoft.VisualBasic.ChrW(9)&"System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "22"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is disabled. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "23"&Global.Microsoft.VisualBasic.ChrW(9)&"System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "24"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is not present, is not working properly, or does not have all its drivers installed. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "25"&Global.Microsoft.VisualBasic.ChrW(9)&"Windows is still setting up this device. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "26"&Global.Microsoft.VisualBasic.ChrW(9)&"Windows is still setting up this device. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "27"&Global.Microsoft.VisualBasic.ChrW(9)&"This device does not have valid log configuration. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "28"&Global.Microsoft.VisualBasic.ChrW(9)&"The drivers for this device are not installed. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "29"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is disabled because the firmware of the device did not give it the required resources. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "30"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is using an Interrupt Request (IRQ) resource that another device is using. "&Global.Microsoft.VisualBasic.ChrW(10)& _
        "31"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is not working properly because Windows cannot load the drivers required for this device."), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ConfigManagerErrorCode() As TapeDrive.ConfigManagerErrorCodeValues
        Get
            If (Me.curObj("ConfigManagerErrorCode") Is Nothing) Then
                ' A null value returns 0, which reads as "working properly". Check
                ' IsConfigManagerErrorCodeNull before trusting that.
                Return CType(0,TapeDrive.ConfigManagerErrorCodeValues)
            Else
                Return CType(curObj("ConfigManagerErrorCode"),TapeDrive.ConfigManagerErrorCodeValues)
            End If
        End Get
    End Property
    
    '''<summary>Property to show whether the ConfigManagerUserConfig is null<summary>
    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
        Get
            If (Me.curObj("ConfigManagerUserConfig") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.ConfigManagerUserConfig WMI Property<summary><remarks>ConfigManagerUserConfig is a boolean property that indicates whether the Device is using a user-defined configuration.</remarks>
    <DescriptionAttribute("Indicates whether the device is using a user-defined configuration."), _
     Browsable(true), TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ConfigManagerUserConfig() As Boolean
        Get
            If (Me.curObj("ConfigManagerUserConfig") Is Nothing) Then
                ' A null value reads as False.
                Return CType(0,Boolean)
            Else
                Return CType(curObj("ConfigManagerUserConfig"),Boolean)
            End If
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.CreationClassName WMI Property<summary><remarks>CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified.</remarks>
    <Browsable(true), DescriptionAttribute("CreationClassName indicates the name of the class or the subclass used in the creation of an"& _ 
        " instance. When used with the other key properties of this class, this property al"& _ 
        "lows all instances of this class and its subclasses to be uniquely identified."), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CreationClassName() As String
        Get
            Return CType(Me.curObj("CreationClassName"),String)
        End Get
    End Property
    
    '''<summary>Property to show whether the DefaultBlockSize is null<summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDefaultBlockSizeNull() As Boolean
        Get
            If (Me.curObj("DefaultBlockSize") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.DefaultBlockSize WMI Property<summary><remarks>DefaultBlockSize is an unsigned 64-bit integer (Uint64) property that defines the default block size, in bytes, for this device.</remarks>
    <TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), DescriptionAttribute("Default block size, in bytes, for this device."), Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DefaultBlockSize() As UInt64
        Get
            If (Me.curObj("DefaultBlockSize") Is Nothing) Then
                ' The block size is in bytes, and a null value reads as 0.
                Return CType(0,UInt64)
            Else
                Return CType(curObj("DefaultBlockSize"),UInt64)
            End If
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.Description WMI Property<summary><remarks>The Description property provides a textual description of the object. </remarks>
    <DescriptionAttribute("The Description property provides a textual description of the object. "), Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(Me.curObj("Description"),String)
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.DeviceID WMI Property<summary><remarks>The DeviceID property contains a string uniquely identifying the tape drive with other devices on the system.</remarks>
    <DescriptionAttribute("The DeviceID property contains a string uniquely identifying the tape drive wit"& _ 
        "h other devices on the system."), _
     Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DeviceID() As String
        Get
            Return CType(Me.curObj("DeviceID"),String)
        End Get
    End Property
    
    '''<summary>Property to show whether the ECC is null<summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsECCNull() As Boolean
        Get
            If (Me.curObj("ECC") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.ECC WMI Property<summary><remarks>The ECC property specifies whether the device supports hardware error correction.<br/><br/>Values: 1 (true) or 0 (false). If true, hardware error correction is supported.<br/></remarks>
    <TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), Browsable(true), DescriptionAttribute("The ECC property specifies whether the device supports hardware error correction."& _ 
        Global.Microsoft.VisualBasic.ChrW(10)&"Values: 1 (true) or 0 (false). If true, hardware error correction is su"& _ 
        "pported."), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ECC() As TapeDrive.ECCValues
        Get
            If (Me.curObj("ECC") Is Nothing) Then
                ' A null value reads as ECCValues.False, the same as a reported absence of
                ' error correction.
                Return CType(0,TapeDrive.ECCValues)
            Else
                Return CType(curObj("ECC"),TapeDrive.ECCValues)
            End If
        End Get
    End Property
    
    '''<summary>Property to show whether the EOTWarningZoneSize is null<summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsEOTWarningZoneSizeNull() As Boolean
        Get
            If (Me.curObj("EOTWarningZoneSize") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.EOTWarningZoneSize WMI Property<summary><remarks>EOTWarningZoneSize is an unsigned integer property that defines the size, in bytes, that comprises the area designated as &quot;end of tape&quot;. Reading or writing in that area generates an &quot;end of tape&quot; warning.</remarks>
    <DescriptionAttribute("EOTWarningZoneSize indicates the size, in bytes, of the area designated as 'end "& _ 
        "of tape'. Access in this area generates an 'end of tape' warning."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     Browsable(true), TypeConverter(GetType(TapeDrive.WMIValueTypeConverter))> _
    Public ReadOnly Property EOTWarningZoneSize() As UInt32
        Get
            If (Me.curObj("EOTWarningZoneSize") Is Nothing) Then
                ' The size is in bytes, and 0 is also returned for null.
                Return CType(0,UInt32)
            Else
                Return CType(curObj("EOTWarningZoneSize"),UInt32)
            End If
        End Get
    End Property
    
    '''<summary>Property to show whether the ErrorCleared is null<summary>
    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsErrorClearedNull() As Boolean
        Get
            If (Me.curObj("ErrorCleared") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.ErrorCleared WMI Property<summary><remarks>ErrorCleared is a boolean property indicating that the error reported in LastErrorCode property is now cleared.</remarks>
    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), DescriptionAttribute("ErrorCleared is a boolean property indicating that the error reported in LastError"& _ 
        "Code property is now cleared.")> _
    Public ReadOnly Property ErrorCleared() As Boolean
        Get
            If (Me.curObj("ErrorCleared") Is Nothing) Then
                ' A null value reads as False, so IsErrorClearedNull tells whether the flag
                ' was reported at all.
                Return CType(0,Boolean)
            Else
                Return CType(curObj("ErrorCleared"),Boolean)
            End If
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.ErrorDescription WMI Property<summary><remarks>ErrorDescription is a free-form string supplying more information about the error recorded in LastErrorCode property, and information on any corrective actions that may be taken.</remarks>
    <DescriptionAttribute("ErrorDescription is a free-form string supplying more information about the err"& _ 
        "or recorded in LastErrorCode property, and information on any corrective actions"& _ 
        " that may be taken."), _
     Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ErrorDescription() As String
        Get
            Return CType(Me.curObj("ErrorDescription"),String)
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.ErrorMethodology WMI Property<summary><remarks>ErrorMethodology is a free-form string describing the type(s) of error detection and correction supported by this device.</remarks>
    <DescriptionAttribute("ErrorMethodology is a free-form string describing the type(s) of error detectio"& _ 
        "n and correction supported by this device."), _
     Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ErrorMethodology() As String
        Get
            Return CType(Me.curObj("ErrorMethodology"),String)
        End Get
    End Property
    
    '''<summary>Property to show whether the FeaturesHigh is null<summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsFeaturesHighNull() As Boolean
        Get
            If (Me.curObj("FeaturesHigh") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.FeaturesHigh WMI Property<summary><remarks>FeaturesHigh specifies the high-order 32 bits of the Device's Features flag.</remarks>
    <DescriptionAttribute("The FeaturesHigh property specifies the high-order 32 bits of the device featur"& _ 
        "es flag."), TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property FeaturesHigh() As UInt32
        Get
            If (Me.curObj("FeaturesHigh") Is Nothing) Then
                ' Together with FeaturesLow this forms one 64-bit flag value, High * 2^32 +
                ' Low. For example, High 1 and Low 2 give 4,294,967,298.
                Return CType(0,UInt32)
            Else
                Return CType(curObj("FeaturesHigh"),UInt32)
            End If
        End Get
    End Property
    
    '''<summary>Property to show whether the FeaturesLow is null<summary>
    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsFeaturesLowNull() As Boolean
        Get
            If (Me.curObj("FeaturesLow") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.FeaturesLow WMI Property<summary><remarks>FeaturesLow specifies the low-order 32 bits of the Device's Features flag.</remarks>
    <DescriptionAttribute("The FeaturesLow property specifies the low-order 32 bits of the device features "& _ 
        "flag."), Browsable(true), TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property FeaturesLow() As UInt32
        Get
            If (Me.curObj("FeaturesLow") Is Nothing) Then
                ' This is the low half of the flag value described under FeaturesHigh.
                Return CType(0,UInt32)
            Else
                Return CType(curObj("FeaturesLow"),UInt32)
            End If
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.Id WMI Property<summary><remarks>The Id property indicates the manufacturer's identifying name of the drive.</remarks>
    <DescriptionAttribute("The Id property indicates the manufacturer's identifying name of the Win32 CD RO"& _ 
        "M drive."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: PLEXTOR CD-ROM PX-12CS 1.01"), _
     Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Id() As String
        Get
            Return CType(Me.curObj("Id"),String)
        End Get
    End Property
    
    '''<summary>Property to show whether the InstallDate is null<summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (Me.curObj("InstallDate") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.InstallDate WMI Property<summary><remarks>The InstallDate property is a datetime value defining when the object was installed. A lack of a value does not indicate that the object is not installed.</remarks>
    <Browsable(true), TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), DescriptionAttribute("The InstallDate property is datetime value indicating when the object was install"& _ 
        "ed. A lack of a value does not indicate that the object is not installed."), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property InstallDate() As Date
        Get
            If (Not (Me.curObj("InstallDate")) Is Nothing) Then
                ' The value is converted from DMTF to local time. A malformed string throws
                ' ArgumentOutOfRangeException from ToDateTime.
                Return TapeDrive.ToDateTime(CType(Me.curObj("InstallDate"),String))
            Else
                ' A null InstallDate reads as DateTime.MinValue. IsInstallDateNull
                ' distinguishes this from a real value.
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    '''<summary>Property to show whether the LastErrorCode is null<summary>
    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsLastErrorCodeNull() As Boolean
        Get
            If (Me.curObj("LastErrorCode") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.LastErrorCode WMI Property<summary><remarks>LastErrorCode captures the last error code reported by the logical device.</remarks>
    <DescriptionAttribute("LastErrorCode captures the last error code reported by the logical device."), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     Browsable(true), TypeConverter(GetType(TapeDrive.WMIValueTypeConverter))> _
    Public ReadOnly Property LastErrorCode() As UInt32
        Get
            If (Me.curObj("LastErrorCode") Is Nothing) Then
                ' A null value reads as 0.
                Return CType(0,UInt32)
            Else
                Return CType(curObj("LastErrorCode"),UInt32)
            End If
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.Manufacturer WMI Property<summary><remarks>The Manufacturer property indicates the manufacturer of the drive.</remarks>
    <DescriptionAttribute("The Manufacturer property indicates the manufacturer of the Win32 CD-ROM driv"& _ 
        "e."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: PLEXTOR"), _
     Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Manufacturer() As String
        Get
            Return CType(Me.curObj("Manufacturer"),String)
        End Get
    End Property
    
    '''<summary>Property to show whether the MaxBlockSize is null<summary>
    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMaxBlockSizeNull() As Boolean
        Get
            If (Me.curObj("MaxBlockSize") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.MaxBlockSize WMI Property<summary><remarks>MaxBlockSize is an unsigned 64-bit integer (Uint64) property that defines the maximum block size, in bytes, for media accessed by this device.</remarks>
    <Browsable(true), TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), DescriptionAttribute("Maximum block size, in bytes, for media accessed by this device."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property MaxBlockSize() As UInt64
        Get
            If (Me.curObj("MaxBlockSize") Is Nothing) Then
                ' The size is in bytes, and a null value reads as 0.
                Return CType(0,UInt64)
            Else
                Return CType(curObj("MaxBlockSize"),UInt64)
            End If
        End Get
    End Property
    
    '''<summary>Property to show whether the MaxMediaSize is null<summary>
    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMaxMediaSizeNull() As Boolean
        Get
            If (Me.curObj("MaxMediaSize") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.MaxMediaSize WMI Property<summary><remarks>MaxMediaSize is an unsigned 64-bit integer (Uint64) property that captures the maximum size, in Kbytes, of media supported by this device. KBytes is interpreted as the number of bytes multiplied by 1000 (NOT the number of bytes multiplied by 1024).</remarks>
    <DescriptionAttribute("Maximum size, in Kbytes, of media supported by this device. KBytes is interpreted"& _ 
        " as the number of bytes multiplied by 1000 (NOT the number of bytes multiplied by"& _ 
        " 1024)."), Browsable(true), TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property MaxMediaSize() As UInt64
        Get
            If (Me.curObj("MaxMediaSize") Is Nothing) Then
                ' The unit is 1000 bytes, so 40,000,000 means 40,000,000,000 bytes.
                Return CType(0,UInt64)
            Else
                Return CType(curObj("MaxMediaSize"),UInt64)
            End If
        End Get
    End Property
    
    '''<summary>Property to show whether the MaxPartitionCount is null<summary>
    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMaxPartitionCountNull() As Boolean
        Get
            If (Me.curObj("MaxPartitionCount") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.MaxPartitionCount WMI Property<summary><remarks>MaxPartitionCount is an unsigned integer property indicating the maximum part count for the tape drive.</remarks>
    <Browsable(true), TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), DescriptionAttribute("The MaxPartitionCount property indicates the maximum part count for the tape drive"& _ 
        "."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property MaxPartitionCount() As UInt32
        Get
            If (Me.curObj("MaxPartitionCount") Is Nothing) Then
                ' A null value reads as 0.
                Return CType(0,UInt32)
            Else
                Return CType(curObj("MaxPartitionCount"),UInt32)
            End If
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.MediaType WMI Property<summary><remarks>The MediaType property specifies the media type used by (or accessed by) this device. In this case, it is set to &quot;Tape Drive&quot;.</remarks>
    <DescriptionAttribute("The MediaType property specifies the media type used by (or accessed by) this de"& _ 
        "vice. In this case, it is set to ""Tape Drive""."), _
     Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property MediaType() As String
        Get
            Return CType(Me.curObj("MediaType"),String)
        End Get
    End Property
    
    '''<summary>Property to show whether the MinBlockSize is null<summary>
    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMinBlockSizeNull() As Boolean
        Get
            If (Me.curObj("MinBlockSize") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.MinBlockSize WMI Property<summary><remarks>MinBlockSize is an unsigned 64-bit integer (Uint64) property that defines the minimum block size, in bytes, for media accessed by this device.</remarks>
    <DescriptionAttribute("Minimum block size, in bytes, for media accessed by this device."), TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(true)> _
    Public ReadOnly Property MinBlockSize() As UInt64
        Get
            If (Me.curObj("MinBlockSize") Is Nothing) Then
                ' The size is in bytes, and a null value reads as 0.
                Return CType(0,UInt64)
            Else
                Return CType(curObj("MinBlockSize"),UInt64)
            End If
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.Name WMI Property<summary><remarks>The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.</remarks>
    <DescriptionAttribute("The Name property defines the label by which the object is known. When subclassed,"& _ 
        " the Name property can be overridden to be a Key property."), _
     Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Name() As String
        Get
            Return CType(Me.curObj("Name"),String)
        End Get
    End Property
    
    '''<summary>Property to show whether the NeedsCleaning is null<summary>
    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsNeedsCleaningNull() As Boolean
        Get
            If (Me.curObj("NeedsCleaning") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.NeedsCleaning WMI Property<summary><remarks>NeedsCleaning is a boolean property that indicates that the media access device needs cleaning. Whether manual or automatic cleaning is possible is indicated in the Capabilities array property. </remarks>
    <TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), Browsable(true), DescriptionAttribute("Boolean indicating that the media access device needs cleaning. Whether manual or "& _ 
        "automatic cleaning is possible is indicated in the Capabilities array property. "), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property NeedsCleaning() As Boolean
        Get
            If (Me.curObj("NeedsCleaning") Is Nothing) Then
                ' A null value reads as False.
                Return CType(0,Boolean)
            Else
                Return CType(curObj("NeedsCleaning"),Boolean)
            End If
        End Get
    End Property
    
    '''<summary>Property to show whether the NumberOfMediaSupported is null<summary>
    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsNumberOfMediaSupportedNull() As Boolean
        Get
            If (Me.curObj("NumberOfMediaSupported") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.NumberOfMediaSupported WMI Property<summary><remarks>When the media access device supports multiple individual media, this property defines the maximum number which can be supported or inserted.</remarks>
    <DescriptionAttribute("When the media access device supports multiple individual media, this property "& _ 
        "defines the maximum number which can be supported or inserted."), Browsable(true), _
     TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property NumberOfMediaSupported() As UInt32
        Get
            If (Me.curObj("NumberOfMediaSupported") Is Nothing) Then
                ' A null value reads as 0.
                Return CType(0,UInt32)
            Else
                Return CType(curObj("NumberOfMediaSupported"),UInt32)
            End If
        End Get
    End Property
    
    '''<summary>Property to show whether the Padding is null<summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPaddingNull() As Boolean
        Get
            If (Me.curObj("Padding") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.Padding WMI Property<summary><remarks>Padding is an unsigned integer that indicates the number of bytes inserted between blocks on a tape Media.</remarks>
    <DescriptionAttribute("Padding indicates the number of bytes inserted between blocks on a tape Media."), Browsable(true), _
     TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Padding() As UInt32
        Get
            If (Me.curObj("Padding") Is Nothing) Then
                ' The padding is in bytes between blocks, and a null value reads as 0.
                Return CType(0,UInt32)
            Else
                Return CType(curObj("Padding"),UInt32)
            End If
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.PNPDeviceID WMI Property<summary><remarks>The PNPDeviceID property indicates the Win32 Plug and Play device ID of the logical device.<br/><br/>Example: *PNP030b</remarks>
    <Browsable(true), DescriptionAttribute("Indicates the Win32 Plug and Play device ID of the logical device.  Example: *PNP030b"), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PNPDeviceID() As String
        Get
            Return CType(Me.curObj("PNPDeviceID"),String)
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.PowerManagementCapabilities WMI Property<summary><remarks>PowerManagementCapabilities identifies the power-related capabilities of the logical device in more detail.<br/><br/>Value Ranges:<br/>0 = (&quot;Unknown&quot;)<br/>1 = (&quot;Not Supported&quot;)<br/>2 = (&quot;Disabled&quot;)<br/>3 = (&quot;Enabled&quot;)<br/>4 = (&quot;Power Saving Modes Entered Automatically&quot;)<br/>5 = (&quot;Power State Settable&quot;)<br/>6 = (&quot;Power Cycling Supported&quot;)<br/>7 = (&quot;Timed Power On Supported&quot;)<br/></remarks>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("Indicates the specific power-related capabilities of the logical device. The arr"& _ 
        "ay values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-explanatory. "& _ 
        "The value, 3=""Enabled"" indicates that the power management features are currentl"& _ 
        "y enabled but the exact feature set is unknown or the information is unavailable"& _ 
        ". ""Power Saving Modes Entered Automatically"" (4) describes that a device can cha"& _ 
        "nge its power state based on usage or other criteria. ""Power State Settable"" (5) "& _ 
        "indicates that the SetPowerState method is supported. ""Power Cycling Supported"" "& _ 
        "(6) indicates that the SetPowerState method can be invoked with the PowerState i"& _ 
        "nput variable set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indicates"& _ 
        " that the SetPowerState method can be invoked with the PowerState input variable"& _ 
        " set to 5 (""Power Cycle"") and the Time parameter set to a specific date and time"& _ 
        ", or interval, for power-on.")> _
    Public ReadOnly Property PowerManagementCapabilities() As TapeDrive.PowerManagementCapabilitiesValues()
        Get
            Dim arrPowerManagementCapabilities As System.Array = CType(curObj("PowerManagementCapabilities"),System.Array)
            If (arrPowerManagementCapabilities Is Nothing) Then
                Return Nothing
            End If
            ' Each element is converted to the enum in WMI's order.
            Dim arrEnumValues((arrPowerManagementCapabilities.Length) - 1) As PowerManagementCapabilitiesValues
            Dim i As Integer = 0
            Do While (i < arrPowerManagementCapabilities.Length)
                arrEnumValues(i) = CType(arrPowerManagementCapabilities.GetValue(i),TapeDrive.PowerManagementCapabilitiesValues)
                i = (i + 1)
            Loop
            Return arrEnumValues
        End Get
    End Property
    
    '''<summary>Property to show whether the PowerManagementSupported is null<summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
        Get
            If (Me.curObj("PowerManagementSupported") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.PowerManagementSupported WMI Property<summary><remarks>The PowerManagementSupported property indicates that the Device can be power managed - ie, put into a power save state. This boolean does not indicate that power management features are currently enabled, or if enabled, what features are supported. Refer to the PowerManagementCapabilities array for this information. If this boolean is false, the integer value 1, for the string, &quot;Not Supported&quot;, should be the only entry in the PowerManagementCapabilities array.</remarks>
    <TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), DescriptionAttribute("Boolean indicating that the Device can be power managed - ie, put into a power sa"& _ 
        "ve state. This boolean does not indicate that power management features are curre"& _ 
        "ntly enabled, or if enabled, what features are supported. Refer to the PowerMana"& _ 
        "gementCapabilities array for this information. If this boolean is false, the inte"& _ 
        "ger value 1, for the string, ""Not Supported"", should be the only entry in the Pow"& _ 
        "erManagementCapabilities array."), Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PowerManagementSupported() As Boolean
        Get
            If (Me.curObj("PowerManagementSupported") Is Nothing) Then
                ' A null value reads as False.
                Return CType(0,Boolean)
            Else
                Return CType(curObj("PowerManagementSupported"),Boolean)
            End If
        End Get
    End Property
    
    '''<summary>Property to show whether the ReportSetMarks is null<summary>
    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsReportSetMarksNull() As Boolean
        Get
            If (Me.curObj("ReportSetMarks") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.ReportSetMarks WMI Property<summary><remarks>The ReportSetMarks property specifies whether setmark reporting is enabled. Setmark reporting makes use of a specialized recorded element that does not contain user data. This recorded element is used to provide a segmentation scheme. This segmentation scheme is hierarchically superior to filemarks. Setmarks provide faster positioning on high-capacity tapes.<br/><br/>Values: 1 (true) or 0 (false). If true, setmark reporting is enabled.<br/></remarks>
    <TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), DescriptionAttribute("The ReportSetMarks property specifies whether setmark reporting is enabled. Setmar"& _ 
        "k reporting makes use of a specialized recorded element that does not contain use"& _ 
        "r data. This recorded element is used to provide a segmentation scheme. This segm"& _ 
        "entation scheme is hierarchically superior to filemarks. Setmarks provide faster "& _ 
        "positioning on high-capacity tapes."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: 1 (true) or 0 (false)."& _ 
        " If true, setmark reporting is enabled."), Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportSetMarks() As UInt32
        Get
            If (Me.curObj("ReportSetMarks") Is Nothing) Then
                ' 1 means enabled and 0 means disabled, and a null value also reads as 0.
                Return CType(0,UInt32)
            Else
                Return CType(curObj("ReportSetMarks"),UInt32)
            End If
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.Status WMI Property<summary><remarks>The Status property is a string indicating the current status of the object.</remarks>
    <Browsable(true), DescriptionAttribute("The Status property is a string indicating the current status of the object. Various "& _ 
        "operational and non-operational statuses can be defined. Operational statuses are"& _ 
        " ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be "& _ 
        "functioning properly but predicting a failure in the near future. An example is a"& _ 
        " SMART-enabled hard drive. Non-operational statuses can also be specified. These "& _ 
        "are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could ap"& _ 
        "ply during mirror-resilvering of a disk, reload of a user permissions list, or ot"& _ 
        "her administrative work. Not all such work is on-line, yet the managed element is"& _ 
        " neither ""OK"" nor in one of the other states."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Status() As String
        Get
            Return CType(Me.curObj("Status"),String)
        End Get
    End Property
    
    '''<summary>Property to show whether the StatusInfo is null<summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsStatusInfoNull() As Boolean
        Get
            If (Me.curObj("StatusInfo") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.StatusInfo WMI Property<summary><remarks>StatusInfo is a string indicating whether the logical device is in an enabled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this property does not apply to the logical device, the value, 5 (&quot;Not Applicable&quot;), should be used.<br/><br/>Value range:<br/>1 =&quot;Other&quot;<br/>2 =&quot;Unknown&quot;<br/>3 =&quot;Enabled&quot;<br/>4 =&quot;Disabled&quot;<br/>5 =&quot;Not Applicable&quot;<br/></remarks>
    <Browsable(true), TypeConverter(GetType(TapeDrive.WMIValueTypeConverter)), DescriptionAttribute("StatusInfo is a string indicating whether the logical device is in an enabled ("& _ 
        "value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this "& _ 
        "property does not apply to the logical device, the value, 5 (""Not Applicable""), s"& _ 
        "hould be used."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property StatusInfo() As TapeDrive.StatusInfoValues
        Get
            If (Me.curObj("StatusInfo") Is Nothing) Then
                ' A null value yields INVALID_ENUM_VALUE (0) because the named values start at
                ' 1.
                Return CType(0,TapeDrive.StatusInfoValues)
            Else
                Return CType(curObj("StatusInfo"),TapeDrive.StatusInfoValues)
            End If
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.SystemCreationClassName WMI Property<summary><remarks>The scoping System's CreationClassName.</remarks>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     Browsable(true), DescriptionAttribute("The scoping System's CreationClassName.")> _
    Public ReadOnly Property SystemCreationClassName() As String
        Get
            Return CType(Me.curObj("SystemCreationClassName"),String)
        End Get
    End Property
    
    '''<summary>Property representing the Win32_TapeDrive.SystemName WMI Property<summary><remarks>The scoping System's Name.</remarks>
    <DescriptionAttribute("The scoping System's Name."), Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemName() As String
        Get
            Return CType(Me.curObj("SystemName"),String)
        End Get
    End Property
    
    '''<summary>Indicates whether the Availability property has a value to serialize.<summary>
    Private Function ShouldSerializeAvailability() As Boolean
        ' The component model finds these private methods by name through reflection. Each one
        ' returns False exactly when its WMI value is null, which drives
        ' WMIValueTypeConverter's empty display.
        If (Me.IsAvailabilityNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the Compression property has a value to serialize.<summary>
    Private Function ShouldSerializeCompression() As Boolean
        If (Me.IsCompressionNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the ConfigManagerErrorCode property has a value to serialize.<summary>
    Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
        If (Me.IsConfigManagerErrorCodeNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the ConfigManagerUserConfig property has a value to serialize.<summary>
    Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
        If (Me.IsConfigManagerUserConfigNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the DefaultBlockSize property has a value to serialize.<summary>
    Private Function ShouldSerializeDefaultBlockSize() As Boolean
        If (Me.IsDefaultBlockSizeNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the ECC property has a value to serialize.<summary>
    Private Function ShouldSerializeECC() As Boolean
        If (Me.IsECCNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the EOTWarningZoneSize property has a value to serialize.<summary>
    Private Function ShouldSerializeEOTWarningZoneSize() As Boolean
        If (Me.IsEOTWarningZoneSizeNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the ErrorCleared property has a value to serialize.<summary>
    Private Function ShouldSerializeErrorCleared() As Boolean
        If (Me.IsErrorClearedNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the FeaturesHigh property has a value to serialize.<summary>
    Private Function ShouldSerializeFeaturesHigh() As Boolean
        If (Me.IsFeaturesHighNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the FeaturesLow property has a value to serialize.<summary>
    Private Function ShouldSerializeFeaturesLow() As Boolean
        If (Me.IsFeaturesLowNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>
    '''Converts a given datetime in DMTF format to System.DateTime object.
    '''<summary>
    Public Shared Function ToDateTime(dmtfDate As String) As Date
        ' Every date and time component starts from DateTime.MinValue, which is year 1, month
        ' 1, day 1, 00:00:00. A field written entirely as asterisks keeps that default instead
        ' of failing to parse.
        Dim initializer As DateTime = System.DateTime.MinValue
        Dim year As Integer = initializer.Year
        initializer = System.DateTime.MinValue
        Dim month As Integer = initializer.Month
        initializer = System.DateTime.MinValue
        Dim day As Integer = initializer.Day
        initializer = System.DateTime.MinValue
        Dim hour As Integer = initializer.Hour
        initializer = System.DateTime.MinValue
        Dim minute As Integer = initializer.Minute
        initializer = System.DateTime.MinValue
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim tempDate As DateTime = System.DateTime.MinValue
        Dim tempString As String = String.Empty
        If (dmtf Is Nothing) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (dmtf.Length = 0) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        ' A DMTF datetime is exactly 25 characters: yyyymmddHHMMSS, a dot, six digits of
        ' microseconds, a sign, then three digits of UTC offset in minutes. Any other length
        ' is rejected here with ArgumentOutOfRangeException before any parsing starts, and so
        ' are null and empty input.
        If (dmtf.Length <> 25) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        Try 
            tempString = dmtf.Substring(0, 4)
            ' A field made only of asterisks is a wildcard and leaves the default in place.
            ' Any other content must parse as an integer, or the catch below turns the failure
            ' into ArgumentOutOfRangeException.
            If ("****" <> tempString) Then
                year = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(4, 2)
            If ("**" <> tempString) Then
                month = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(6, 2)
            If ("**" <> tempString) Then
                day = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(8, 2)
            If ("**" <> tempString) Then
                hour = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(10, 2)
            If ("**" <> tempString) Then
                minute = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(12, 2)
            If ("**" <> tempString) Then
                second = Int32.Parse(tempString)
            End If
            ' The dot sits at index 14, so the microseconds occupy indexes 15 to 20.
            tempString = dmtf.Substring(15, 6)
            If ("******" <> tempString) Then
                ' One microsecond is ten 100-nanosecond ticks. The field "500000" becomes
                ' 5,000,000 ticks, which is half a second.
                ticks = (Int64.Parse(tempString) * CType(10,Int64))
            End If
            ' Int32.Parse accepts a leading sign, so a field such as "-1" would parse.
            ' Negative components are rejected explicitly here.
            If ((((((((year < 0) OrElse (month < 0)) OrElse (day < 0)) OrElse (hour < 0)) OrElse (minute < 0)) OrElse (minute < 0)) OrElse (second < 0)) OrElse (ticks < 0)) Then
                Throw New System.ArgumentOutOfRangeException
            End If
        Catch e As System.Exception
            ' Any parse or substring failure is reported as ArgumentOutOfRangeException
            ' without the inner exception, so callers only have to handle one exception type.
            Throw New System.ArgumentOutOfRangeException
        End Try
        ' Milliseconds are passed as zero and the fraction is added as ticks on the next line.
        ' This keeps microsecond precision that a millisecond argument could not hold. The
        ' DateTime constructor throws ArgumentOutOfRangeException for an impossible month, day
        ' or time, which is the same type thrown above.
        tempDate = New DateTime(year, month, day, hour, minute, second, 0)
        tempDate = tempDate.AddTicks(ticks)
        ' The local offset is taken for the parsed date itself, so the daylight-saving rule in
        ' force on that date applies rather than the current one.
        Dim tempspan As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(tempDate)
        Dim UTCOffset As Integer = 0
        Dim UTCOffsetDifferenceInMinutes As Long = 0
        ' A tick is 100 nanoseconds, so 600,000,000 ticks make one minute. An offset of +5:30
        ' is 198,000,000,000 ticks, which gives 330 minutes.
        Dim UTCOffsetInMinutes As Long = (tempspan.Ticks / TimeSpan.TicksPerMinute)
        ' Indexes 22 to 24 hold the offset minutes. When they are asterisks, no shift is
        ' applied and the parsed value is returned as local time.
        tempString = dmtf.Substring(22, 3)
        If ("***" <> tempString) Then
            ' Starting one character earlier takes in the sign at index 21, so "+060" parses
            ' to 60 and "-300" parses to -300.
            tempString = dmtf.Substring(21, 4)
            Try 
                UTCOffset = Int32.Parse(tempString)
            Catch e As System.Exception
                Throw New System.ArgumentOutOfRangeException
            End Try
            ' The parsed time is expressed in the string's own offset, and shifting it by the
            ' local offset minus that offset gives local time. A source of "+060" with a local
            ' offset of +120 adds 60 minutes. A source of "-300" with a local offset of +60
            ' adds 360 minutes.
            UTCOffsetDifferenceInMinutes = (UTCOffsetInMinutes - UTCOffset)
            tempDate = tempDate.AddMinutes(UTCOffsetDifferenceInMinutes)
        End If
        Return tempDate
    End Function
    
    '''<summary>
    '''Converts a given System.DateTime object to a datetime in DMTF format.
    '''<summary>
    Public Shared Function ToDmtfDateTime([date] As DateTime) As String
        Dim utcString As String = String.Empty
        ' This is the local zone's offset from UTC on the given date, in ticks.
        Dim tempspan As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim UTCOffsetInMinutes As Long = (tempspan.Ticks / TimeSpan.TicksPerMinute)
        ' The offset field has room for three digits only. An offset beyond 999 minutes in
        ' either direction cannot be written, so the date is converted to UTC and tagged
        ' "+000" instead.
        If Math.Abs(UTCOffsetInMinutes)>999 Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else 
            If (tempspan.Ticks >= 0) Then
                ' Zero and positive offsets are padded to three digits: 60 minutes gives
                ' "+060" and 330 minutes gives "+330".
                utcString = String.Concat("+",(tempspan.Ticks / TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c))
            Else
                ' The minus sign from ToString is stripped before padding and written back in
                ' front. This way -60 becomes "-060" and not "0-60".
                Dim strTemp As String = UTCOffsetInMinutes.ToString
                utcString = String.Concat("-",strTemp.Substring(1, strTemp.Length-1).PadLeft(3, "0"c))
            End If
        End If
        ' Each component is zero-padded to its fixed width, so the fields land on the
        ' positions that ToDateTime reads. For example, year 987 is written as "0987".
        Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, "0"c)
        dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ".")
        ' This is the same instant with the fraction of a second removed, so the tick
        ' difference below is the sub-second part only.
        Dim initializer As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Multiplying ticks by 1000 and dividing by 10000 is the same as dividing ticks by
        ' ten, which gives microseconds. For example, 1,234,560 ticks past the second give
        ' 123,456 microseconds.
        Dim microsec As Int64 = ((([date].Ticks - initializer.Ticks)*CType(1000,Int64))\TimeSpan.TicksPerMillisecond)
        Dim strMicrosec As String = microsec.ToString
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        ' Left padding keeps the field six digits wide, so 500 microseconds is written as
        ' "000500".
        dmtfDateTime = (dmtfDateTime + strMicrosec.PadLeft(6, "0"c))
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function
    
    '''<summary>Indicates whether the InstallDate property has a value to serialize.<summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (Me.IsInstallDateNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the LastErrorCode property has a value to serialize.<summary>
    Private Function ShouldSerializeLastErrorCode() As Boolean
        If (Me.IsLastErrorCodeNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the MaxBlockSize property has a value to serialize.<summary>
    Private Function ShouldSerializeMaxBlockSize() As Boolean
        If (Me.IsMaxBlockSizeNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the MaxMediaSize property has a value to serialize.<summary>
    Private Function ShouldSerializeMaxMediaSize() As Boolean
        If (Me.IsMaxMediaSizeNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the MaxPartitionCount property has a value to serialize.<summary>
    Private Function ShouldSerializeMaxPartitionCount() As Boolean
        If (Me.IsMaxPartitionCountNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the MinBlockSize property has a value to serialize.<summary>
    Private Function ShouldSerializeMinBlockSize() As Boolean
        If (Me.IsMinBlockSizeNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the NeedsCleaning property has a value to serialize.<summary>
    Private Function ShouldSerializeNeedsCleaning() As Boolean
        If (Me.IsNeedsCleaningNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the NumberOfMediaSupported property has a value to serialize.<summary>
    Private Function ShouldSerializeNumberOfMediaSupported() As Boolean
        If (Me.IsNumberOfMediaSupportedNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the Padding property has a value to serialize.<summary>
    Private Function ShouldSerializePadding() As Boolean
        If (Me.IsPaddingNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the PowerManagementSupported property has a value to serialize.<summary>
    Private Function ShouldSerializePowerManagementSupported() As Boolean
        If (Me.IsPowerManagementSupportedNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the ReportSetMarks property has a value to serialize.<summary>
    Private Function ShouldSerializeReportSetMarks() As Boolean
        If (Me.IsReportSetMarksNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    '''<summary>Indicates whether the StatusInfo property has a value to serialize.<summary>
    Private Function ShouldSerializeStatusInfo() As Boolean
        If (Me.IsStatusInfoNull = False) Then
            Return True
        End If
        Return False
    End Function
    
    <Browsable(true)> _
    Public Sub CommitObject()
        ' An embedded object has no path to write to, so nothing is written and no error is
        ' raised.
        If (Me.isEmbedded = False) Then
            ' Put writes the object's current property values to WMI. For an instance from
            ' CreateInstance, this is what stores it.
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    '''<summary>Builds the object path of the tape drive with the given DeviceID.<summary>
    Private Shared Function ConstructPath(keyDeviceID As String) As String
        ' For the key TAPE0 the result is root\CimV2:Win32_TapeDrive.DeviceID="TAPE0".
        Dim strPath As String = "root\CimV2:Win32_TapeDrive"
        ' The key is placed between double quotes, with backslashes and quotes escaped.
        strPath = strPath & ".DeviceID=" & """" & keyDeviceID.Replace("\", "\\").Replace("""", "\""") & """"
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As TapeDrive.TapeDriveCollection
        Return TapeDrive.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(condition As String) As TapeDrive.TapeDriveCollection
        Return TapeDrive.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(selectedProperties() As String) As TapeDrive.TapeDriveCollection
        Return TapeDrive.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(condition As String, selectedProperties() As String) As TapeDrive.TapeDriveCollection
        Return TapeDrive.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, enumOptions As System.Management.EnumerationOptions) As TapeDrive.TapeDriveCollection
        ' Scope precedence is the argument first, then StaticScope, then a new scope on
        ' root\CimV2. A scope passed in explicitly always wins.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        ' The class path is fixed to Win32_TapeDrive in root\CimV2. Instances of derived
        ' classes are returned too, which the wrapper's class check accepts.
        pathObj.ClassName = "Win32_TapeDrive"
        pathObj.NamespacePath = CreatedWmiNamespace
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' EnsureLocatable makes every returned object carry its path, so Delete, CommitObject
        ' and method calls work on the wrappers. Caller-supplied options are used exactly as
        ' given, even without this flag.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New TapeDrive.TapeDriveCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, condition As String) As TapeDrive.TapeDriveCollection
        Return TapeDrive.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, selectedProperties() As String) As TapeDrive.TapeDriveCollection
        Return TapeDrive.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, condition As String, selectedProperties() As String) As TapeDrive.TapeDriveCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' The condition is a WQL WHERE clause without the keyword, for example "DeviceID =
        ' 'TAPE0'". Nothing for the condition returns every tape drive, and Nothing for the
        ' properties selects all of them. Properties left out of the selection read as null,
        ' so their getters return defaults.
        Dim objectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_TapeDrive", condition, selectedProperties))
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        ' Options are always created here with EnsureLocatable set. The query overloads accept
        ' no caller options.
        enumOptions.EnsureLocatable = true
        objectSearcher.Options = enumOptions
        Return New TapeDrive.TapeDriveCollection(objectSearcher.Get)
    End Function
    
    <Browsable(true)> _
    Public Shared Function CreateInstance() As TapeDrive
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' CreateInstance resolves its scope like GetInstances without a scope argument:
        ' StaticScope if it is set, otherwise root\CimV2.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The new instance exists only in memory until CommitObject writes it. It is a
        ' ManagementObject, so it goes through the bound constructor.
        Return New TapeDrive(tmpMgmtClass.CreateInstance)
    End Function
    
    <Browsable(true)> _
    Public Sub Delete()
        ' This removes the instance from WMI. The wrapper keeps the last values it read.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    '''<summary>The client application calls the Reset method to initialize the Device. Reset implies re-initialization. Conformant implementations do not cause problems such as loss of Media. Additionally, the Reset method SHOULD NOT return the tape to first normal Partition. A process to unload Media or a firmware reset may be used as a Reset method implementation to ensure successful completion. For those implementations using a firmware reset, this process MAY know the Device's target application and could use that knowledge to ensure the most useful state after reset.<br/><br/>Return values are:<br/>0 = &quot;Method_Succeeded&quot;<br/>1 = &quot;Method_Not_Supported&quot;<br/>2 = &quot;Unknown_Error&quot;</summary>
    Public Function Reset() As UInt32
        ' An embedded instance has no object to invoke on, so 0 is returned without a call.
        ' This is the same value WMI returns for success.
        If (Me.isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' Reset takes no input parameters, so Nothing is passed.
            Dim outParams As System.Management.ManagementBaseObject = Me.PrivateLateBoundObject.InvokeMethod("Reset", inParams, Nothing)
            ' The return value is 0 for success, 1 when the method is not supported, and 2 for
            ' an unknown error.
            Return CType(outParams.Properties("ReturnValue").Value,UInt32)
        Else
            Return CType(0,UInt32)
        End If
    End Function
    
    '''<summary>The client application calls the SetPowerState method to request the power state change of the Device. If the Device doesn't currently have power for any reason, the Device must remember the latest setting, and apply (transition to) this setting when the power is restored. In other words, subsequent transitions to higher power states are permitted, the only restriction is not to transition to a higher power state than that specified by the client application without first receiving a new SetPowerState method call. A value of 5 is used to define a special value to cause the power state cycle (turned to the off state, then returned to on).<br/><br/>Return values are:<br/>0 = &quot;Method_Succeeded&quot;<br/>1 = &quot;Method_Not_Supported&quot;<br/>2 = &quot;Unknown_Error&quot;</summary>
    Public Function SetPowerState(PowerState As UInt16, Time As Date) As UInt32
        ' As with Reset, an embedded instance returns 0 without contacting WMI.
        If (Me.isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' The parameter object must come from the instance's own method definition so that
            ' the names and types below match what WMI expects.
            inParams = Me.PrivateLateBoundObject.GetMethodParameters("SetPowerState")
            inParams("PowerState") = PowerState
            ' WMI takes datetimes as DMTF strings, so the Time argument goes through
            ' ToDmtfDateTime. Offsets beyond 999 minutes are sent in UTC.
            inParams("Time") = TapeDrive.ToDmtfDateTime(Time)
            Dim outParams As System.Management.ManagementBaseObject = Me.PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)
            ' The return codes are the same as for Reset.
            Return CType(outParams.Properties("ReturnValue").Value,UInt32)
        Else
            Return CType(0,UInt32)
        End If
    End Function
    
    '''<summary>Collection of the instances of the class.<summary>
    Public Class TapeDriveCollection
        Inherits System.Object
        Implements System.Collections.ICollection
        
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                ' Counting is delegated to the management collection, which enumerates its
                ' results to count them. This can cost as much as a full pass.
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' The wrapper itself serves as the lock object. It is not the underlying
                ' collection's SyncRoot.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(array As System.Array, index As Integer) Implements System.Collections.ICollection.CopyTo
            ' The target array first receives the raw management objects, and each copied slot
            ' is then replaced with a TapeDrive wrapper. The array's element type must therefore
            ' accept both, in practice Object.
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            Do While (i < (index + Me.ObjectCollection.Count))
                array.SetValue(New TapeDrive(CType(array.GetValue(i),System.Management.ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Enumeration walks the management collection directly, and each element is
            ' wrapped only when it is read.
            Return New TapeDriveEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        '''<summary>Enumerator implementation for enumerating instances of the class.<summary>
        Public Class TapeDriveEnumerator
            Inherits System.Object
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built each time Current is read. Two reads return
                    ' distinct TapeDrive objects over the same management object, so reference
                    ' comparison between them fails.
                    Return New TapeDrive(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ' Rewinding is delegated. Whether it works depends on the enumeration options
                ' used when the collection was built.
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '''<summary>TypeConverter to handle null values for ValueType properties<summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Private baseConverter As System.ComponentModel.TypeConverter
        
        ''' <summary>
        ''' When a TypeConverter attribute names this class, the component model passes the
        ''' property's type to this constructor. The base converter is therefore the standard
        ''' one for UInt32, UInt64, Boolean, Date or the enum in question.
        ''' </summary>
        Public Sub New(baseType As System.Type)
            MyBase.New
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, srcType As System.Type) As Boolean
            ' Every member except ConvertTo simply delegates, so parsing and editing behave
            ' exactly as the standard converter does.
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(context As System.ComponentModel.ITypeDescriptorContext, destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(context As System.ComponentModel.ITypeDescriptorContext, dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(context As System.ComponentModel.ITypeDescriptorContext, value As Object, attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overloads Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As System.Type) As Object
            ' The component model calls the private ShouldSerialize methods, which return
            ' False when the WMI value is null. A property grid then shows an empty string
            ' instead of the 0, False or MinValue default that the getter returns for a null
            ' value.
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            ' Values that are present are formatted by the standard converter for the
            ' property's type.
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    '''<summary>Embedded class to represent WMI system Properties.<summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' System properties are read live from the wrapped object each time and are never
        ''' cached.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' __GENUS tells a class from an instance.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION lists the superclasses in order. It is the same array that the
                ' class check walks.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
    Public Enum AvailabilityValues
        
        Other = 1
        
        Unknown = 2
        
        Running_Full_Power = 3
        
        Warning = 4
        
        In_Test = 5
        
        Not_Applicable = 6
        
        Power_Off = 7
        
        Off_Line = 8
        
        Off_Duty = 9
        
        Degraded = 10
        
        Not_Installed = 11
        
        Install_Error = 12
        
        Power_Save_Unknown = 13
        
        Power_Save_Low_Power_Mode = 14
        
        Power_Save_Standby = 15
        
        Power_Cycle = 16
        
        Power_Save_Warning = 17
        
        Paused = 18
        
        Not_Ready = 19
        
        Not_Configured = 20
        
        Quiesced = 21
        
        ''' <summary>
        ''' This is the value the Availability getter returns when WMI holds null.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum
    
    Public Enum CapabilitiesValues
        
        Unknown = 0
        
        Other = 1
        
        Sequential_Access = 2
        
        Random_Access = 3
        
        Supports_Writing = 4
        
        Encryption = 5
        
        Compression = 6
        
        Supports_Removeable_Media = 7
        
        Manual_Cleaning = 8
        
        Automatic_Cleaning = 9
        
        SMART_Notification = 10
        
        Supports_Dual_Sided_Media = 11
        
        Predismount_Eject_Not_Required = 12
    End Enum
    
    ''' <summary>
    ''' The values are the Configuration Manager codes as WMI reports them, and a null value is
    ''' returned as 0.
    ''' </summary>
    Public Enum ConfigManagerErrorCodeValues As Long
        
        This_device_is_working_properly_ = 0
        
        This_device_is_not_configured_correctly_ = 1
        
        Windows_cannot_load_the_driver_for_this_device_ = 2
        
        The_driver_for_this_device_might_be_corrupted_or_your_system_may_be_running_low_on_memory_or_other_resources_ = 3
        
        This_device_is_not_working_properly_One_of_its_drivers_or_your_registry_might_be_corrupted_ = 4
        
        The_driver_for_this_device_needs_a_resource_that_Windows_cannot_manage_ = 5
        
        The_boot_configuration_for_this_device_conflicts_with_other_devices_ = 6
        
        Cannot_filter_ = 7
        
        The_driver_loader_for_the_device_is_missing_ = 8
        
        This_device_is_not_working_properly_because_the_controlling_firmware_is_reporting_the_resources_for_the_device_incorrectly_ = 9
        
        This_device_cannot_start_ = 10
        
        This_device_failed_ = 11
        
        This_device_cannot_find_enough_free_resources_that_it_can_use_ = 12
        
        Windows_cannot_verify_this_device_s_resources_ = 13
        
        This_device_cannot_work_properly_until_you_restart_your_computer_ = 14
        
        This_device_is_not_working_properly_because_there_is_probably_a_re_enumeration_problem_ = 15
        
        Windows_cannot_identify_all_the_resources_this_device_uses_ = 16
        
        This_device_is_asking_for_an_unknown_resource_type_ = 17
        
        Reinstall_the_drivers_for_this_device_ = 18
        
        Failure_using_the_VxD_loader_ = 20
        
        Your_registry_might_be_corrupted_ = 19
        
        System_failure_Try_changing_the_driver_for_this_device_If_that_does_not_work_see_your_hardware_documentation_Windows_is_removing_this_device_ = 21
        
        This_device_is_disabled_ = 22
        
        System_failure_Try_changing_the_driver_for_this_device_If_that_doesn_t_work_see_your_hardware_documentation_ = 23
        
        This_device_is_not_present_is_not_working_properly_or_does_not_have_all_its_drivers_installed_ = 24
        
        Windows_is_still_setting_up_this_device_ = 25
        
        ''' <summary>
        ''' Codes 25 and 26 carry the same text, so the second name needs a suffix to stay
        ''' unique.
        ''' </summary>
        Windows_is_still_setting_up_this_device_0 = 26
        
        This_device_does_not_have_valid_log_configuration_ = 27
        
        The_drivers_for_this_device_are_not_installed_ = 28
        
        This_device_is_disabled_because_the_firmware_of_the_device_did_not_give_it_the_required_resources_ = 29
        
        This_device_is_using_an_Interrupt_Request_IRQ_resource_that_another_device_is_using_ = 30
        
        This_device_is_not_working_properly_because_Windows_cannot_load_the_drivers_required_for_this_device_ = 31
    End Enum
    
    Public Enum ECCValues
        
        ''' <summary>
        ''' This maps WMI's 0 and 1 onto named values.
        ''' </summary>
        [False] = 0
        
        [True] = 1
    End Enum
    
    Public Enum PowerManagementCapabilitiesValues
        
        Unknown = 0
        
        Not_Supported = 1
        
        Disabled = 2
        
        Enabled = 3
        
        Power_Saving_Modes_Entered_Automatically = 4
        
        Power_State_Settable = 5
        
        Power_Cycling_Supported = 6
        
        Timed_Power_On_Supported = 7
    End Enum
    
    Public Enum StatusInfoValues
        
        Other = 1
        
        Unknown = 2
        
        Enabled = 3
        
        Disabled = 4
        
        Not_Applicable = 5
        
        ''' <summary>
        ''' This is the value the StatusInfo getter returns when WMI holds null.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum
End Class
