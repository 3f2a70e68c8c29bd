' Wraps one Win32_PNPEntity instance from the root\CimV2 WMI namespace as a Component whose typed
' read-only properties read from a late-bound management object, turning WMI nulls into zero,
' False or Date's default value. Constructors either bind to a path, which is checked to name this
' class or a class derived from it, or adopt an existing object; an embedded object gets no scope,
' path, commit or method calls. Shared GetInstances and CreateInstance take a scope from the
' argument, then StaticScope, then a new default scope, and nested collection and enumerator types
' wrap each result on demand. Shared helpers convert DMTF datetime strings to and from Date.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom


''' <summary>
''' Deriving from Component lets the wrapper sit on a designer surface, where the Browsable,
''' Description and DesignerSerializationVisibility attributes shape what a property grid shows;
''' each WMI-backed data property is marked Hidden so the designer never writes it into generated
''' code.
''' </summary>
Public Class PNPEntity
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Typed view of the __-prefixed system properties; each constructor builds it around the same
    ''' object that curObj ends up holding.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' The path-bound object used for Scope, Path, Put, Delete and WMI method calls. It stays
    ''' Nothing when the wrapper was built from an embedded ManagementBaseObject.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    Private AutoCommitProp As Boolean = true
    
    ''' <summary>
    ''' Holds the object handed to the ManagementBaseObject constructor; no other code sets it.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Whichever object is active, bound or embedded. Every data property, the null flags and
    ''' ManagementClassName read through it, so it must be set before any of them is used.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Becomes True only in the ManagementBaseObject constructor. It gates Scope, Path,
    ''' CommitObject, Reset and SetPowerState, which then return Nothing or zero, or do nothing,
    ''' instead of touching PrivateLateBoundObject.
    ''' </summary>
    Private isEmbedded As Boolean = false
    
    ''' <summary>
    ''' Namespace given to default scopes and to the class path built in GetInstances.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Fallback class name: ManagementClassName returns it while curObj is Nothing or has no usable
    ''' __CLASS, and CreateInstance builds its class path from it.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_PNPEntity"
    
    ''' <summary>
    ''' Shared by all instances and threads. Only GetInstances and CreateInstance consult it when no
    ''' scope is passed; the constructors hand their own scope, possibly Nothing, straight to
    ''' ManagementObject.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    Public Sub New()
        ' With no path, no class check runs and the wrapped ManagementObject starts without a
        ' target until Path is set.
        Me.New(Nothing, Nothing, Nothing)
    End Sub
    
    Public Sub New(ByVal keyDeviceID As String)
        ' ConstructPath turns the key into a full object path; keyDeviceID must not be Nothing,
        ' because ConstructPath calls Replace on it. The built path names Win32_PNPEntity, so the
        ' class check passes on its fast path without a WMI lookup.
        Me.New(Nothing, New System.Management.ManagementPath(PNPEntity.ConstructPath(keyDeviceID)), Nothing)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyDeviceID As String)
        ' Same as the key-only form, but the object is bound within the given scope instead of the
        ' default one.
        Me.New(mgmtScope, New System.Management.ManagementPath(PNPEntity.ConstructPath(keyDeviceID)), Nothing)
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        ' The class check runs only when a path is given. At this point curObj is still Nothing,
        ' so ManagementClassName yields Win32_PNPEntity; a path whose ClassName equals that passes
        ' at once, and any other path is resolved into a temporary ManagementObject whose __CLASS
        ' and __DERIVATION are tested, so subclass paths are accepted at the cost of a lookup.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' A fresh ManagementObject is created here rather than reusing the temporary one from the
        ' class check; curObj and the system-property view both point at this one.
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        ' Accepts the object when its __CLASS or any __DERIVATION entry equals Win32_PNPEntity,
        ' ignoring case, so instances of derived classes are wrapped too; anything else throws
        ' ArgumentException and nothing is stored.
        If (CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        ' VB overload resolution sends a ManagementObject argument to the more specific
        ' constructor above, so only values typed as ManagementBaseObject arrive here. The wrapper
        ' then reads data normally, but Scope, Path, CommitObject, Reset and SetPowerState return
        ' Nothing or zero or do nothing.
        MyBase.New
        If (CheckIfProperClass(theObject) = true) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Browsable(true)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A fixed string; it does not follow the scope the object was actually bound in.
            Return "root\CimV2"
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Browsable(true)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the fixed class name and replaces it with the wrapped object's __CLASS
            ' only when curObj exists, has a ClassPath and gives a non-empty name. During
            ' construction this yields Win32_PNPEntity; afterwards, the Path setter compares new
            ' paths against the current object's own class, which may be a subclass name.
            Dim strRet As String = CreatedClassName
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    strRet = CType(Me.curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Browsable(true)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns the bound or embedded object, whichever curObj holds, so callers can read
            ' WMI properties this class has no typed property for.
            Return Me.curObj
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope: the getter returns Nothing and the setter below
            ' ignores the value without any error.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    <Browsable(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' Embedded objects report Nothing here, and the setter below does nothing for them,
            ' not even the class check.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' The new path is validated before it is assigned, so a mismatch throws
                ' ArgumentException and leaves the current path in place. Scope is passed as
                ' Nothing, so when the path's class name differs, the fallback lookup runs in the
                ' default scope rather than in this object's Scope.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Setting it changes the scope used by every later GetInstances or CreateInstance call
            ' that passes no scope, across all instances; existing wrappers keep the scope they
            ' were built with.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsAvailabilityNull() As Boolean
        Get
            ' Companion flag for Availability, whose getter maps a null to 0; only this flag
            ' separates a missing value from a stored INVALID_ENUM_VALUE.
            ' ShouldSerializeAvailability reads it to decide whether the grid shows the value.
            If (Me.curObj("Availability") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Description("The availability and status of the device.  For example, the Availab"& _ 
        "ility property indicates that the device is running and has full power (value=3)"& _ 
        ", or is in a warning (4), test (5), degraded (10) or power save state (values 13"& _ 
        "-15 and 17). Regarding the power saving states, these are defined as follows: Va"& _ 
        "lue 13 (""Power Save - Unknown"") indicates that the device is known to be in a p"& _ 
        "ower save mode, but its exact status in this mode is unknown; 14 (""Power Save - "& _ 
        "Low Power Mode"") indicates that the device is in a power save state but still fu"& _ 
        "nctioning, and may exhibit degraded performance; 15 (""Power Save - Standby"") des"& _ 
        "cribes that the device is not functioning but could be brought to full power 'qu"& _ 
        "ickly'; and value 17 (""Power Save - Warning"") indicates that the device is in a"& _ 
        " warning state, though also in a power save mode.")>  _
    Public ReadOnly Property Availability() As AvailabilityValues
        Get
            ' A WMI null becomes 0, which is INVALID_ENUM_VALUE. Other numbers are cast without a
            ' range check, so a stored value with no member, such as 25, passes through as an
            ' unnamed enum value.
            If (Me.curObj("Availability") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),AvailabilityValues)
            Else
                Return CType(System.Convert.ToInt32(Me.curObj("Availability")),AvailabilityValues)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Description("The Caption property is a short textual description (one-line string)"& _ 
        " of the object.")>  _
    Public ReadOnly Property Caption() As String
        Get
            ' String properties are cast directly and give Nothing for a WMI null, so none of them
            ' has an Is...Null companion flag.
            Return CType(Me.curObj("Caption"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Description("The ClassGuid property contains the Globally Unique Identifier (GUID) "& _ 
        "that uniquely identifies this Plug and Play device.")>  _
    Public ReadOnly Property ClassGuid() As String
        Get
            Return CType(Me.curObj("ClassGuid"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
        Get
            ' Read by ShouldSerializeConfigManagerErrorCode, so a null code shows blank in the
            ' grid rather than as 0.
            If (Me.curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Description("Indicates the Win32 Configuration Manager error code.  The following "& _ 
        "values may be returned: "&Global.Microsoft.VisualBasic.ChrW(10)&"0"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is working properly. "&Global.Microsoft.VisualBasic.ChrW(10)&"1"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is not"& _ 
        " configured correctly. "&Global.Microsoft.VisualBasic.ChrW(10)&"2"&Global.Microsoft.VisualBasic.ChrW(9)&"Windows cannot load the driver for this device. "&Global.Microsoft.VisualBasic.ChrW(10)&"3"&Global.Microsoft.VisualBasic.ChrW(9)&"The driver for"& _ 
        " this device might be corrupted, or your system may be running low on memory or "& _ 
        "other resources. "&Global.Microsoft.VisualBasic.ChrW(10)&"4"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is not working properly. One of its drivers or your"& _ 
        " registry might be corrupted. "&Global.Microsoft.VisualBasic.ChrW(10)&"5"&Global.Microsoft.VisualBasic.ChrW(9)&"The driver for this device needs a resource that Windows cannot man"& _ 
        "age. "&Global.Microsoft.VisualBasic.ChrW(10)&"6"&Global.Microsoft.VisualBasic.ChrW(9)&"The boot configuration for this device conflicts with other devices. "&Global.Microsoft.VisualBasic.ChrW(10)&"7"&Global.Microsoft.VisualBasic.ChrW(9)&"Cannot filter. "&Global.Microsoft.VisualBasic.ChrW(10)&"8"&Global.Microsoft.VisualBasic.ChrW(9)&"The driver loader fo"& _ 
        "r the device is missing. "&Global.Microsoft.VisualBasic.ChrW(10)&"9"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is not working properly because the controlling firmware is "& _ 
        "reporting the resources for the device incorrectly. "&Global.Microsoft.VisualBasic.ChrW(10)&"10"&Global.Microsoft.VisualBasic.ChrW(9)&"This device cannot start. "&Global.Microsoft.VisualBasic.ChrW(10)&"11"&Global.Microsoft.VisualBasic.ChrW(9)&"This device "& _ 
        "failed. "&Global.Microsoft.VisualBasic.ChrW(10)&"12"&Global.Microsoft.VisualBasic.ChrW(9)&"This device cannot find enough free resources that it can use. "&Global.Microsoft.VisualBasic.ChrW(10)&"13"&Global.Microsoft.VisualBasic.ChrW(9)&"Windows cannot verify "& _ 
        "this device's resources. "&Global.Microsoft.VisualBasic.ChrW(10)&"14"&Global.Microsoft.VisualBasic.ChrW(9)&"This device cannot work properly until you restart your compute"& _ 
        "r. "&Global.Microsoft.VisualBasic.ChrW(10)&"15"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is not working properly because there is probably a re-enumeration "& _ 
        "problem. "&Global.Microsoft.VisualBasic.ChrW(10)&"16"&Global.Microsoft.VisualBasic.ChrW(9)&"Windows cannot identify all the resources this device uses. "&Global.Microsoft.VisualBasic.ChrW(10)&"17"&Global.Microsoft.VisualBasic.ChrW(9)&"This "& _ 
        "device is asking for an unknown resource type. "&Global.Microsoft.VisualBasic.ChrW(10)&"18"&Global.Microsoft.VisualBasic.ChrW(9)&"Reinstall the drivers for this device. "&Global.Microsoft.VisualBasic.ChrW(10)&"19"&Global.Microsoft.VisualBasic.ChrW(9)&"Your registry might "& _ 
        ""&"be corrupted. "&Global.Microsoft.VisualBasic.ChrW(10)&"20"&Global.Microsoft.VisualBasic.ChrW(9)&"Failure using the VxD loader. "&Global.Microsoft.VisualBasic.ChrW(10)&"21"&Global.Microsoft.VisualBasic.ChrW(9)&"System failure: Try changing the driver for t"& _ 
        "his device. If that does not work, see your hardware documentation. Windows is r"& _ 
        "emoving this device. "&Global.Microsoft.VisualBasic.ChrW(10)&"22"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is disabled. "&Global.Microsoft.VisualBasic.ChrW(10)&"23"&Global.Microsoft.VisualBasic.ChrW(9)&"System failure: Try changing the driver fo"& _ 
        "r this device. If that doesn't work, see your hardware documentation. "&Global.Microsoft.VisualBasic.ChrW(10)&"24"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is not present, is not working "& _ 
        "properly, or does not have all its drivers installed. "&Global.Microsoft.VisualBasic.ChrW(10)&"25"&Global.Microsoft.VisualBasic.ChrW(9)&"Windows is still setting up this device. "&Global.Microsoft.VisualBasic.ChrW(10)&"26"&Global.Microsoft.VisualBasic.ChrW(9)&"Windows is still"& _ 
        " setting up this device. "&Global.Microsoft.VisualBasic.ChrW(10)&"27"&Global.Microsoft.VisualBasic.ChrW(9)&"This device does not have valid log configuration. "&Global.Microsoft.VisualBasic.ChrW(10)&"28"&Global.Microsoft.VisualBasic.ChrW(9)&"The drivers for this device are not "& _ 
        "installed. "&Global.Microsoft.VisualBasic.ChrW(10)&"29"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is disabled because the firmware of the device did not give it the r"& _ 
        "equired resources. "&Global.Microsoft.VisualBasic.ChrW(10)&"30"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is using an Interrupt Request (IRQ) resource that another device"& _ 
        " is using. "&Global.Microsoft.VisualBasic.ChrW(10)&"31"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is not working properly because Windows cannot load the driv"& _ 
        "ers required for this device.")>  _
    Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
        Get
            ' Converted through Int64 because ConfigManagerErrorCodeValues is declared As Long. A
            ' null reads as 0, the same number as a working device, so
            ' IsConfigManagerErrorCodeNull is the only way to tell the two apart.
            If (Me.curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return CType(System.Convert.ToInt64(0),ConfigManagerErrorCodeValues)
            Else
                Return CType(System.Convert.ToInt64(Me.curObj("ConfigManagerErrorCode")),ConfigManagerErrorCodeValues)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
        Get
            If (Me.curObj("ConfigManagerUserConfig") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Description("Indicates whether the device is using a user-defined configuration.")>  _
    Public ReadOnly Property ConfigManagerUserConfig() As Boolean
        Get
            If (Me.curObj("ConfigManagerUserConfig") Is Nothing) Then
                ' Convert.ToBoolean(0) is False, so a null reads exactly like a stored False;
                ' check IsConfigManagerUserConfigNull to separate them.
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(Me.curObj("ConfigManagerUserConfig"),Boolean)
            End If
        End Get
    End Property
    
    <Description("CreationClassName indicates the name of the class or the subclass used"& _ 
        " in the creation of an instance. When used with the other key properties of this"& _ 
        " class, this property allows all instances of this class and its subclasses to b"& _ 
        "e uniquely identified."),  _
     Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property CreationClassName() As String
        Get
            Return CType(Me.curObj("CreationClassName"),String)
        End Get
    End Property
    
    <Description("The Description property provides a textual description of the object."& _ 
        " "),  _
     Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(Me.curObj("Description"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Description("The DeviceID property contains a string identifying the Plug and Play "& _ 
        "device.")>  _
    Public ReadOnly Property DeviceID() As String
        Get
            ' The key property: ConstructPath builds object paths from this same value, and it
            ' identifies the instance within its class.
            Return CType(Me.curObj("DeviceID"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsErrorClearedNull() As Boolean
        Get
            If (Me.curObj("ErrorCleared") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("ErrorCleared is a boolean property indicating that the error reported "& _ 
        "in LastErrorCode property is now cleared."),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ErrorCleared() As Boolean
        Get
            ' Same mapping as ConfigManagerUserConfig: a null reads as False, and only
            ' IsErrorClearedNull marks it as missing.
            If (Me.curObj("ErrorCleared") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(Me.curObj("ErrorCleared"),Boolean)
            End If
        End Get
    End Property
    
    <Description("ErrorDescription is a free-form string supplying more information abou"& _ 
        "t the error recorded in LastErrorCode property, and information on any correctiv"& _ 
        "e actions that may be taken."),  _
     Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ErrorDescription() As String
        Get
            Return CType(Me.curObj("ErrorDescription"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (Me.curObj("InstallDate") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Description("The InstallDate property is datetime value indicating when the object "& _ 
        "was installed. A lack of a value does not indicate that the object is not instal"& _ 
        "led."),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property InstallDate() As Date
        Get
            ' The value arrives as a DMTF datetime string and ToDateTime converts it to local
            ' time; a malformed string makes this getter throw ArgumentOutOfRangeException. A null
            ' yields CDate(Nothing), the minimum Date value, which IsInstallDateNull lets callers
            ' detect.
            If (Not (Me.curObj("InstallDate")) Is Nothing) Then
                Return ToDateTime(CType(Me.curObj("InstallDate"),String))
            Else
                Return CDate(Nothing)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsLastErrorCodeNull() As Boolean
        Get
            If (Me.curObj("LastErrorCode") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Description("LastErrorCode captures the last error code reported by the logical de"& _ 
        "vice."),  _
     Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LastErrorCode() As UInt32
        Get
            If (Me.curObj("LastErrorCode") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' DirectCast requires the boxed value to be exactly UInt32, which is how a WMI
                ' uint32 arrives; a boxed value of any other integer type would throw
                ' InvalidCastException. A null reads as 0.
                Return DirectCast(Me.curObj("LastErrorCode"),UInt32)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Description("The Manufacturer property contains the name of the manufacturer of the"& _ 
        " Plug and Play device."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: Acme")>  _
    Public ReadOnly Property Manufacturer() As String
        Get
            Return CType(Me.curObj("Manufacturer"),String)
        End Get
    End Property
    
    <Description("The Name property defines the label by which the object is known. When "& _ 
        "subclassed, the Name property can be overridden to be a Key property."),  _
     Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Name() As String
        Get
            Return CType(Me.curObj("Name"),String)
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Description("Indicates the Win32 Plug and Play device ID of the logical device.  Exa"& _ 
        "mple: *PNP030b"),  _
     Browsable(true)>  _
    Public ReadOnly Property PNPDeviceID() As String
        Get
            Return CType(Me.curObj("PNPDeviceID"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Description("Indicates the specific power-related capabilities of the logical device"& _ 
        ". The array values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-"& _ 
        "explanatory. The value, 3=""Enabled"" indicates that the power management feature"& _ 
        "s are currently enabled but the exact feature set is unknown or the information "& _ 
        "is unavailable. ""Power Saving Modes Entered Automatically"" (4) describes that a "& _ 
        "device can change its power state based on usage or other criteria. ""Power State"& _ 
        " Settable"" (5) indicates that the SetPowerState method is supported. ""Power Cyc"& _ 
        "ling Supported"" (6) indicates that the SetPowerState method can be invoked with "& _ 
        "the PowerState input variable set to 5 (""Power Cycle""). ""Timed Power On Suppor"& _ 
        "ted"" (7) indicates that the SetPowerState method can be invoked with the PowerSt"& _ 
        "ate input variable set to 5 (""Power Cycle"") and the Time parameter set to a spec"& _ 
        "ific date and time, or interval, for power-on.")>  _
    Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
        Get
            ' A null array returns Nothing, while an empty array gives a zero-length result,
            ' because Length-1 is -1 in the Dim. Each element goes through Convert.ToInt32 before
            ' the cast, whatever its boxed integer type, so a stored {1, 5} becomes
            ' {Not_Supported, Power_State_Settable} and numbers above 7 pass through unnamed.
            Dim arrEnumVals As System.Array = CType(Me.curObj("PowerManagementCapabilities"),System.Array)
            If (arrEnumVals Is Nothing) Then
                Return Nothing
            End If
            Dim arrRetEnumVals(arrEnumVals.Length-1) As PowerManagementCapabilitiesValues
            Dim i As Integer = 0
            Do While (i < arrEnumVals.Length)
                arrRetEnumVals(i) = CType(System.Convert.ToInt32(arrEnumVals.GetValue(i)),PowerManagementCapabilitiesValues)
                i = (i + 1)
            Loop
            Return arrRetEnumVals
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
        Get
            If (Me.curObj("PowerManagementSupported") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Description("Boolean indicating that the Device can be power managed - ie, put into"& _ 
        " a power save state. This boolean does not indicate that power management featur"& _ 
        "es are currently enabled, or if enabled, what features are supported. Refer to t"& _ 
        "he PowerManagementCapabilities array for this information. If this boolean is fa"& _ 
        "lse, the integer value 1, for the string, ""Not Supported"", should be the only ent"& _ 
        "ry in the PowerManagementCapabilities array."),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property PowerManagementSupported() As Boolean
        Get
            ' A null reads as False, the same as a device that cannot be power managed;
            ' IsPowerManagementSupportedNull separates the two.
            If (Me.curObj("PowerManagementSupported") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(Me.curObj("PowerManagementSupported"),Boolean)
            End If
        End Get
    End Property
    
    <Description("The Service property contains the name of the service that supports th"& _ 
        "is Plug and Play device. See also: Win32_SystemDriverPNPEntity class."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: atapi"& _ 
        ""),  _
     Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Service() As String
        Get
            Return CType(Me.curObj("Service"),String)
        End Get
    End Property
    
    <Description("The Status property is a string indicating the current status of the o"& _ 
        "bject. Various operational and non-operational statuses can be defined. Operatio"& _ 
        "nal statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that a"& _ 
        "n element may be functioning properly but predicting a failure in the near future"& _ 
        ". An example is a SMART-enabled hard drive. Non-operational statuses can also be"& _ 
        " specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter,"& _ 
        " ""Service"", could apply during mirror-resilvering of a disk, reload of a user per"& _ 
        "missions list, or other administrative work. Not all such work is on-line, yet th"& _ 
        "e managed element is neither ""OK"" nor in one of the other states."),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Browsable(true)>  _
    Public ReadOnly Property Status() As String
        Get
            Return CType(Me.curObj("Status"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsStatusInfoNull() As Boolean
        Get
            If (Me.curObj("StatusInfo") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Description("StatusInfo is a string indicating whether the logical device is in an e"& _ 
        "nabled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state."& _ 
        " If this property does not apply to the logical device, the value, 5 (""Not Appli"& _ 
        "cable""), should be used."),  _
     TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property StatusInfo() As StatusInfoValues
        Get
            ' A null maps to 0, INVALID_ENUM_VALUE; stored values 1 to 5 map to the named members,
            ' and any other number is cast unchecked.
            If (Me.curObj("StatusInfo") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),StatusInfoValues)
            Else
                Return CType(System.Convert.ToInt32(Me.curObj("StatusInfo")),StatusInfoValues)
            End If
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Browsable(true),  _
     Description("The scoping System's CreationClassName.")>  _
    Public ReadOnly Property SystemCreationClassName() As String
        Get
            Return CType(Me.curObj("SystemCreationClassName"),String)
        End Get
    End Property
    
    <Description("The scoping System's Name."),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Browsable(true)>  _
    Public ReadOnly Property SystemName() As String
        Get
            Return CType(Me.curObj("SystemName"),String)
        End Get
    End Property
    
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' Fast path: a path whose ClassName equals ManagementClassName, compared
        ' case-insensitively under the invariant culture, passes with no WMI call. Any other path,
        ' including one with an empty ClassName, is turned into a temporary ManagementObject so
        ' the overload below can inspect the instance's actual class and ancestry.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' True when __CLASS matches; failing that, when any entry of __DERIVATION, the list of
        ' ancestor class names, matches, all compared case-insensitively. An instance of a class
        ' derived from Win32_PNPEntity therefore passes because that name sits in its
        ' __DERIVATION. False when neither matches or __DERIVATION is absent.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim arrClassNames As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (arrClassNames) Is Nothing) Then
                Dim i As Integer = 0
                Do While (i < arrClassNames.Length)
                    If (String.Compare(CType(arrClassNames.GetValue(i),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    i = (i + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeAvailability() As Boolean
        ' ShouldSerialize<Name> methods are found by name through the component model's reflection
        ' convention, so they may stay Private. Returning False for a null value is what makes
        ' WMIValueTypeConverter.ConvertTo show the property as empty text.
        If (Me.IsAvailabilityNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
        ' Keeps a null error code from showing as 0, which would read as a working device.
        If (Me.IsConfigManagerErrorCodeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
        ' Keeps a null flag from showing as False.
        If (Me.IsConfigManagerUserConfigNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeErrorCleared() As Boolean
        ' Keeps a null flag from showing as False.
        If (Me.IsErrorClearedNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Parses a DMTF string laid out as yyyymmddHHMMSS.mmmmmmsUUU: fourteen date and time digits, a
    ''' dot, six microsecond digits, a sign and three offset minutes. A field made entirely of
    ''' asterisks keeps its default. Nothing, empty, wrong-length or unparsable input throws
    ''' ArgumentOutOfRangeException, and the result is shifted from the string's offset into the
    ''' local time zone.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As Date
        ' Each component starts from CDate(Nothing), so a wildcard field contributes 1 for year,
        ' month and day and 0 for hour, minute and second.
        Dim initializer As Date = CDate(Nothing)
        Dim year As Integer = initializer.Year
        initializer = CDate(Nothing)
        Dim month As Integer = initializer.Month
        initializer = CDate(Nothing)
        Dim day As Integer = initializer.Day
        initializer = CDate(Nothing)
        Dim hour As Integer = initializer.Hour
        initializer = CDate(Nothing)
        Dim minute As Integer = initializer.Minute
        initializer = CDate(Nothing)
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim datetime As Date = CDate(Nothing)
        Dim tempString As String = String.Empty
        If (dmtf Is Nothing) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (dmtf.Length = 0) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        ' 25 = 14 digits + dot + 6 microsecond digits + sign + 3 offset digits; every fixed
        ' Substring position below depends on this length.
        If (Not (dmtf.Length = 25)) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        Try
            tempString = dmtf.Substring(0, 4)
            If (Not ("****" = tempString)) Then
                year = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(4, 2)
            If (Not ("**" = tempString)) Then
                month = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(6, 2)
            If (Not ("**" = tempString)) Then
                day = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(8, 2)
            If (Not ("**" = tempString)) Then
                hour = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(10, 2)
            If (Not ("**" = tempString)) Then
                minute = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(12, 2)
            If (Not ("**" = tempString)) Then
                second = Integer.Parse(tempString)
            End If
            ' Characters 15 to 20 hold microseconds; times 10 gives 100-nanosecond ticks, so
            ' 000500 becomes 5000 ticks.
            tempString = dmtf.Substring(15, 6)
            If (Not ("******" = tempString)) Then
                ticks = CType((Long.Parse(tempString) * 10.0),Long)
            End If
            ' Integer.Parse accepts a leading minus, so a field such as -1 can parse; negative
            ' components are rejected here.
            If ((((((((year < 0)  _
                        OrElse (month < 0))  _
                        OrElse (day < 0))  _
                        OrElse (hour < 0))  _
                        OrElse (minute < 0))  _
                        OrElse (minute < 0))  _
                        OrElse (second < 0))  _
                        OrElse (ticks < 0)) Then
                Throw New System.ArgumentOutOfRangeException
            End If
        Catch e As System.Exception
            ' Any failure in the block, such as a non-digit character, is reported as
            ' ArgumentOutOfRangeException, and the original exception is not attached as an inner
            ' exception.
            Throw New System.ArgumentOutOfRangeException
        End Try
        ' Numbers out of range for a date, such as month 13, make the Date constructor throw
        ' ArgumentOutOfRangeException here, outside the Try.
        datetime = New Date(year, month, day, hour, minute, second, 0)
        datetime = datetime.AddTicks(ticks)
        ' The local offset is taken for the parsed wall-clock time itself, so daylight saving
        ' applies according to that date.
        Dim tempTimeSpan As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(datetime)
        Dim dmtfOffset As Integer = 0
        Dim offsetToBeAdjusted As Long = 0
        ' Offset in whole minutes: the division is floating-point and CType rounds the result to
        ' Long.
        Dim utcOffset As Long = CType((tempTimeSpan.Ticks / System.TimeSpan.TicksPerMinute),Long)
        tempString = dmtf.Substring(22, 3)
        ' When the three offset digits are all asterisks, no time-zone shift is made and the
        ' parsed time is returned as written.
        If (Not ("***" = tempString)) Then
            ' Re-read with the sign at position 21, so +060 parses as 60 and -300 as -300.
            tempString = dmtf.Substring(21, 4)
            Try
                dmtfOffset = Integer.Parse(tempString)
            Catch e As System.Exception
                Throw New System.ArgumentOutOfRangeException
            End Try
            ' Moves the time from the string's offset to local time: a string at +000 read on a
            ' machine at +120 gains 120 minutes, while +060 read at +060 is unchanged.
            offsetToBeAdjusted = (utcOffset - dmtfOffset)
            datetime = datetime.AddMinutes(offsetToBeAdjusted)
        End If
        Return datetime
    End Function
    
    ''' <summary>
    ''' Builds the 25-character DMTF string that ToDateTime parses, from the date's own fields, its
    ''' sub-second ticks as microseconds, and the local zone's offset for that date. The date is
    ''' written as given, without conversion, unless its offset cannot fit three digits.
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As Date) As String
        Dim utcString As String = String.Empty
        Dim tempString As String = String.Empty
        Dim tempTimeSpan As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim utcOffset As Long = CType((tempTimeSpan.Ticks / System.TimeSpan.TicksPerMinute),Long)
        ' Offsets beyond 999 minutes cannot fit three digits, so the date is converted to UTC and
        ' written with +000 instead.
        If (System.Math.Abs(utcOffset) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (tempTimeSpan.Ticks >= 0) Then
                ' Ticks divided by TicksPerMinute is a Double, but whole minutes print without
                ' decimals, so an offset of 60 minutes gives +060.
                utcString = String.Concat("+", (tempTimeSpan.Ticks / System.TimeSpan.TicksPerMinute).ToString.PadLeft(3, Global.Microsoft.VisualBasic.ChrW(48)))
            Else
                ' For a negative offset the minus sign is stripped from the text, the digits are
                ' padded, and the sign is put back: -300 stays -300 and -60 becomes -060.
                Dim strTemp As String = utcOffset.ToString
                utcString = String.Concat("-", strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, Global.Microsoft.VisualBasic.ChrW(48)))
            End If
        End If
        ' Year is padded to four digits and month, day, hour, minute and second to two each,
        ' keeping every later field at its fixed position.
        Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, Global.Microsoft.VisualBasic.ChrW(48))
        dmtfDateTime = (dmtfDateTime+[date].Month.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime+[date].Day.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime+[date].Hour.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime+[date].Minute.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime+[date].Second.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime+".")
        ' initializer is the same moment with sub-second ticks dropped, so the difference is the
        ' fraction of a second in ticks; times 1000 divided by 10000 ticks per millisecond gives
        ' microseconds, so 5000 leftover ticks yield 500, written as 000500.
        Dim initializer As Date = New Date([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        Dim microsec As Long = ((([date].Ticks - initializer.Ticks) _
                        * 1000)  _
                        \ System.TimeSpan.TicksPerMillisecond)
        tempString = microsec.ToString
        ' The leftover is under one second, so microsec has at most six digits; trimming and
        ' padding keep the field exactly six characters wide.
        If (tempString.Length > 6) Then
            tempString = tempString.Substring(0, 6)
        End If
        dmtfDateTime = (dmtfDateTime+tempString.PadLeft(6, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime+utcString)
        Return dmtfDateTime
    End Function
    
    Private Function ShouldSerializeInstallDate() As Boolean
        ' Keeps a null install date from showing as the minimum Date value.
        If (Me.IsInstallDateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeLastErrorCode() As Boolean
        ' Keeps a null error code from showing as 0.
        If (Me.IsLastErrorCodeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializePowerManagementSupported() As Boolean
        ' Keeps a null flag from showing as False.
        If (Me.IsPowerManagementSupportedNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeStatusInfo() As Boolean
        ' Keeps a null status from showing as INVALID_ENUM_VALUE.
        If (Me.IsStatusInfoNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' Writes the bound object back to WMI through Put; for embedded wrappers it does nothing.
        ' A new instance from CreateInstance is stored only once this is called.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' This builds a path of the form
    ''' root\CimV2:Win32_PNPEntity.DeviceID="&lt;keyDeviceID&gt;". The key is inserted between
    ''' double quotes, with backslashes and quotes escaped.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyDeviceID As String) As String
        Dim strPath As String = "root\CimV2:Win32_PNPEntity"
        ' Backslashes are escaped before quotes; doing quotes first would double the backslashes
        ' just added for them. For example, the key A\B"C becomes DeviceID="A\\B\"C".
        strPath = String.Concat(strPath, ".DeviceID=", Chr(34), keyDeviceID.Replace("\", "\\").Replace("""", "\"""), Chr(34))
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As PNPEntityCollection
        ' The typed Nothing casts select the (scope, EnumerationOptions) overload; two bare
        ' Nothing arguments would be ambiguous among the two-argument overloads.
        Return PNPEntity.GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As PNPEntityCollection
        ' condition is used as the query's WHERE condition over all properties.
        Return PNPEntity.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As PNPEntityCollection
        ' Fetches every instance but only the named properties; unlisted properties then read as
        ' null, so their getters return Nothing or the zero defaults.
        Return PNPEntity.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As PNPEntityCollection
        Return PNPEntity.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As PNPEntityCollection
        ' Scope order: the argument, then StaticScope, then a new default scope pointed at
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        pathObj.ClassName = "Win32_PNPEntity"
        pathObj.NamespacePath = CreatedWmiNamespace
        ' Instances are enumerated straight from the class object, with no query text.
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' When the caller passes no options, EnsureLocatable is set so each returned object
        ' carries enough path information for Scope, Path, Put, Delete and method calls on the
        ' wrapper. Options the caller supplies are used exactly as given.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        ' The raw collection is wrapped without copying; each PNPEntity is created only as items
        ' are enumerated or copied out.
        Return New PNPEntityCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As PNPEntityCollection
        Return PNPEntity.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As PNPEntityCollection
        Return PNPEntity.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As PNPEntityCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' condition and selectedProperties may each be Nothing; with both Nothing the query
        ' selects every property of every instance.
        Dim objectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_PNPEntity", condition, selectedProperties))
        ' Unlike the class-based overload, this one always uses its own EnsureLocatable options;
        ' no parameter lets a caller change them.
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = true
        objectSearcher.Options = enumOptions
        Return New PNPEntityCollection(objectSearcher.Get)
    End Function
    
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As PNPEntity
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' Same scope order as GetInstances, minus the argument: StaticScope first, otherwise a new
        ' default scope.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The new instance exists only locally until CommitObject calls Put. CreateInstance
        ' returns a ManagementObject, so the bound, non-embedded constructor is chosen, and its
        ' __CLASS check passes.
        Return New PNPEntity(tmpMgmtClass.CreateInstance)
    End Function
    
    <Browsable(true)>  _
    Public Sub Delete()
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    Public Function Reset() As UInt32
        If (Me.isEmbedded = false) Then
            Dim methodParams As System.Management.ManagementBaseObject = Nothing
            ' Calls the WMI method with no input parameters and returns its ReturnValue as UInt32.
            ' An embedded wrapper returns 0 without calling anything, so a 0 alone does not prove
            ' the method ran.
            Dim outParams As System.Management.ManagementBaseObject = Me.PrivateLateBoundObject.InvokeMethod("Reset", methodParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function
    
    Public Function SetPowerState(ByVal PowerState As UInt16, ByVal Time As Date) As UInt32
        If (Me.isEmbedded = false) Then
            Dim methodParams As System.Management.ManagementBaseObject = Nothing
            ' GetMethodParameters supplies the method's input-parameter object, filled by name
            ' below; Time is sent as a DMTF string produced by ToDmtfDateTime, which uses the
            ' local time zone's offset.
            methodParams = Me.PrivateLateBoundObject.GetMethodParameters("SetPowerState")
            methodParams("PowerState") = PowerState
            methodParams("Time") = PNPEntity.ToDmtfDateTime(Time)
            Dim outParams As System.Management.ManagementBaseObject = Me.PrivateLateBoundObject.InvokeMethod("SetPowerState", methodParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function
    
    ''' <summary>
    ''' Presents a ManagementObjectCollection as an ICollection of PNPEntity wrappers without
    ''' copying it; Count and IsSynchronized are taken from the inner collection.
    ''' </summary>
    Public Class PNPEntityCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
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
                ' Returns this wrapper, not the inner collection, so locking on it coordinates
                ' only with other code that locks this same wrapper.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Copies the raw ManagementObjects first, then replaces each copied slot with a
            ' PNPEntity wrapping it, so the target array must accept both element types, as an
            ' Object() does.
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            ' lastIndex is exclusive: with index 2 and three objects, slots 2, 3 and 4 are
            ' wrapped.
            Dim lastIndex As Integer = (index + Me.ObjectCollection.Count)
            Do While (i < lastIndex)
                array.SetValue(New PNPEntity(CType(array.GetValue(i),System.Management.ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Each call gets a fresh enumerator over the inner collection, wrapped so that items
            ' come out as PNPEntity.
            Return New PNPEntityEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        ''' <summary>
        ''' Adapts the management enumerator, converting each item to a PNPEntity only when it is
        ''' read.
        ''' </summary>
        Public Class PNPEntityEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads at the same
                    ' position give distinct PNPEntity objects over the same ManagementObject.
                    Return New PNPEntity(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ' Rewinding is left entirely to the inner enumerator.
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ''' <summary>
    ''' Forwards every TypeConverter operation to the standard converter for the property's own
    ''' type, except that ConvertTo gives empty text for a property whose ShouldSerialize method
    ''' reports a null value.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            ' The component model passes the property's type to a converter with this constructor,
            ' so baseConverter is the default converter for Boolean, Date, UInt32 or the enum in
            ' question.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' Without a context the call goes straight to the base converter. With one, a property
            ' whose ShouldSerializeValue is False, which for these properties means the WMI value
            ' is null, is shown as an empty string rather than as its 0 or False default.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' Typed view over the system properties of the object the outer wrapper reads;
    ''' ExpandableObjectConverter lets a property grid expand it under SystemProperties.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            ' The object is shared, not copied, so each getter below reads the current value on
            ' every access and nothing is cached.
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property [GENUS]() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION is the same ancestor list CheckIfProperClass searches when __CLASS
                ' does not match.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Represents the availability and condition of the logical device.  Possible values are: 
    '''1 (&quot;Other&quot;); 2 (&quot;Unknown&quot;); 3 (&quot;Running or Full Power&quot;); 4 (&quot;Warning&quot;); 5 
    '''(&quot;In Test&quot;); 6 (&quot;Not Applicable&quot;); 7 (&quot;Power Off&quot;); 8 (&quot;Off-line&quot;); 9 (&quot;Off-
    '''duty&quot;); 10 (&quot;Degraded&quot;); 11 (&quot;Not Installed&quot;); 12 (&quot;Install Error&quot;); 13 (&quot;Powe
    '''r Save - Unknown&quot;); 14 (&quot;Power Save - Low Power Mode&quot;); 15 (&quot;Power Save - 
    '''Standby&quot;); 16 (&quot;Power Cycle&quot;); 17 (&quot;Power Save - Warning&quot;); 18 (&quot;Paused&quot;)
    ''' and 19 (&quot;Not Ready&quot;).
    '''</summary>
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
        ''' Not a WMI value: Availability returns it when the property is null.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum
    
    '''<summary>
    '''Indicates the Win32 Configuration Manager error code.  The following values may be returned: 
    '''0	This device is working properly. 
    '''1	This device is not configured correctly. 
    '''2	Windows cannot load the driver for this device. 
    '''3	The driver for this device might be corrupted, or your system may be running low on memory or other resources. 
    '''4	This device is not working properly. One of its drivers or your registry might be corrupted. 
    '''5	The driver for this device needs a resource that Windows cannot manage. 
    '''6	The boot configuration for this device conflicts with other devices. 
    '''7	Cannot filter. 
    '''8	The driver loader for the device is missing. 
    '''9	This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. 
    '''10	This device cannot start. 
    '''11	This device failed. 
    '''12	This device cannot find enough free resources that it can use. 
    '''13	Windows cannot verify this device's resources. 
    '''14	This device cannot work properly until you restart your computer. 
    '''15	This device is not working properly because there is probably a re-enumeration problem. 
    '''16	Windows cannot identify all the resources this device uses. 
    '''17	This device is asking for an unknown resource type. 
    '''18	Reinstall the drivers for this device. 
    '''19	Your registry might be corrupted. 
    '''20	Failure using the VxD loader. 
    '''21	System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. 
    '''22	This device is disabled. 
    '''23	System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. 
    '''24	This device is not present, is not working properly, or does not have all its drivers installed. 
    '''25	Windows is still setting up this device. 
    '''26	Windows is still setting up this device. 
    '''27	This device does not have valid log configuration. 
    '''28	The drivers for this device are not installed. 
    '''29	This device is disabled because the firmware of the device did not give it the required resources. 
    '''30	This device is using an Interrupt Request (IRQ) resource that another device is using. 
    '''31	This device is not working properly because Windows cannot load the drivers required for this device.
    '''</summary>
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
        
        ''' <summary>
        ''' Listed ahead of 19, but every member's number is explicit, so the order changes no
        ''' values.
        ''' </summary>
        Failure_using_the_VxD_loader_ = 20
        
        Your_registry_might_be_corrupted_ = 19
        
        System_failure_Try_changing_the_driver_for_this_device_If_that_does_not_work_see_your_hardware_documentation_Windows_is_removing_this_device_ = 21
        
        This_device_is_disabled_ = 22
        
        System_failure_Try_changing_the_driver_for_this_device_If_that_doesn_t_work_see_your_hardware_documentation_ = 23
        
        This_device_is_not_present_is_not_working_properly_or_does_not_have_all_its_drivers_installed_ = 24
        
        Windows_is_still_setting_up_this_device_ = 25
        
        ''' <summary>
        ''' The trailing 0 keeps this name distinct from the member for 25, whose text is identical.
        ''' </summary>
        Windows_is_still_setting_up_this_device_0 = 26
        
        This_device_does_not_have_valid_log_configuration_ = 27
        
        The_drivers_for_this_device_are_not_installed_ = 28
        
        This_device_is_disabled_because_the_firmware_of_the_device_did_not_give_it_the_required_resources_ = 29
        
        This_device_is_using_an_Interrupt_Request_IRQ_resource_that_another_device_is_using_ = 30
        
        This_device_is_not_working_properly_because_Windows_cannot_load_the_drivers_required_for_this_device_ = 31
    End Enum
    
    '''<summary>
    '''Indicates the specific power-related capabilities of the logical device. The array values, 0="Unknown", 1="Not Supported" and 2="Disabled" are self-explanatory. The value, 3="Enabled" indicates that the power management features are currently enabled but the exact feature set is unknown or the information is unavailable. "Power Saving Modes Entered Automatically" (4) describes that a device can change its power state based on usage or other criteria. "Power State Settable" (5) indicates that the SetPowerState method is supported. "Power Cycling Supported" (6) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 ("Power Cycle"). "Timed Power On Supported" (7) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 ("Power Cycle") and the Time parameter set to a specific date and time, or interval, for power-on.
    '''</summary>
    Public Enum PowerManagementCapabilitiesValues
        
        ''' <summary>
        ''' Here 0 is a real WMI value, unlike Availability and StatusInfo, where 0 stands for a
        ''' null.
        ''' </summary>
        Unknown = 0
        
        Not_Supported = 1
        
        Disabled = 2
        
        Enabled = 3
        
        Power_Saving_Modes_Entered_Automatically = 4
        
        Power_State_Settable = 5
        
        Power_Cycling_Supported = 6
        
        Timed_Power_On_Supported = 7
    End Enum
    
    '''<summary>
    '''StatusInfo is a string indicating whether the logical device is in an enabled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this property does not apply to the logical device, the value, 5 ("Not Applicable"), should be used.
    '''</summary>
    Public Enum StatusInfoValues
        
        Other = 1
        
        Unknown = 2
        
        Enabled = 3
        
        Disabled = 4
        
        Not_Applicable = 5
        
        ''' <summary>
        ''' Returned by StatusInfo when the property is null.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum
End Class
