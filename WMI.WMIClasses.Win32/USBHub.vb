' Wraps one instance of the WMI class Win32_USBHub in the root\CimV2 namespace as a
' designer-friendly component with typed, read-only properties and wrappers for the class's
' GetDescriptor, Reset and SetPowerState methods. Every property reads through curObj, which
' points either at a bound ManagementObject (built from a path, a key or an existing
' ManagementObject) or at an embedded ManagementBaseObject. The embedded case has no scope, path
' or callable methods. The shared GetInstances overloads and CreateInstance resolve a scope from
' the argument, then StaticScope, then a default root\CimV2 scope, and hand results back through
' the nested USBHubCollection, whose enumerator wraps each result in a new USBHub. DMTF datetime
' helpers convert between WMI strings and DateTime, and the nested WMIValueTypeConverter works
' with the ShouldSerialize helpers so that null WMI values show as blank text.
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization


Public Class USBHub
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Exposes the double-underscore system properties of the same WMI object that curObj points
    ''' at. Each constructor creates it once and nothing replaces it afterwards. The Path setter
    ''' changes the path on that same object rather than swapping the object.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' The bound WMI instance used by Scope, Path, CommitObject, Delete and the method wrappers.
    ''' Only the path-based constructors and the ManagementObject constructor assign it, so it stays
    ''' Nothing for an embedded instance.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    
    '''Member variable to store the 'automatic commit' behavior for the class.
    Private AutoCommitProp As Boolean
    
    '''Private variable to hold the contained WMI object
    Private embeddedObj As ManagementBaseObject
    
    '''Private variable to hold the contained WMI object
    Private curObj As ManagementBaseObject
    
    '''Flag to indicate if the instance is an embedded object.
    Private isEmbedded As Boolean
    
    '''Static variable holding the WMI namespace where instances of this class are created.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    '''Static variable holding the class name of the instances to be created.
    Private Shared CreatedClassName As String = "Win32_USBHub"
    
    '''Static variable used to hold the scope, in case provided by the user.
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    ''' <summary>
    ''' Builds an instance with no path, so no class check runs and the underlying ManagementObject
    ''' stays unbound until a path is given through the Path property.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Looks up the hub by its DeviceID key: ConstructPath turns the key into a full object path.
    ''' The scope is left Nothing, so StaticScope is not consulted here.
    ''' </summary>
    Public Sub New(ByVal keyDeviceID As String)
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(USBHub.ConstructPath(keyDeviceID)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Same key lookup as the single-argument form, but it binds through the caller's scope instead
    ''' of the default one.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyDeviceID As String)
        Me.New(mgmtScope, New ManagementPath(USBHub.ConstructPath(keyDeviceID)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Delegates with no scope, so the path alone decides which namespace and object are bound.
    ''' </summary>
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Every other path-based constructor ends here. A non-null path is class-checked before
    ''' anything is stored, so a mismatch throws ArgumentException and leaves no half-built
    ''' instance. A null path skips the check and yields an unbound object.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' The check runs before curObj is assigned, so ManagementClassName falls back to
        ' CreatedClassName here. A path from ConstructPath, whose class is Win32_USBHub, passes
        ' without contacting WMI. Any other class name makes CheckIfProperClass fetch that object
        ' to inspect its derivation.
        If ((Not (path) Is Nothing)  _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        ' A second ManagementObject is created for the instance itself, separate from the one
        ' CheckIfProperClass may have fetched. It gets the same scope, path and options as that
        ' one.
        Me.PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' From here on, the property getters and ManagementClassName read this object.
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Wraps an object the caller already holds, such as a query result. The reference is stored as
    ''' given, and its __CLASS or __DERIVATION must name Win32_USBHub or the constructor throws
    ''' ArgumentException.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If (Me.CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Accepts any ManagementBaseObject, such as one held inside another WMI object's property, and
    ''' keeps it only as embeddedObj. VB overload resolution prefers the more specific type, so a
    ''' ManagementObject argument goes to the previous constructor instead.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If (Me.CheckIfProperClass(theObject) = true) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            ' With this flag set, Scope and Path read as Nothing and ignore writes, CommitObject
            ' does nothing, and the three method wrappers return 0 without calling WMI.
            Me.isEmbedded = true
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Fixed text that does not read the wrapped object, unlike ManagementClassName, so it
            ' stays root\CimV2 whatever Scope holds.
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the default class name and replaces it with the object's own __CLASS
            ' only when an object with a class path exists and __CLASS is non-empty. For example,
            ' a Nothing curObj during construction yields Win32_USBHub, while an instance of a
            ' derived class yields that class's name.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CStr(curObj("__CLASS"))
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' Built from the same object that curObj holds, so both views always read the same WMI
            ' data.
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Gives raw access to the wrapped object for properties that have no typed wrapper
            ' here. For an embedded instance this is the embedded object.
            Return Me.curObj
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded objects have no scope of their own, so the getter answers Nothing and the
            ' setter below drops the value without error.
            If (isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' Sets the scope on the bound ManagementObject itself, so its later Put, Delete
                ' and method calls use the new scope.
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <Browsable(true)>  _
    Public Property Path() As ManagementPath
        Get
            ' Returns the live path of the bound object, so a path changed through the setter
            ' reads back at once. Embedded objects answer Nothing.
            If (isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' The check uses the instance's current class name, taken from curObj's __CLASS
                ' when one is available, and may fetch the target object. A mismatch throws before
                ' the path is changed, so the old binding stays in place.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' Shared by every USBHub in the process. GetInstances and CreateInstance fall back to
            ' it when no scope is passed, but the instance constructors never read it.
            Return USBHub.statMgmtScope
        End Get
        Set
            USBHub.statMgmtScope = value
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsAvailabilityNull() As Boolean
        Get
            ' Each Is...Null property reports whether WMI returned no value at all. The matching
            ' typed getter cannot show this because it substitutes zero, False or MinValue. The
            ' ShouldSerialize helpers build on these checks to blank missing values.
            If (Me.curObj("Availability") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The availability and status of the device.  For example, the Availability prop"& _ 
        "erty indicates that the device is running and has full power (value=3), or is in a"& _ 
        " warning (4), test (5), degraded (10) or power save state (values 13-15 and 17). "& _ 
        "Regarding the power saving states, these are defined as follows: Value 13 (""Power "& _ 
        "Save - Unknown"") indicates that the device is known to be in a power save mode, b"& _ 
        "ut its exact status in this mode is unknown; 14 (""Power Save - Low Power Mode"") "& _ 
        "indicates that the device is in a power save state but still functioning, and may "& _ 
        "exhibit degraded performance; 15 (""Power Save - Standby"") describes that the dev"& _ 
        "ice is not functioning but could be brought to full power 'quickly'; and value 17"& _ 
        " (""Power Save - Warning"") indicates that the device is in a warning state, though"& _ 
        " also in a power save mode.")>  _
    Public ReadOnly Property Availability() As AvailabilityValues
        Get
            ' Convert.ToInt32 accepts whatever integer type WMI boxes the value as. The enum cast
            ' does not validate, so an unlisted number passes through as a bare enum value.
            If (Me.curObj("Availability") Is Nothing) Then
                ' A missing value becomes 0, which is INVALID_ENUM_VALUE in AvailabilityValues and
                ' not a WMI availability code.
                Return CType(System.Convert.ToInt32(0),AvailabilityValues)
            Else
                Return CType(System.Convert.ToInt32(Me.curObj("Availability")),AvailabilityValues)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The Caption property is a short textual description (one-line string) of t"& _ 
        "he object.")>  _
    Public ReadOnly Property Caption() As String
        Get
            ' String properties need no null check: CType of a missing value gives Nothing, which
            ' callers receive as is.
            Return CType(Me.curObj("Caption"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsClassCodeNull() As Boolean
        Get
            If (Me.curObj("ClassCode") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Indicates the USB class code.")>  _
    Public ReadOnly Property ClassCode() As Byte
        Get
            ' A missing ClassCode reads as 0, the same as a real class code of 0; IsClassCodeNull
            ' tells the two apart.
            If (Me.curObj("ClassCode") Is Nothing) Then
                Return System.Convert.ToByte(0)
            Else
                ' CType, unlike DirectCast, converts any boxed numeric to Byte at run time, so
                ' this works whatever integer type WMI hands back. A value outside 0 to 255 throws
                ' OverflowException.
                Return CType(Me.curObj("ClassCode"),Byte)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
        Get
            If (Me.curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Indicates the Win32 Configuration Manager error code.  The following values may be returned: "& _ 
        ChrW(10)&"0"&ChrW(9)&"This device is working properly. "& _ 
        ChrW(10)&"1"&ChrW(9)&"This device is not configured correctly. "& _ 
        ChrW(10)&"2"&ChrW(9)&"Windows cannot load the driver for this device. "& _ 
        ChrW(10)&"3"&ChrW(9)&"The driver for this device might be corrupted, or your system may be running low on memory or other resources. "& _ 
        ChrW(10)&"4"&ChrW(9)&"This device is not working properly. One of its drivers or your registry might be corrupted. "& _ 
        ChrW(10)&"5"&ChrW(9)&"The driver for this device needs a resource that Windows cannot manage. "& _ 
        ChrW(10)&"6"&ChrW(9)&"The boot configuration for this device conflicts with other devices. "& _ 
        ChrW(10)&"7"&ChrW(9)&"Cannot filter. "& _ 
        ChrW(10)&"8"&ChrW(9)&"The driver loader for the device is missing. "& _ 
        ChrW(10)&"9"&ChrW(9)&"This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. "& _ 
        ChrW(10)&"10"&ChrW(9)&"This device cannot start. "& _ 
        ChrW(10)&"11"&ChrW(9)&"This device failed. "& _ 
        ChrW(10)&"12"&ChrW(9)&"This device cannot find enough free resources that it can use. "& _ 
        ChrW(10)&"13"&ChrW(9)&"Windows cannot verify this device's resources. "& _ 
        ChrW(10)&"14"&ChrW(9)&"This device cannot work properly until you restart your computer. "& _ 
        ChrW(10)&"15"&ChrW(9)&"This device is not working properly because there is probably a re-enumeration problem. "& _ 
        ChrW(10)&"16"&ChrW(9)&"Windows cannot identify all the resources this device uses. "& _ 
        ChrW(10)&"17"&ChrW(9)&"This device is asking for an unknown resource type. "& _ 
        ChrW(10)&"18"&ChrW(9)&"Reinstall the drivers for this device. "& _ 
        ChrW(10)&"19"&ChrW(9)&"Your registry might be corrupted. "& _ 
        ChrW(10)&"20"&ChrW(9)&"Failure using the VxD loader. "& _ 
        ChrW(10)&"21"&ChrW(9)&"System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. "& _ 
        ChrW(10)&"22"&ChrW(9)&"This device is disabled. "& _ 
        ChrW(10)&"23"&ChrW(9)&"System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. "& _ 
        ChrW(10)&"24"&ChrW(9)&"This device is not present, is not working properly, or does not have all its drivers installed. "& _ 
        ChrW(10)&"25"&ChrW(9)&"Windows is still setting up this device. "& _ 
        ChrW(10)&"26"&ChrW(9)&"Windows is still setting up this device. "& _ 
        ChrW(10)&"27"&ChrW(9)&"This device does not have valid log configuration. "& _ 
        ChrW(10)&"28"&ChrW(9)&"The drivers for this device are not installed. "& _ 
        ChrW(10)&"29"&ChrW(9)&"This device is disabled because the firmware of the device did not give it the required resources. "& _ 
        ChrW(10)&"30"&ChrW(9)&"This device is using an Interrupt Request (IRQ) resource that another device is using. "& _ 
        ChrW(10)&"31"&ChrW(9)&"This device is not working properly because Windows cannot load the drivers required for this device.")>  _
    Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
        Get
            ' A missing error code reads as 0, which is the working-properly member. Callers that
            ' need to know whether WMI reported anything should test IsConfigManagerErrorCodeNull
            ' first. Int64 matches the Long base type of ConfigManagerErrorCodeValues.
            If (Me.curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return CType(System.Convert.ToInt64(0),ConfigManagerErrorCodeValues)
            Else
                Return CType(System.Convert.ToInt64(Me.curObj("ConfigManagerErrorCode")),ConfigManagerErrorCodeValues)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
        Get
            If (Me.curObj("ConfigManagerUserConfig") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Indicates whether the device is using a user-defined configuration.")>  _
    Public ReadOnly Property ConfigManagerUserConfig() As Boolean
        Get
            ' Convert.ToBoolean(0) is False, so a missing value and an explicit False look the
            ' same here.
            If (Me.curObj("ConfigManagerUserConfig") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(Me.curObj("ConfigManagerUserConfig"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("CreationClassName indicates the name of the class or the subclass used in "& _ 
        "the creation of an instance. When used with the other key properties of this clas"& _ 
        "s, this property allows all instances of this class and its subclasses to be uniq"& _ 
        "uely identified.")>  _
    Public ReadOnly Property CreationClassName() As String
        Get
            Return CType(Me.curObj("CreationClassName"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("An array of USB 'alternate settings' for each interface in the currently s"& _ 
        "elected configuration (indicated by the CurrentConfigValue property). This array "& _ 
        "has one entry for each interface in the configuration. If the property, CurrentCo"& _ 
        "nfigValue, is zero (indicating the Device is not configured), the array is undefi"& _ 
        "ned. To understand how to parse this octet string, refer to the USB Specification"& _ 
        ".")>  _
    Public ReadOnly Property CurrentAlternateSettings() As Byte()
        Get
            ' Returned as the Byte array WMI holds, or Nothing when absent. The getter makes no
            ' check against CurrentConfigValue.
            Return CType(Me.curObj("CurrentAlternateSettings"),Byte())
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsCurrentConfigValueNull() As Boolean
        Get
            If (Me.curObj("CurrentConfigValue") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Indicates the configuration currently selected for the Device. If this val"& _ 
        "ue is zero, the Device is unconfigured.")>  _
    Public ReadOnly Property CurrentConfigValue() As Byte
        Get
            ' Zero can mean either an unconfigured device or a missing value;
            ' IsCurrentConfigValueNull separates the two.
            If (Me.curObj("CurrentConfigValue") Is Nothing) Then
                Return System.Convert.ToByte(0)
            Else
                Return CType(Me.curObj("CurrentConfigValue"),Byte)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The Description property provides a textual description of the object. ")>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(Me.curObj("Description"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The DeviceID property DeviceID is an address or other identifying informat"& _ 
        "ion which uniquely identifies the USBHub.")>  _
    Public ReadOnly Property DeviceID() As String
        Get
            ' DeviceID is the key ConstructPath builds object paths from. A value read here can be
            ' passed back to the key constructors to reopen the same hub.
            Return CType(Me.curObj("DeviceID"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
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
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("ErrorCleared is a boolean property indicating that the error reported in L"& _ 
        "astErrorCode property is now cleared.")>  _
    Public ReadOnly Property ErrorCleared() As Boolean
        Get
            ' A missing ErrorCleared reads as False, the same as an error that is not cleared;
            ' IsErrorClearedNull tells them apart.
            If (Me.curObj("ErrorCleared") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(Me.curObj("ErrorCleared"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("ErrorDescription is a free-form string supplying more information about th"& _ 
        "e error recorded in LastErrorCode property, and information on any corrective ac"& _ 
        "tions that may be taken.")>  _
    Public ReadOnly Property ErrorDescription() As String
        Get
            Return CType(Me.curObj("ErrorDescription"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsGangSwitchedNull() As Boolean
        Get
            If (Me.curObj("GangSwitched") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Indicates whether power to the Hub Ports is individually or gang-switched."& _ 
        " If this value is FALSE, power is switched individually for each Port. If this va"& _ 
        "lue is TRUE, power is switched to all Ports on the Hub at once.")>  _
    Public ReadOnly Property GangSwitched() As Boolean
        Get
            If (Me.curObj("GangSwitched") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(Me.curObj("GangSwitched"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (Me.curObj("InstallDate") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The InstallDate property is datetime value indicating when the object was "& _ 
        "installed. A lack of a value does not indicate that the object is not installed.")>  _
    Public ReadOnly Property InstallDate() As System.DateTime
        Get
            ' A missing date reads as DateTime.MinValue. A present one must be a 25-character DMTF
            ' string, since ToDateTime throws ArgumentOutOfRangeException for anything else.
            If (Me.curObj("InstallDate") Is Nothing) Then
                Return System.DateTime.MinValue
            Else
                Return ToDateTime(CType(Me.curObj("InstallDate"),String))
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsLastErrorCodeNull() As Boolean
        Get
            If (Me.curObj("LastErrorCode") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("LastErrorCode captures the last error code reported by the logical device"& _ 
        ".")>  _
    Public ReadOnly Property LastErrorCode() As UInteger
        Get
            If (Me.curObj("LastErrorCode") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' DirectCast only unboxes, so it succeeds only when WMI boxes LastErrorCode as
                ' exactly UInt32. Any other boxed type throws InvalidCastException rather than
                ' being converted.
                Return DirectCast(Me.curObj("LastErrorCode"),UInteger)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The Name property indicates the name of the USB Hub.")>  _
    Public ReadOnly Property Name() As String
        Get
            Return CType(Me.curObj("Name"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNumberOfConfigsNull() As Boolean
        Get
            If (Me.curObj("NumberOfConfigs") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Number of device configurations that are defined for the Device.")>  _
    Public ReadOnly Property NumberOfConfigs() As Byte
        Get
            If (Me.curObj("NumberOfConfigs") Is Nothing) Then
                Return System.Convert.ToByte(0)
            Else
                Return CType(Me.curObj("NumberOfConfigs"),Byte)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNumberOfPortsNull() As Boolean
        Get
            If (Me.curObj("NumberOfPorts") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Number of downstream Ports on the Hub, including those embedded in the Hub"& _ 
        "'s silicon. Individual USBPorts are associated with the Hub using the USBPortOnHu"& _ 
        "b association.")>  _
    Public ReadOnly Property NumberOfPorts() As Byte
        Get
            ' A count of 0 may also mean the value is missing, so check IsNumberOfPortsNull when
            ' the difference matters.
            If (Me.curObj("NumberOfPorts") Is Nothing) Then
                Return System.Convert.ToByte(0)
            Else
                Return CType(Me.curObj("NumberOfPorts"),Byte)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("Indicates the Win32 Plug and Play device ID of the logical device.  Exampl"& _ 
        "e: *PNP030b")>  _
    Public ReadOnly Property PNPDeviceID() As String
        Get
            Return CType(Me.curObj("PNPDeviceID"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("Indicates the specific power-related capabilities of the logical device. T"& _ 
        "he array values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-expl"& _ 
        "anatory. The value, 3=""Enabled"" indicates that the power management features are "& _ 
        "currently enabled but the exact feature set is unknown or the information is unav"& _ 
        "ailable. ""Power Saving Modes Entered Automatically"" (4) describes that a device "& _ 
        "can change its power state based on usage or other criteria. ""Power State Settabl"& _ 
        "e"" (5) indicates that the SetPowerState method is supported. ""Power Cycling Suppo"& _ 
        "rted"" (6) indicates that the SetPowerState method can be invoked with the PowerSt"& _ 
        "ate input variable set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) ind"& _ 
        "icates that the SetPowerState method can be invoked with the PowerState input var"& _ 
        "iable set to 5 (""Power Cycle"") and the Time parameter set to a specific date and "& _ 
        "time, or interval, for power-on.")>  _
    Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
        Get
            Dim arrEnumAry As System.Array
            ' Read as a general Array because its element type is not fixed here; each element is
            ' converted one at a time below.
            arrEnumAry = CType(Me.curObj("PowerManagementCapabilities"),System.Array)
            ' A missing array returns Nothing rather than an empty array, so callers must test for
            ' Nothing.
            If (arrEnumAry Is Nothing) Then
                Return Nothing
            End If
            Dim i As Integer
            ' The upper bound is Length - 1, so an empty WMI array produces an empty result array.
            ' For example, a WMI array holding 1 yields one element, Not_Supported.
            Dim retEnumAry(arrEnumAry.Length - 1) As PowerManagementCapabilitiesValues
            i = 0
            Do While (i < arrEnumAry.Length)
                ' Convert.ToInt32 normalizes each boxed integer before the enum cast. The cast
                ' does not validate, so values outside the listed members are kept as raw numbers.
                retEnumAry(i) = CType(System.Convert.ToInt32(arrEnumAry.GetValue(i)),PowerManagementCapabilitiesValues)
                i = (i + 1)
            Loop
            Return retEnumAry
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
        Get
            If (Me.curObj("PowerManagementSupported") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Boolean indicating that the Device can be power managed - ie, put into a po"& _ 
        "wer save state. This boolean does not indicate that power management features are"& _ 
        " currently enabled, or if enabled, what features are supported. Refer to the Powe"& _ 
        "rManagementCapabilities array for this information. If this boolean is false, th"& _ 
        "e integer value 1, for the string, ""Not Supported"", should be the only entry in "& _ 
        "the PowerManagementCapabilities array.")>  _
    Public ReadOnly Property PowerManagementSupported() As Boolean
        Get
            If (Me.curObj("PowerManagementSupported") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(Me.curObj("PowerManagementSupported"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsProtocolCodeNull() As Boolean
        Get
            If (Me.curObj("ProtocolCode") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Indicates the USB protocol code.")>  _
    Public ReadOnly Property ProtocolCode() As Byte
        Get
            If (Me.curObj("ProtocolCode") Is Nothing) Then
                Return System.Convert.ToByte(0)
            Else
                Return CType(Me.curObj("ProtocolCode"),Byte)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The Status property is a string indicating the current status of the objec"& _ 
        "t. Various operational and non-operational statuses can be defined. Operational "& _ 
        "statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an e"& _ 
        "lement may be functioning properly but predicting a failure in the near future. A"& _ 
        "n example is a SMART-enabled hard drive. Non-operational statuses can also be spe"& _ 
        "cified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Se"& _ 
        "rvice"", could apply during mirror-resilvering of a disk, reload of a user permiss"& _ 
        "ions list, or other administrative work. Not all such work is on-line, yet the ma"& _ 
        "naged element is neither ""OK"" nor in one of the other states.")>  _
    Public ReadOnly Property Status() As String
        Get
            Return CType(Me.curObj("Status"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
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
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("StatusInfo is a string indicating whether the logical device is in an enabl"& _ 
        "ed (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If t"& _ 
        "his property does not apply to the logical device, the value, 5 (""Not Applicable"""& _ 
        "), should be used.")>  _
    Public ReadOnly Property StatusInfo() As StatusInfoValues
        Get
            ' A missing StatusInfo becomes 0, which maps to INVALID_ENUM_VALUE and not to any WMI
            ' status code.
            If (Me.curObj("StatusInfo") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),StatusInfoValues)
            Else
                Return CType(System.Convert.ToInt32(Me.curObj("StatusInfo")),StatusInfoValues)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsSubclassCodeNull() As Boolean
        Get
            If (Me.curObj("SubclassCode") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Indicates the USB subclass code.")>  _
    Public ReadOnly Property SubclassCode() As Byte
        Get
            If (Me.curObj("SubclassCode") Is Nothing) Then
                Return System.Convert.ToByte(0)
            Else
                Return CType(Me.curObj("SubclassCode"),Byte)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The scoping System's CreationClassName.")>  _
    Public ReadOnly Property SystemCreationClassName() As String
        Get
            Return CType(Me.curObj("SystemCreationClassName"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The scoping System's Name.")>  _
    Public ReadOnly Property SystemName() As String
        Get
            Return CType(Me.curObj("SystemName"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsUSBVersionNull() As Boolean
        Get
            If (Me.curObj("USBVersion") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Indicates the latest USB Version supported by the USB Device. The property"& _ 
        " is expressed as a Binary-Coded Decimal (BCD) where a decimal point is implied be"& _ 
        "tween the 2nd and 3rd digits. For example, a value of 0x201 indicates that versio"& _ 
        "n 2.01 is supported.")>  _
    Public ReadOnly Property USBVersion() As UInt16
        Get
            If (Me.curObj("USBVersion") Is Nothing) Then
                Return System.Convert.ToUInt16(0)
            Else
                ' Returned as the raw number with no BCD decoding. DirectCast requires the boxed
                ' value to be exactly UInt16, or it throws InvalidCastException.
                Return DirectCast(Me.curObj("USBVersion"),UInt16)
            End If
        End Get
    End Property
    
    '''Helper method to check if the object contained is a valid object of a Management Class.
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' Fast path: a path whose class name matches case-insensitively under the invariant
        ' culture passes without contacting WMI. For example, 'win32_usbhub' matches
        ' 'Win32_USBHub'.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Otherwise the object at the path is created with the caller's scope and options and
            ' then inspected, which reads its system properties from WMI. A failed lookup can
            ' therefore throw here instead of returning False.
            Return Me.CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    '''Helper method to check if the object contained is a valid object of a Management Class.
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' A direct match on __CLASS wins. Otherwise the object may still qualify as an instance of
        ' a derived class.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parentClasses As System.Array
            ' __DERIVATION lists the object's ancestor classes. An instance of a class derived
            ' from Win32_USBHub is accepted because Win32_USBHub appears in that list.
            parentClasses = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim i As Integer
                i = 0
                Do While (i < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(i),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    i = (i + 1)
                Loop
            End If
        End If
        ' Reached when neither __CLASS nor any ancestor matches, or when __DERIVATION is absent.
        Return false
    End Function
    
    '''Helper methods for END-user to check if properties where assigned with values or not.
    Private Function ShouldSerializeAvailability() As Boolean
        ' The component model looks up ShouldSerialize methods by the property's name through
        ' reflection, even when they are private. Each helper returns True only when WMI actually
        ' holds a value. PropertyDescriptor.ShouldSerializeValue, and through it
        ' WMIValueTypeConverter.ConvertTo, therefore treat a missing value as blank.
        Return Not (Me.IsAvailabilityNull)
    End Function
    
    '''Helper methods for END-user to check if properties where assigned with values or not.
    Private Function ShouldSerializeClassCode() As Boolean
        Return Not (Me.IsClassCodeNull)
    End Function
    
    '''Helper methods for END-user to check if properties where assigned with values or not.
    Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
        Return Not (Me.IsConfigManagerErrorCodeNull)
    End Function
    
    '''Helper methods for END-user to check if properties where assigned with values or not.
    Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
        Return Not (Me.IsConfigManagerUserConfigNull)
    End Function
    
    '''Helper methods for END-user to check if properties where assigned with values or not.
    Private Function ShouldSerializeCurrentConfigValue() As Boolean
        Return Not (Me.IsCurrentConfigValueNull)
    End Function
    
    '''Helper methods for END-user to check if properties where assigned with values or not.
    Private Function ShouldSerializeErrorCleared() As Boolean
        Return Not (Me.IsErrorClearedNull)
    End Function
    
    '''Helper methods for END-user to check if properties where assigned with values or not.
    Private Function ShouldSerializeGangSwitched() As Boolean
        Return Not (Me.IsGangSwitchedNull)
    End Function
    
    '''Converts a given datetime in DMTF format to System.DateTime object.
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' Every component starts from DateTime.MinValue (year 1, month 1, day 1, midnight), so a
        ' field written as asterisks keeps that default. For example, a string whose year field is
        ' '****' parses to year 1.
        Dim initializer As DateTime = DateTime.MinValue
        Dim year As Integer = initializer.Year
        Dim month As Integer = initializer.Month
        Dim day As Integer = initializer.Day
        Dim hour As Integer = initializer.Hour
        Dim minute As Integer = initializer.Minute
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim tempString As String = dmtfDate
        Dim dtmRet As DateTime = DateTime.MinValue
        Dim tempDate As DateTime = DateTime.MinValue
        Dim strTempBuff As String = String.Empty
        
        ' Null, empty and wrong-length inputs are rejected alike; only the fixed 25-character
        ' layout is accepted.
        If (tempString Is Nothing) Then
            Throw New ArgumentOutOfRangeException
        End If
        
        If (tempString.Length = 0) Then
            Throw New ArgumentOutOfRangeException
        End If
        
        If (Not (tempString.Length = 25)) Then
            Throw New ArgumentOutOfRangeException
        End If
        
        Try
            ' Fields are cut at fixed positions: year at 0-3, month 4-5, day 6-7, hour 8-9, minute
            ' 10-11, second 12-13 and microseconds 15-20. Character 14 is skipped and never
            ' checked.
            strTempBuff = tempString.Substring(0, 4)
            If (Not (strTempBuff = "****")) Then
                year = Integer.Parse(strTempBuff)
            End If
            strTempBuff = tempString.Substring(4, 2)
            If (Not (strTempBuff = "**")) Then
                month = Integer.Parse(strTempBuff)
            End If
            strTempBuff = tempString.Substring(6, 2)
            If (Not (strTempBuff = "**")) Then
                day = Integer.Parse(strTempBuff)
            End If
            strTempBuff = tempString.Substring(8, 2)
            If (Not (strTempBuff = "**")) Then
                hour = Integer.Parse(strTempBuff)
            End If
            strTempBuff = tempString.Substring(10, 2)
            If (Not (strTempBuff = "**")) Then
                minute = Integer.Parse(strTempBuff)
            End If
            strTempBuff = tempString.Substring(12, 2)
            If (Not (strTempBuff = "**")) Then
                second = Integer.Parse(strTempBuff)
            End If
            strTempBuff = tempString.Substring(15, 6)
            If (Not (strTempBuff = "******")) Then
                ' The six-digit field holds microseconds, and a tick is 100 ns, so multiplying
                ' by 10 gives ticks. For example "500000" gives 5,000,000 ticks, which is half
                ' a second.
                ticks = (Long.Parse(strTempBuff) * 10)
            End If
            
            ' Integer.Parse accepts a leading minus sign, so a field such as '-1' would parse.
            ' This test turns any negative component into ArgumentOutOfRangeException.
            If ((((((((year < 0) _
                        OrElse (month < 0)) _
                        OrElse (day < 0)) _
                        OrElse (hour < 0)) _
                        OrElse (minute < 0)) _
                        OrElse (minute < 0)) _
                        OrElse (second < 0)) _
                        OrElse (ticks < 0)) Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch e As Exception
            Throw New ArgumentOutOfRangeException
        End Try
        ' Range checks on month, day and time of day happen here, outside the Try, and DateTime
        ' reports them as ArgumentOutOfRangeException too. For example, a month field of '13'
        ' throws from this constructor.
        tempDate = New DateTime(year, month, day, hour, minute, second, 0)
        dtmRet = tempDate
        dtmRet = dtmRet.AddTicks(ticks)
        ' The local offset is taken at the parsed moment itself, so the daylight-saving rules for
        ' that date apply rather than those of the current date.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dtmRet)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' VB's / is floating-point division, and CType rounds the result to Long. Whole-minute
        ' offsets come out exact; for example, a +5:30 zone gives 330.
        Dim OffsetMins As Long = CType((tickOffset.Ticks / TimeSpan.TicksPerMinute),Long)
        ' Characters 22-24 hold the offset minutes. If they are '***', the time is returned as
        ' written with no zone adjustment.
        strTempBuff = tempString.Substring(22, 3)
        If (Not (strTempBuff = "***")) Then
            ' The parse starts at character 21 so the sign is included; for example, '-300' gives
            ' -300 and '+060' gives 60.
            strTempBuff = tempString.Substring(21, 4)
            Try 
                UTCOffset = Int32.Parse(strTempBuff)
            Catch e As Exception
                Throw New ArgumentOutOfRangeException
            End Try
            ' Moves the time from the string's zone to the local zone. With a local offset of 60
            ' and a string offset of 0, 60 minutes are added. With a local offset of 60 and a
            ' string offset of 120, 60 minutes are subtracted. Equal offsets leave the time
            ' unchanged.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            dtmRet = dtmRet.AddMinutes(OffsetToBeAdjusted)
        End If
        ' The result has DateTimeKind.Unspecified, because neither AddTicks nor AddMinutes changes
        ' the kind set by the constructor above.
        Return dtmRet
    End Function
    
    '''Converts a given System.Datetime object to DMTF datetime format.
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        ' Produces the same 25-character layout that ToDateTime reads, and writes the local zone's
        ' offset at the given date as the trailing minutes. For a date in the local zone,
        ' ToDateTime of the result therefore applies no zone adjustment and returns the same clock
        ' time to microsecond precision.
        Dim utcString As String = String.Empty
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CType((tickOffset.Ticks / TimeSpan.TicksPerMinute),Long)
        Dim strTempBuff As String
        ' Only three digits fit after the sign, so an offset beyond 999 minutes is handled by
        ' converting the date to UTC and writing +000.
        If (Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                ' Positive offsets are written as minutes padded to three digits; for example, +60
                ' minutes becomes '+060' and +330 becomes '+330'.
                utcString = String.Concat("+",CType((tickOffset.Ticks / TimeSpan.TicksPerMinute),String).PadLeft(3, ChrW(48)))
            Else
                ' For negative offsets the minus sign is stripped from the text and written back
                ' explicitly. For example, -60 gives the text '-60', then '60', then '-060'.
                strTempBuff = OffsetMins.ToString
                utcString = String.Concat("-",strTempBuff.Substring(1, (strTempBuff.Length - 1)).PadLeft(3, ChrW(48)))
            End If
        End If
        Dim dmtfDateTime As String
        ' Each component is zero-padded to its fixed width so the positions line up with where
        ' ToDateTime cuts; for example, month 3 becomes '03'.
        dmtfDateTime = [date].Year.ToString.PadLeft(4, ChrW(48))
        dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, ChrW(48)))
        dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, ChrW(48)))
        dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, ChrW(48)))
        dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, ChrW(48)))
        dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, ChrW(48)))
        dmtfDateTime = (dmtfDateTime + ".")
        Dim tempDate As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' The ticks past the whole second are multiplied by 1000 and integer-divided by the 10,000
        ' ticks in a millisecond, which gives microseconds. For example, 5,000,000 leftover ticks
        ' become 500000, and the last tick digit is dropped.
        Dim microsec As Long = (([date].Ticks - tempDate.Ticks)  _
                    * 1000 \ TimeSpan.TicksPerMillisecond)
        Dim strMicrosec As String = microsec.ToString
        ' Keeps the field at six characters; shorter values are padded on the next line, so 42
        ' becomes '000042'.
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        dmtfDateTime = (dmtfDateTime + strMicrosec.PadLeft(6, ChrW(48)))
        ' The offset goes last: 14 date digits, the dot, 6 microsecond digits and 4 offset
        ' characters make 25 characters in all.
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function
    
    '''Helper methods for END-user to check if properties where assigned with values or not.
    Private Function ShouldSerializeInstallDate() As Boolean
        ' InstallDate counts as unset only when the string is missing. A present but malformed
        ' string still counts as set, and the getter throws when it parses that string.
        Return Not (Me.IsInstallDateNull)
    End Function
    
    '''Helper methods for END-user to check if properties where assigned with values or not.
    Private Function ShouldSerializeLastErrorCode() As Boolean
        Return Not (Me.IsLastErrorCodeNull)
    End Function
    
    '''Helper methods for END-user to check if properties where assigned with values or not.
    Private Function ShouldSerializeNumberOfConfigs() As Boolean
        Return Not (Me.IsNumberOfConfigsNull)
    End Function
    
    '''Helper methods for END-user to check if properties where assigned with values or not.
    Private Function ShouldSerializeNumberOfPorts() As Boolean
        Return Not (Me.IsNumberOfPortsNull)
    End Function
    
    '''Helper methods for END-user to check if properties where assigned with values or not.
    Private Function ShouldSerializePowerManagementSupported() As Boolean
        Return Not (Me.IsPowerManagementSupportedNull)
    End Function
    
    '''Helper methods for END-user to check if properties where assigned with values or not.
    Private Function ShouldSerializeProtocolCode() As Boolean
        Return Not (Me.IsProtocolCodeNull)
    End Function
    
    '''Helper methods for END-user to check if properties where assigned with values or not.
    Private Function ShouldSerializeStatusInfo() As Boolean
        Return Not (Me.IsStatusInfoNull)
    End Function
    
    '''Helper methods for END-user to check if properties where assigned with values or not.
    Private Function ShouldSerializeSubclassCode() As Boolean
        Return Not (Me.IsSubclassCodeNull)
    End Function
    
    '''Helper methods for END-user to check if properties where assigned with values or not.
    Private Function ShouldSerializeUSBVersion() As Boolean
        Return Not (Me.IsUSBVersionNull)
    End Function
    
    <Browsable(true)>  _
    Public Sub CommitObject()
        If (isEmbedded = false) Then
            ' Put writes the wrapped object's current property values back to WMI; for an instance
            ' from CreateInstance, this is the step that stores it. Embedded instances are skipped
            ' without error.
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' A Nothing key fails in Replace with NullReferenceException before any path is built or WMI
    ''' is contacted.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyDeviceID As String) As String
        Dim strPath As String = "root\CimV2:Win32_USBHub"
        ' Worked example: key X gives root\CimV2:Win32_USBHub.DeviceID="X". The key is
        ' inserted between quotes, with backslashes and quotes escaped.
        strPath = String.Concat(strPath, _
                String.Concat(".DeviceID=", String.Concat("""", String.Concat(keyDeviceID.Replace("\", "\\").Replace("""", "\"""), """"))))
        Return strPath
    End Function
    
    '''Static method to obtain collection of instances.
    Public Shared Overloads Function GetInstances() As USBHubCollection
        ' The CType casts select the (ManagementScope, EnumerationOptions) overload; a bare
        ' Nothing pair would be ambiguous among the two-argument overloads.
        Return USBHub.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    '''Static method to obtain collection of instances.
    Public Shared Overloads Function GetInstances(ByVal condition As String) As USBHubCollection
        ' A condition alone goes to the query-based overload, where it becomes the filter of a
        ' SelectQuery against Win32_USBHub.
        Return USBHub.GetInstances(Nothing, condition, Nothing)
    End Function
    
    '''Static method to obtain collection of instances.
    Public Shared Overloads Function GetInstances(ByVal selectedProperties() As String) As USBHubCollection
        ' Passes the property list to the query so WMI returns only those properties.
        Return USBHub.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    '''Static method to obtain collection of instances.
    Public Shared Overloads Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As USBHubCollection
        Return USBHub.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    '''Static method to obtain collection of instances.
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As USBHubCollection
        ' Scope is resolved in this order: the argument, then StaticScope, then a fresh scope on
        ' root\CimV2. The query overload and CreateInstance repeat the same order.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath
        pathObj.ClassName = "Win32_USBHub"
        pathObj.NamespacePath = CreatedWmiNamespace
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Default options set EnsureLocatable so that each returned object carries a path, which
        ' CommitObject, Delete and the method wrappers work through. Options supplied by the
        ' caller are used unchanged.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        ' Results are wrapped rather than converted: USBHub objects are created one at a time as
        ' the collection is enumerated.
        Return New USBHubCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    '''Static method to obtain collection of instances.
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As USBHubCollection
        Return USBHub.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    '''Static method to obtain collection of instances.
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As USBHubCollection
        Return USBHub.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    '''Static method to obtain collection of instances.
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As USBHubCollection
        ' Same scope fallback as the enumeration overload.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' Unlike the enumeration overload, the caller cannot supply these options; each call makes
        ' fresh ones with EnsureLocatable set.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ' SelectQuery builds the query from the class name, the optional condition and the
        ' optional property list.
        Dim objectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_USBHub", condition, selectedProperties))
        objectSearcher.Options = enumOptions
        ' Get runs the query, and the resulting collection is wrapped so that enumeration yields
        ' USBHub objects.
        Return New USBHubCollection(objectSearcher.Get)
    End Function
    
    ''' <summary>
    ''' Builds a new, unsaved Win32_USBHub instance from the class definition. It is stored in WMI
    ''' only when CommitObject calls Put.
    ''' </summary>
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As USBHub
        Dim mgmtScope As ManagementScope = Nothing
        If (USBHub.statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = USBHub.CreatedWmiNamespace
        Else
            mgmtScope = USBHub.statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(USBHub.CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the non-embedded
        ' constructor is chosen, and CommitObject, Scope and Path work on the result.
        Return New USBHub(tmpMgmtClass.CreateInstance)
    End Function
    
    <Browsable(true)>  _
    Public Sub Delete()
        ' Acts on PrivateLateBoundObject, so it targets an instance built from a path, a key or a
        ' ManagementObject.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' RequestLength is ByRef because the method's output sets it again after the call, and Buffer
    ''' receives the returned bytes. The result is the method's ReturnValue converted to UInteger.
    ''' </summary>
    Public Function GetDescriptor(ByVal RequestIndex As UInt16, ByRef RequestLength As UInt16, ByVal RequestType As Byte, ByVal RequestValue As UInt16, ByRef Buffer() As Byte) As UInteger
        If (isEmbedded = false) Then
            Dim inParams As ManagementBaseObject = Nothing
            ' GetMethodParameters yields an object shaped like the method's input signature, so
            ' the assignments below must use its exact parameter names.
            inParams = Me.PrivateLateBoundObject.GetMethodParameters("GetDescriptor")
            inParams("RequestIndex") = RequestIndex
            inParams("RequestLength") = RequestLength
            inParams("RequestType") = RequestType
            inParams("RequestValue") = RequestValue
            ' The call is synchronous. Its output object holds Buffer, the updated RequestLength
            ' and ReturnValue.
            Dim outParams As ManagementBaseObject = Me.PrivateLateBoundObject.InvokeMethod("GetDescriptor", inParams, Nothing)
            Buffer = CType(outParams.Properties("Buffer").Value,Byte())
            ' DirectCast requires RequestLength to come back boxed as exactly UInt16.
            RequestLength = DirectCast(outParams.Properties("RequestLength").Value,UInt16)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            ' Embedded instances return 0 with Buffer set to Nothing and RequestLength left as
            ' passed in, so a result of 0 alone does not show that the call ran.
            Buffer = Nothing
            Return System.Convert.ToUInt32(0)
        End If
    End Function
    
    Public Function Reset() As UInteger
        If (isEmbedded = false) Then
            Dim inParams As ManagementBaseObject = Nothing
            ' Reset takes no inputs, so Nothing is passed instead of a parameter object.
            Dim outParams As ManagementBaseObject = Me.PrivateLateBoundObject.InvokeMethod("Reset", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function
    
    ''' <summary>
    ''' PowerState is passed through as a raw number, with no check against
    ''' PowerManagementCapabilities. The result is the WMI ReturnValue, or 0 for embedded instances.
    ''' </summary>
    Public Function SetPowerState(ByVal PowerState As UInt16, ByVal Time As DateTime) As UInteger
        If (isEmbedded = false) Then
            Dim inParams As ManagementBaseObject = Nothing
            inParams = Me.PrivateLateBoundObject.GetMethodParameters("SetPowerState")
            inParams("PowerState") = PowerState
            ' The DateTime becomes a DMTF string through ToDmtfDateTime and carries the local zone
            ' offset for that date.
            inParams("Time") = ToDmtfDateTime(Time)
            Dim outParams As ManagementBaseObject = Me.PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function
    
    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid show this object as an expandable node that
    ''' lists each system property.
    ''' </summary>
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' The same object as the outer curObj; each getter reads one double-underscore WMI system
        ''' property from it by name.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property [GENUS]() As Integer
            Get
                ' CType converts the boxed WMI number to Integer at run time, whatever integer
                ' type WMI used.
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
        Public ReadOnly Property [SUPERCLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [DYNASTY]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [RELPATH]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [PROPERTY_COUNT]() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [DERIVATION]() As String()
            Get
                ' The same ancestor list that CheckIfProperClass walks. The cast succeeds only
                ' when WMI returns it as a String array.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [SERVER]() As String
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
        Public ReadOnly Property [PATH]() As String
            Get
                ' The full path including server and namespace, unlike RELPATH, which holds only
                ' the class and key part.
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
    '''Collection class to hold a set of WMI objects. Instances of this class are returned from the 'GetInstances' method.
    Public Class USBHubCollection
        Implements ICollection
        
        ''' <summary>
        ''' Holds the WMI results. The members below delegate to it and wrap items as USBHub on the
        ''' way out.
        ''' </summary>
        Dim ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
        ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Returns the wrapper itself, so callers lock on this object rather than on the
                ' underlying WMI collection.
                Return Me
            End Get
        End Property
        
        ''' <summary>
        ''' Copies in two passes. The raw ManagementObjects are copied first, then each slot from
        ''' index onward is replaced by a USBHub wrapping it, so the target array must accept both
        ''' types, such as an Object array.
        ''' </summary>
        Public Sub CopyTo(ByVal [array] As Array, ByVal index As Integer) Implements ICollection.CopyTo
            Me.ObjectCollection.CopyTo([array], index)
            Dim i As Integer
            ' The loop covers Count slots starting at index; for example, index 2 with three items
            ' rewrites slots 2, 3 and 4.
            For i=index To (index + Me.ObjectCollection.Count - 1) Step 1
                [array].SetValue(New USBHub(CType([array].GetValue(i),ManagementObject)), i)
            Next
        End Sub
        
        Public Overloads Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Hands out a wrapping enumerator so that For Each over the collection yields USBHub
            ' objects rather than ManagementObjects.
            Return New USBHubEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        Public Class USBHubEnumerator
            Implements IEnumerator
            
            ''' <summary>
            ''' The WMI enumerator that does the actual traversal; MoveNext and Reset pass straight
            ''' through to it.
            ''' </summary>
            Dim ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new USBHub is built on every read of Current, so two reads at the same
                    ' position give different wrappers around the same ManagementObject. Each
                    ' construction also reruns the class check.
                    Return New USBHub(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '''TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        ''' <summary>
        ''' The converter for the property's actual type. Everything except the blank case in
        ''' ConvertTo is delegated to it.
        ''' </summary>
        Dim baseConverter As TypeConverter
        
        ''' <summary>
        ''' The component model passes the property's type to this constructor when a TypeConverter
        ''' attribute names a converter with a Type parameter. One converter class therefore serves
        ''' the Byte, Boolean, UInteger, UInt16, DateTime and enum properties.
        ''' </summary>
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overloads Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overloads Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overloads Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overloads Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overloads Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' When the property's ShouldSerialize helper reports that WMI holds no value, the
            ' display text is empty instead of the substituted 0, False or MinValue. Without a
            ' context, as in a direct call, the value is never blanked.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' INVALID_ENUM_VALUE = 0 is not a WMI availability code; it is what the Availability getter
    ''' returns when the value is missing.
    ''' </summary>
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
        
        INVALID_ENUM_VALUE = 0
    End Enum
    
    ''' <summary>
    ''' Long-based so that it matches the Convert.ToInt64 in the ConfigManagerErrorCode getter. The
    ''' member names are the description texts with punctuation and spaces turned into underscores.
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
        ''' Codes 25 and 26 share the same description text, so the second name gets a trailing 0 to
        ''' stay unique.
        ''' </summary>
        Windows_is_still_setting_up_this_device_0 = 26
        
        This_device_does_not_have_valid_log_configuration_ = 27
        
        The_drivers_for_this_device_are_not_installed_ = 28
        
        This_device_is_disabled_because_the_firmware_of_the_device_did_not_give_it_the_required_resources_ = 29
        
        This_device_is_using_an_Interrupt_Request_IRQ_resource_that_another_device_is_using_ = 30
        
        This_device_is_not_working_properly_because_Windows_cannot_load_the_drivers_required_for_this_device_ = 31
    End Enum
    
    ''' <summary>
    ''' Unlike the other enums, this one has no invalid marker: 0 is the real Unknown capability,
    ''' and the getter reports a missing array as Nothing instead.
    ''' </summary>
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
    
    ''' <summary>
    ''' INVALID_ENUM_VALUE = 0 stands in for a missing StatusInfo, as in AvailabilityValues; the
    ''' other members are the codes 1 to 5 from the property description.
    ''' </summary>
    Public Enum StatusInfoValues
        
        Other = 1
        
        Unknown = 2
        
        Enabled = 3
        
        Disabled = 4
        
        Not_Applicable = 5
        
        INVALID_ENUM_VALUE = 0
    End Enum
End Class
