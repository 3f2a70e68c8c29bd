' Wraps one Win32_DiskPartition object in the WMI namespace root\CimV2 as a component with typed,
' read-only properties, and offers static queries that return collections of such wrappers. Every
' getter reads curObj. In live mode that is a path-bound ManagementObject, so Put, Delete and
' method calls work; in embedded mode it is a ManagementBaseObject passed in directly, and path,
' scope and methods do nothing. Value-type getters turn a missing WMI value into 0, False or
' DateTime.MinValue, and the Is...Null properties, ShouldSerialize... functions and
' WMIValueTypeConverter together make a property grid show such values blank. ToDateTime and
' ToDmtfDateTime convert DMTF datetime text for InstallDate and SetPowerState.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization


''' <summary>
''' Inheriting Component lets the class sit on a design surface. The Browsable and
''' DesignerSerializationVisibility attributes on its members decide what a property grid shows, and
''' the Hidden setting keeps these values out of designer-generated code.
''' </summary>
Public Class DiskPartition
Inherits System.ComponentModel.Component

''' <summary>
''' Wraps the double-underscore system properties of the same WMI object that curObj refers to; each
''' successful constructor sets it once.
''' </summary>
Private PrivateSystemProperties As ManagementSystemProperties

''' <summary>
''' Holds the bound ManagementObject in live mode and stays Nothing when the wrapper was built from
''' a plain ManagementBaseObject. For that reason Scope, Path, CommitObject, Reset and SetPowerState
''' check isEmbedded before using it.
''' </summary>
Private PrivateLateBoundObject As System.Management.ManagementObject

' Key Property : DeviceID
' Type of key property : CIM_STRING
Private AutoCommitProp As Boolean

'Private variables for properties
Private embeddedObj As System.Management.ManagementBaseObject
''' <summary>
''' The object every typed getter and ManagementClassName reads: PrivateLateBoundObject in live
''' mode, embeddedObj in embedded mode. It is assigned only in the constructors.
''' </summary>
Private curObj As System.Management.ManagementBaseObject
''' <summary>
''' True only after the ManagementBaseObject constructor has accepted its argument; the members that
''' need a bound object branch on it.
''' </summary>
Private isEmbedded As Boolean

'Static variables for WMI class creation
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    ''' <summary>
    ''' Fallback for ManagementClassName, and the class path CreateInstance uses to build a new
    ''' instance.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_DiskPartition"

' Helper variable which may be assigned to hold the WMI scope information.
Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

'Constructor taking no keys - used for serialization
Public Sub New()
' Passes a Nothing path, so the main constructor skips the class check and binds a
' ManagementObject that has no path yet. Setting Path afterwards runs the class check.
Me.New((Nothing), (Nothing), (Nothing))
End Sub

'Constructor for specifying only key path properties
Public Sub New(ByVal keyDeviceID As String)
' Turns the DeviceID key into a full object path through ConstructPath. The main constructor
' accepts it without fetching anything, because the path's class name already equals
' Win32_DiskPartition.
Me.New((Nothing), New System.Management.ManagementPath(DiskPartition.ConstructPath(keyDeviceID)), (Nothing))
End Sub

'Constructor for specifying the key path properties and path components
Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyDeviceID As String)
' Same as the key-only constructor, except that the given scope is passed through to the
' ManagementObject; StaticScope is not consulted on this route.
Me.New(mgmtScope, New System.Management.ManagementPath(DiskPartition.ConstructPath(keyDeviceID)), (Nothing))
End Sub

'Constructor for creating the path object, providing the path options.
Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
' Delegates with a Nothing scope, which leaves scope selection to the ManagementObject
' constructor.
Me.New((Nothing), path, getOptions)
End Sub

Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
Me.New(mgmtScope, path, (Nothing))
End Sub

Public Sub New(ByVal path As System.Management.ManagementPath)
Me.New((Nothing), path, (Nothing))
End Sub

''' <summary>
''' The late-bound constructor that every path-based overload funnels into. The class check runs
''' before any field is assigned, so curObj is still Nothing and ManagementClassName falls back to
''' Win32_DiskPartition for the comparison.
''' </summary>
Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
MyBase.New()
Me.AutoCommitProp = true
Me.isEmbedded = false
' A Nothing path skips validation. Any other path must name Win32_DiskPartition, or resolve to an
' object whose ancestry includes it; otherwise ArgumentException is thrown and no object is kept.
If ((path Is Nothing)  _
		= false) Then
If (CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
	Throw New System.ArgumentException("Class name does not match.")
End If
End If
Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
' SystemProperties and the typed getters share this one ManagementObject, so a later change made
' through Path is seen by both.
Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
Me.curObj = Me.PrivateLateBoundObject
End Sub

'Constructor for creating the object from a ManagementObject
Public Sub New(ByVal theObject As System.Management.ManagementObject)
MyBase.New()
Me.AutoCommitProp = true
Me.isEmbedded = false
' The cast selects the ManagementBaseObject overload of CheckIfProperClass, which compares __CLASS
' and then each __DERIVATION entry. A ManagementObject argument binds to this constructor rather
' than the embedded one because overload resolution prefers the more specific parameter type. That
' is how CreateInstance and the enumerator obtain live wrappers.
If (CheckIfProperClass(CType(theObject,System.Management.ManagementBaseObject)) = true) Then
Me.PrivateLateBoundObject = theObject
Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
Me.curObj = Me.PrivateLateBoundObject
Else
Throw New System.ArgumentException("Class name does not match.")
End If
End Sub

''' <summary>
''' Embedded-mode constructor for a plain ManagementBaseObject. It applies the same class check, but
''' PrivateLateBoundObject stays Nothing, so the wrapper can only read values.
''' </summary>
Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
MyBase.New()
Me.AutoCommitProp = true
Me.isEmbedded = false
If (CheckIfProperClass(theObject) = true) Then
Me.embeddedObj = theObject
Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
Me.curObj = Me.embeddedObj
Me.isEmbedded = true
Else
Throw New System.ArgumentException("Class name does not match.")
End If
End Sub

'Property returns the namespace of the WMI class.
<BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property OriginatingNamespace() As String
Get
' Constant: unlike ManagementClassName, it does not read the namespace of the wrapped object.
Return "root\CimV2"
End Get
End Property

'Property returns the class name of the WMI class.
<BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property ManagementClassName() As String
Get
' Starts from the fixed class name, so the result is never Nothing or empty. When curObj has a
' class path, the object's own __CLASS wins, so a wrapper over a derived class reports that class.
' Example: during construction, before curObj is assigned, this returns Win32_DiskPartition.
Dim strRet As String = CreatedClassName
If (Not (Me.curObj) Is Nothing) Then
	If (Not (Me.curObj.ClassPath) Is Nothing) Then
		strRet = CType(Me.curObj("__CLASS"),String)
		If ((strRet Is Nothing)  _
					OrElse (strRet = System.String.Empty)) Then
			strRet = CreatedClassName
		End If
	End If
End If
Return strRet
End Get
End Property

'Property points to an embedded class which contains all system properties.
<BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property SystemProperties() As ManagementSystemProperties
Get
Return Me.PrivateSystemProperties
End Get
End Property

'Property returns the underlying lateBound object.
<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
Get
' Returns whichever object the getters use, in either mode, so callers can read WMI properties
' that have no typed getter here.
Return Me.curObj
End Get
End Property

'Property to show or hide key qualifier in designer through Browsable attribute. This property
' is used by Visual Studio
<BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public Property Scope() As System.Management.ManagementScope
Get
' In embedded mode there is no bound object, so Scope reads as Nothing and assignments are
' silently ignored.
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

'Property to show or hide key qualifier in designer through Browsable attribute. This property
' is used by Visual Studio
<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public Property AutoCommit() As Boolean
Get
' Only stores the flag; every constructor initialises it to True.
Return Me.AutoCommitProp
End Get
Set
Me.AutoCommitProp = value
End Set
End Property

'Property to show or hide key qualifier in designer through Browsable attribute. This property
' is used by Visual Studio
<BrowsableAttribute(true)>  _
Public Property Path() As System.Management.ManagementPath
Get
If (Me.isEmbedded = false) Then
	Return Me.PrivateLateBoundObject.Path
End If
Return Nothing
End Get
Set
If (Me.isEmbedded = false) Then
	' Validates against ManagementClassName, which here reads the current object's __CLASS.
	' ArgumentException is thrown before the object is touched if the new path names an unrelated
	' class. In embedded mode the assigned value is dropped.
	If (CheckIfProperClass(Nothing, value, (Nothing)) <> true) Then
		Throw New System.ArgumentException("Class name does not match.")
	End If
	Me.PrivateLateBoundObject.Path = value
End If
End Set
End Property

'Static property to hold the WMI scope (namespace) to be used by all 
''instances of the DiskPartition class
<BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public Shared Property StaticScope() As System.Management.ManagementScope
Get
' Shared by every instance and thread. GetInstances reads it only when no scope argument is given,
' and CreateInstance always reads it; wrappers already created are not affected by a change.
Return DiskPartition.statMgmtScope
End Get
Set
DiskPartition.statMgmtScope = value
End Set
End Property

''' <summary>
''' Each Is...Null property reports that WMI holds no value, which the matching getter cannot show
''' because it substitutes a default. The ShouldSerialize... functions further down are built on
''' these flags.
''' </summary>
<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsAccessNull() As Boolean
Get
If (Me.curObj("Access") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property Access - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("Access describes whether the media is readable (value=1), writeable (value=2), or both (value=3). ""Unknown"" (0) and ""Write Once"" (4) can also be defined.")>  _
Public ReadOnly Property Access() As DiskPartition.AccessValues
Get
If (Me.curObj("Access") Is Nothing) Then
	' A missing value maps to 0, the Unknown member, so only IsAccessNull tells a missing value
	' from a real Unknown.
	Return CType(System.Convert.ToInt32(0),DiskPartition.AccessValues)
End If
' Convert.ToInt32 accepts whatever integral type WMI boxed the value as, which a direct cast to
' the enum would not.
Return CType(System.Convert.ToInt32(Me.curObj("Access")),DiskPartition.AccessValues)
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsAvailabilityNull() As Boolean
Get
If (Me.curObj("Availability") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property Availability - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("The availability and status of the device.  For example, the Availability property indicates that the device is running and has full power (value=3), or is in a warning (4), test (5), degraded (10) or power save state (values 13-15 and 17). Regarding the power saving states, these are defined as follows: Value 13 (""Power Save - Unknown"") indicates that the device is known to be in a power save mode, but its exact status in this mode is unknown; 14 (""Power Save - Low Power Mode"") indicates that the device is in a power save state but still functioning, and may exhibit degraded performance; 15 (""Power Save - Standby"") describes that the device is not functioning but could be brought to full power 'quickly'; and value 17 (""Power Save - Warning"") indicates that the device is in a warning state, though also in a power save mode.")>  _
Public ReadOnly Property Availability() As DiskPartition.AvailabilityValues
Get
If (Me.curObj("Availability") Is Nothing) Then
	' Missing Availability becomes 0. Because the defined states start at 1, only
	' INVALID_ENUM_VALUE carries that number.
	Return CType(System.Convert.ToInt32(0),DiskPartition.AvailabilityValues)
End If
Return CType(System.Convert.ToInt32(Me.curObj("Availability")),DiskPartition.AvailabilityValues)
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsBlockSizeNull() As Boolean
Get
If (Me.curObj("BlockSize") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property BlockSize - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("Size in bytes of the blocks which form this StorageExtent. If variable block size, then the maximum block size in bytes should be specified. If the block size is unknown or if a block concept is not valid (for example, for Aggregate Extents, Memory or LogicalDisks), enter a 1.")>  _
Public ReadOnly Property BlockSize() As ULong
Get
If (Me.curObj("BlockSize") Is Nothing) Then
	Return System.Convert.ToUInt64(0)
End If
' DirectCast needs the boxed value to be exactly ULong, which is how System.Management returns
' uint64 properties; any other boxed type would throw InvalidCastException.
Return DirectCast(Me.curObj("BlockSize"),ULong)
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsBootableNull() As Boolean
Get
If (Me.curObj("Bootable") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property Bootable - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("Boolean indicating that the DiskPartition is labelled as bootable. This does not mean that an OperatingSystem is actually loaded on the partition.")>  _
Public ReadOnly Property Bootable() As Boolean
Get
If (Me.curObj("Bootable") Is Nothing) Then
	' Convert.ToBoolean(0) is False, so a missing flag and a False flag read the same here;
	' IsBootableNull separates them.
	Return System.Convert.ToBoolean(0)
End If
Return CType(Me.curObj("Bootable"),Boolean)
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsBootPartitionNull() As Boolean
Get
If (Me.curObj("BootPartition") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property BootPartition - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("The BootPartition property determines whether the partition is the active partition. The operating system uses the active partition when booting from a hard disk." & ChrW(10) & "Values: TRUE or FALSE. If TRUE, the partition is active.")>  _
Public ReadOnly Property BootPartition() As Boolean
Get
If (Me.curObj("BootPartition") Is Nothing) Then
	Return System.Convert.ToBoolean(0)
End If
Return CType(Me.curObj("BootPartition"),Boolean)
End Get
End Property

'Property Caption - overrides CIM_ManagedSystemElement Caption, Not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
Description("The Caption property is a short textual description (one-line string) of the object.")>  _
Public ReadOnly Property Caption() As String
Get
' String getters need no null check: a missing value comes back as Nothing and stays Nothing after
' CType to String.
Return CType(Me.curObj("Caption"),String)
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
Get
If (Me.curObj("ConfigManagerErrorCode") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property ConfigManagerErrorCode - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("Indicates the Win32 Configuration Manager error code.  The following values may be returned: " & ChrW(10) & "0" & ChrW(9) & "This device is working properly. " & ChrW(10) & "1" & ChrW(9) & "This device is not configured correctly. " & ChrW(10) & "2" & ChrW(9) & "Windows cannot load the driver for this device. " & ChrW(10) & "3" & ChrW(9) & "The driver for this device might be corrupted, or your system may be running low on memory or other resources. " & ChrW(10) & "4" & ChrW(9) & "This device is not working properly. One of its drivers or your registry might be corrupted. " & ChrW(10) & "5" & ChrW(9) & "The driver for this device needs a resource that Windows cannot manage. " & ChrW(10) & "6" & ChrW(9) & "The boot configuration for this device conflicts with other devices. " & ChrW(10) & "7" & ChrW(9) & "Cannot filter. " & ChrW(10) & "8" & ChrW(9) & "The driver loader for the device is missing. " & ChrW(10) & "9" & ChrW(9) & "This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. " & ChrW(10) & "10" & ChrW(9) & "This device cannot start. " & ChrW(10) & "11" & ChrW(9) & "This device failed. " & ChrW(10) & "12" & ChrW(9) & "This device cannot find enough free resources that it can use. " & ChrW(10) & "13" & ChrW(9) & "Windows cannot verify this device's resources. " & ChrW(10) & "14" & ChrW(9) & "This device cannot work properly until you restart your computer. " & ChrW(10) & "15" & ChrW(9) & "This device is not working properly because there is probably a re-enumeration problem. " & ChrW(10) & "16" & ChrW(9) & "Windows cannot identify all the resources this device uses. " & ChrW(10) & "17" & ChrW(9) & "This device is asking for an unknown resource type. " & ChrW(10) & "18" & ChrW(9) & "Reinstall the drivers for this device. " & ChrW(10) & "19" & ChrW(9) & "Your registry might be corrupted. " & ChrW(10) & "20" & ChrW(9) & "Failure using the VxD loader. " & ChrW(10) & "21" & ChrW(9) & "System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. " & ChrW(10) & "22" & ChrW(9) & "This device is disabled. " & ChrW(10) & "23" & ChrW(9) & "System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. " & ChrW(10) & "24" & ChrW(9) & "This device is not present, is not working properly, or does not have all its drivers installed. " & ChrW(10) & "25" & ChrW(9) & "Windows is still setting up this device. " & ChrW(10) & "26" & ChrW(9) & "Windows is still setting up this device. " & ChrW(10) & "27" & ChrW(9) & "This device does not have valid log configuration. " & ChrW(10) & "28" & ChrW(9) & "The drivers for this device are not installed. " & ChrW(10) & "29" & ChrW(9) & "This device is disabled because the firmware of the device did not give it the required resources. " & ChrW(10) & "30" & ChrW(9) & "This device is using an Interrupt Request (IRQ) resource that another device is using. " & ChrW(10) & "31" & ChrW(9) & "This device is not working properly because Windows cannot load the drivers required for this device.")>  _
Public ReadOnly Property ConfigManagerErrorCode() As DiskPartition.ConfigManagerErrorCodeValues
Get
If (Me.curObj("ConfigManagerErrorCode") Is Nothing) Then
	' ToInt64 matches ConfigManagerErrorCodeValues being declared As Long. A missing code maps to
	' 0, the working-properly member, so check IsConfigManagerErrorCodeNull before trusting it.
	Return CType(System.Convert.ToInt64(0),DiskPartition.ConfigManagerErrorCodeValues)
End If
Return CType(System.Convert.ToInt64(Me.curObj("ConfigManagerErrorCode")),DiskPartition.ConfigManagerErrorCodeValues)
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
Get
If (Me.curObj("ConfigManagerUserConfig") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property ConfigManagerUserConfig - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("Indicates whether the device is using a user-defined configuration.")>  _
Public ReadOnly Property ConfigManagerUserConfig() As Boolean
Get
If (Me.curObj("ConfigManagerUserConfig") Is Nothing) Then
	Return System.Convert.ToBoolean(0)
End If
Return CType(Me.curObj("ConfigManagerUserConfig"),Boolean)
End Get
End Property

'Property CreationClassName is overridden and is made a Key Property
<BrowsableAttribute(true),  _
Description("CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified."),  _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property CreationClassName() As String
Get
Return CType(Me.curObj("CreationClassName"),String)
End Get
End Property

'Property Description - overrides CIM_ManagedSystemElement Description, Not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
Description("The Description property provides a textual description of the object. ")>  _
Public ReadOnly Property Description() As String
Get
Return CType(Me.curObj("Description"),String)
End Get
End Property

'Property DeviceID is overridden and is made a Key Property
<BrowsableAttribute(true),  _
Description("The DeviceID property contains a string that uniquely identifies the disk drive and partition from the rest of the system"),  _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property DeviceID() As String
Get
' The instance key; ConstructPath builds an object path from a value of this property.
Return CType(Me.curObj("DeviceID"),String)
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsDiskIndexNull() As Boolean
Get
If (Me.curObj("DiskIndex") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property DiskIndex - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("The DiskIndex property indicates the index number of the disk containing this partition." & ChrW(10) & "Example: 0.")>  _
Public ReadOnly Property DiskIndex() As UInteger
Get
If (Me.curObj("DiskIndex") Is Nothing) Then
	Return System.Convert.ToUInt32(0)
End If
' uint32 values arrive boxed as UInteger, so DirectCast succeeds. Because 0 is also a real first
' disk index, IsDiskIndexNull is the only way to detect a missing value.
Return DirectCast(Me.curObj("DiskIndex"),UInteger)
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsErrorClearedNull() As Boolean
Get
If (Me.curObj("ErrorCleared") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property ErrorCleared - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("ErrorCleared is a boolean property indicating that the error reported in LastErrorCode property is now cleared.")>  _
Public ReadOnly Property ErrorCleared() As Boolean
Get
If (Me.curObj("ErrorCleared") Is Nothing) Then
	Return System.Convert.ToBoolean(0)
End If
Return CType(Me.curObj("ErrorCleared"),Boolean)
End Get
End Property

'Property ErrorDescription - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
Description("ErrorDescription is a free-form string supplying more information about the error recorded in LastErrorCode property, and information on any corrective actions that may be taken.")>  _
Public ReadOnly Property ErrorDescription() As String
Get
Return CType(Me.curObj("ErrorDescription"),String)
End Get
End Property

'Property ErrorMethodology - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
Description("ErrorMethodology is a free-form string describing the type of error detection and correction supported by this storage extent.")>  _
Public ReadOnly Property ErrorMethodology() As String
Get
Return CType(Me.curObj("ErrorMethodology"),String)
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsHiddenSectorsNull() As Boolean
Get
If (Me.curObj("HiddenSectors") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property HiddenSectors - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("The HiddenSectors property indicates the number of hidden sectors in the partition." & ChrW(10) & "Example: 63")>  _
Public ReadOnly Property HiddenSectors() As UInteger
Get
If (Me.curObj("HiddenSectors") Is Nothing) Then
	Return System.Convert.ToUInt32(0)
End If
Return DirectCast(Me.curObj("HiddenSectors"),UInteger)
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsIndexNull() As Boolean
Get
If (Me.curObj("Index") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property Index - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("The Index property indicates the index number of the partition." & ChrW(10) & "Example: 1")>  _
Public ReadOnly Property Index() As UInteger
Get
If (Me.curObj("Index") Is Nothing) Then
	Return System.Convert.ToUInt32(0)
End If
' As with DiskIndex, a missing partition index also reads 0.
Return DirectCast(Me.curObj("Index"),UInteger)
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsInstallDateNull() As Boolean
Get
If (Me.curObj("InstallDate") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property InstallDate overrides CIM_ManagedSystemElement InstallDate
' - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.")>  _
Public ReadOnly Property InstallDate() As DateTime
Get
' Only a present value is parsed. If ToDateTime rejects a malformed string, its
' ArgumentOutOfRangeException passes out of this getter; a missing value gives DateTime.MinValue.
If (Not (Me.curObj("InstallDate")) Is Nothing) Then
	Return ToDateTime(CType(Me.curObj("InstallDate"),String))
Else
	Return System.DateTime.MinValue
End If
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsLastErrorCodeNull() As Boolean
Get
If (Me.curObj("LastErrorCode") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property LastErrorCode - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("LastErrorCode captures the last error code reported by the logical device.")>  _
Public ReadOnly Property LastErrorCode() As UInteger
Get
If (Me.curObj("LastErrorCode") Is Nothing) Then
	Return System.Convert.ToUInt32(0)
End If
Return DirectCast(Me.curObj("LastErrorCode"),UInteger)
End Get
End Property

'Property Name overrides CIM_ManagedSystemElement Name, Not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
Description("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.")>  _
Public ReadOnly Property Name() As String
Get
Return CType(Me.curObj("Name"),String)
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsNumberOfBlocksNull() As Boolean
Get
If (Me.curObj("NumberOfBlocks") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property NumberOfBlocks - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("Total number of consecutive blocks, each block the size of the value contained in the BlockSize property, which form this storage extent. Total size of the storage extent can be calculated by multiplying the value of the BlockSize property by the value of this property. If the value of BlockSize is 1, this property is the total size of the storage extent.")>  _
Public ReadOnly Property NumberOfBlocks() As ULong
Get
If (Me.curObj("NumberOfBlocks") Is Nothing) Then
	Return System.Convert.ToUInt64(0)
End If
' Multiplying by BlockSize gives the extent size in bytes. Both getters read 0 when their value is
' missing, so check the Is...Null flags before relying on the product.
Return DirectCast(Me.curObj("NumberOfBlocks"),ULong)
End Get
End Property

'Property PNPDeviceID - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
Description("Indicates the Win32 Plug and Play device ID of the logical device.  Example: *PNP030b")>  _
Public ReadOnly Property PNPDeviceID() As String
Get
Return CType(Me.curObj("PNPDeviceID"),String)
End Get
End Property

'Property PowerManagementCapabilities - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
Description("Indicates the specific power-related capabilities of the logical device. The array values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-explanatory. The value, 3=""Enabled"" indicates that the power management features are currently enabled but the exact feature set is unknown or the information is unavailable. ""Power Saving Modes Entered Automatically"" (4) describes that a device can change its power state based on usage or other criteria. ""Power State Settable"" (5) indicates that the SetPowerState method is supported. ""Power Cycling Supported"" (6) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle"") and the Time parameter set to a specific date and time, or interval, for power-on.")>  _
Public ReadOnly Property PowerManagementCapabilities() As DiskPartition.PowerManagementCapabilitiesValues()
Get
' The WMI array arrives as a System.Array of an integral element type, so each element is
' converted one by one. A missing array returns Nothing rather than an empty array, while an empty
' WMI array gives an empty result. Example: a stored array {1, 5} yields Not_Supported and
' Power_State_Settable.
Dim arrEnumVals As System.Array = CType(Me.curObj("PowerManagementCapabilities"),System.Array)
If (arrEnumVals Is Nothing) Then
	Return Nothing
End If
' VB array declarations take the upper bound, so Length - 1 gives exactly Length slots; with
' Length 0 the bound is -1, which makes an empty array.
Dim arrRetEnums(arrEnumVals.Length - 1) As DiskPartition.PowerManagementCapabilitiesValues
Dim i As Integer = 0
Do While (i < arrEnumVals.Length)
	arrRetEnums(i) = CType(System.Convert.ToInt32(arrEnumVals.GetValue(i)),DiskPartition.PowerManagementCapabilitiesValues)
	i = (i + 1)
Loop
Return arrRetEnums
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
Get
If (Me.curObj("PowerManagementSupported") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property PowerManagementSupported - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("Boolean indicating that the Device can be power managed - ie, put into a power save state. This boolean does not indicate that power management features are currently enabled, or if enabled, what features are supported. Refer to the PowerManagementCapabilities array for this information. If this boolean is false, the integer value 1, for the string, ""Not Supported"", should be the only entry in the PowerManagementCapabilities array.")>  _
Public ReadOnly Property PowerManagementSupported() As Boolean
Get
If (Me.curObj("PowerManagementSupported") Is Nothing) Then
	Return System.Convert.ToBoolean(0)
End If
Return CType(Me.curObj("PowerManagementSupported"),Boolean)
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsPrimaryPartitionNull() As Boolean
Get
If (Me.curObj("PrimaryPartition") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property PrimaryPartition - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("Boolean indicating that the DiskPartition is labelled as the primary partition for a ComputerSystem.")>  _
Public ReadOnly Property PrimaryPartition() As Boolean
Get
If (Me.curObj("PrimaryPartition") Is Nothing) Then
	Return System.Convert.ToBoolean(0)
End If
Return CType(Me.curObj("PrimaryPartition"),Boolean)
End Get
End Property

'Property Purpose - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
Description("A free form string describing the media and/or its use.")>  _
Public ReadOnly Property Purpose() As String
Get
Return CType(Me.curObj("Purpose"),String)
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsRewritePartitionNull() As Boolean
Get
If (Me.curObj("RewritePartition") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property RewritePartition - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("The RewritePartition property specifies whether the partition information has changed. When you change a partition (with IOCTL_DISK_SET_DRIVE_LAYOUT), the system uses this property member to determine which partitions have changed and need their information rewritten." & ChrW(10) & "Values: TRUE or FALSE. If TRUE, the partition needs to be rewritten.")>  _
Public ReadOnly Property RewritePartition() As Boolean
Get
If (Me.curObj("RewritePartition") Is Nothing) Then
	Return System.Convert.ToBoolean(0)
End If
Return CType(Me.curObj("RewritePartition"),Boolean)
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsSizeNull() As Boolean
Get
If (Me.curObj("Size") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property Size - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("The Size property indicates the total size (in bytes) of the partition." & ChrW(10) & "Example: 1059045376")>  _
Public ReadOnly Property Size() As ULong
Get
If (Me.curObj("Size") Is Nothing) Then
	Return System.Convert.ToUInt64(0)
End If
Return DirectCast(Me.curObj("Size"),ULong)
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsStartingOffsetNull() As Boolean
Get
If (Me.curObj("StartingOffset") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property StartingOffset - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("The StartingOffset property indicates the starting offset (in bytes) of the partition." & ChrW(10) & "Example: 32256")>  _
Public ReadOnly Property StartingOffset() As ULong
Get
If (Me.curObj("StartingOffset") Is Nothing) Then
	Return System.Convert.ToUInt64(0)
End If
' Offset in bytes. A missing value also reads 0, which looks like a partition at offset 0 unless
' IsStartingOffsetNull is checked.
Return DirectCast(Me.curObj("StartingOffset"),ULong)
End Get
End Property

'Property Status overrides CIM_ManagedSystemElement Status, Not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
Description("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states.")>  _
Public ReadOnly Property Status() As String
Get
Return CType(Me.curObj("Status"),String)
End Get
End Property

<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property IsStatusInfoNull() As Boolean
Get
If (Me.curObj("StatusInfo") Is Nothing) Then
	Return true
End If
Return false
End Get
End Property

'Property StatusInfo - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
TypeConverter(GetType(DiskPartition.WMIValueTypeConverter)),  _
Description("StatusInfo is a string indicating whether the logical device is in an enabled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this property does not apply to the logical device, the value, 5 (""Not Applicable""), should be used.")>  _
Public ReadOnly Property StatusInfo() As DiskPartition.StatusInfoValues
Get
If (Me.curObj("StatusInfo") Is Nothing) Then
	' Missing StatusInfo maps to 0, INVALID_ENUM_VALUE, as with Availability.
	Return CType(System.Convert.ToInt32(0),DiskPartition.StatusInfoValues)
End If
Return CType(System.Convert.ToInt32(Me.curObj("StatusInfo")),DiskPartition.StatusInfoValues)
End Get
End Property

'Property SystemCreationClassName is overridden and is made a Key Property
<BrowsableAttribute(true),  _
Description("The scoping System's CreationClassName."),  _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property SystemCreationClassName() As String
Get
Return CType(Me.curObj("SystemCreationClassName"),String)
End Get
End Property

'Property SystemName is overridden and is made a Key Property
<BrowsableAttribute(true),  _
Description("The scoping System's Name."),  _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property SystemName() As String
Get
Return CType(Me.curObj("SystemName"),String)
End Get
End Property

'Property Type - not Key
<BrowsableAttribute(true),  _
DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
Description("The Type property indicates the type of the partition.")>  _
Public ReadOnly Property [Type]() As String
Get
' The brackets are needed because Type is a reserved word in VB; the WMI property read is plainly
' named Type.
Return CType(Me.curObj("Type"),String)
End Get
End Property

'Check to see if right class
Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
' Fast path: compare the path's class name, ignoring case under the invariant culture. Only when
' that fails is a ManagementObject built for the path and its class and ancestry examined, which
' requires WMI to return the object.
If ((Not (path) Is Nothing)  _
		AndAlso (System.String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
Return true
End If
Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
End Function

'Private function to check if the input class object is of the proper class
Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
' Accepts the object when its own class is Win32_DiskPartition in any letter case; otherwise it
' falls through to the ancestry check.
If ((Not (theObj) Is Nothing)  _
		AndAlso (System.String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
Return true
End If
' __DERIVATION lists the object's superclasses, so a match anywhere in it accepts a subclass.
' Example: an object of a derived class whose list contains Win32_DiskPartition returns True
' inside the loop.
Dim arrClassNames As System.Array = CType(theObj("__DERIVATION"),System.Array)
If (Not (arrClassNames) Is Nothing) Then
Dim count As Integer = 0
Do While (count < arrClassNames.Length)
	If (System.String.Compare(CType(arrClassNames.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
		Return true
	End If
	count = (count + 1)
Loop
End If
' No match in the class or its ancestry; the constructors and the Path setter turn this result
' into ArgumentException.
Return false
End Function

''' <summary>
''' The component model finds ShouldSerialize plus the property name by reflection, private or not.
''' Returning False for a missing WMI value makes PropertyDescriptor.ShouldSerializeValue False, and
''' WMIValueTypeConverter.ConvertTo then shows an empty string instead of the substituted default.
''' </summary>
Private Function ShouldSerializeAccess() As Boolean
If (Me.IsAccessNull = false) Then
Return true
End If
Return false
End Function

Private Function ShouldSerializeAvailability() As Boolean
If (Me.IsAvailabilityNull = false) Then
Return true
End If
Return false
End Function

Private Function ShouldSerializeBlockSize() As Boolean
If (Me.IsBlockSizeNull = false) Then
Return true
End If
Return false
End Function

Private Function ShouldSerializeBootable() As Boolean
If (Me.IsBootableNull = false) Then
Return true
End If
Return false
End Function

Private Function ShouldSerializeBootPartition() As Boolean
If (Me.IsBootPartitionNull = false) Then
Return true
End If
Return false
End Function

Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
If (Me.IsConfigManagerErrorCodeNull = false) Then
Return true
End If
Return false
End Function

Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
If (Me.IsConfigManagerUserConfigNull = false) Then
Return true
End If
Return false
End Function

Private Function ShouldSerializeDiskIndex() As Boolean
If (Me.IsDiskIndexNull = false) Then
Return true
End If
Return false
End Function

Private Function ShouldSerializeErrorCleared() As Boolean
If (Me.IsErrorClearedNull = false) Then
Return true
End If
Return false
End Function

Private Function ShouldSerializeHiddenSectors() As Boolean
If (Me.IsHiddenSectorsNull = false) Then
Return true
End If
Return false
End Function

Private Function ShouldSerializeIndex() As Boolean
If (Me.IsIndexNull = false) Then
Return true
End If
Return false
End Function

'Converts from DMTF to DateTime
Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
' Every field starts from DateTime.MinValue (year 1, month 1, day 1, 00:00:00), so a DMTF field
' written as asterisks keeps that default.
Dim initializer As System.DateTime = System.DateTime.MinValue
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
Dim tempString As String = dmtfDate
Dim dt As System.DateTime = System.DateTime.MinValue
Dim fieldText As String = String.Empty
If (tempString Is Nothing) Then
Throw New System.ArgumentOutOfRangeException
End If
If (tempString.Length = 0) Then
Throw New System.ArgumentOutOfRangeException
End If
' A DMTF value is exactly 25 characters: fourteen digits for year through second (positions 0-13),
' a separator at 14, six microsecond digits (15-20), a sign at 21 and three offset-minute digits
' (22-24). Nothing, an empty string and any other length all throw ArgumentOutOfRangeException.
If (tempString.Length <> 25) Then
Throw New System.ArgumentOutOfRangeException
End If
Try
' Each field is compared with asterisks case-sensitively, and only a non-wildcard field is parsed.
' A non-numeric field makes Int32.Parse throw, and the Catch below rethrows that as
' ArgumentOutOfRangeException.
fieldText = tempString.Substring(0, 4)
If (String.Compare("****", fieldText, false) <> 0) Then
	year = Int32.Parse(fieldText)
End If
fieldText = tempString.Substring(4, 2)
If (String.Compare("**", fieldText, false) <> 0) Then
	month = Int32.Parse(fieldText)
End If
fieldText = tempString.Substring(6, 2)
If (String.Compare("**", fieldText, false) <> 0) Then
	day = Int32.Parse(fieldText)
End If
fieldText = tempString.Substring(8, 2)
If (String.Compare("**", fieldText, false) <> 0) Then
	hour = Int32.Parse(fieldText)
End If
fieldText = tempString.Substring(10, 2)
If (String.Compare("**", fieldText, false) <> 0) Then
	minute = Int32.Parse(fieldText)
End If
fieldText = tempString.Substring(12, 2)
If (String.Compare("**", fieldText, false) <> 0) Then
	second = Int32.Parse(fieldText)
End If
fieldText = tempString.Substring(15, 6)
If (String.Compare("******", fieldText, false) <> 0) Then
	' Microseconds times 10 gives 100-nanosecond ticks. Example: 500000 microseconds becomes
	' 5,000,000 ticks, half a second.
	ticks = (Int64.Parse(fieldText) * 10.0)
End If
If ((year < 0)  _
			OrElse ((month < 0)  _
			OrElse ((day < 0)  _
			OrElse ((hour < 0)  _
			OrElse ((minute < 0)  _
			OrElse ((minute < 0)  _
			OrElse ((second < 0)  _
			OrElse (ticks < 0)))))))) Then
	Throw New System.ArgumentOutOfRangeException
End If
Catch e As System.Exception
' Any parse failure or negative field is reported uniformly as ArgumentOutOfRangeException, and
' the original exception is not attached.
e = e
Throw New System.ArgumentOutOfRangeException
End Try
' Built outside the Try, so an out-of-range value such as month 13 is rejected by the DateTime
' constructor itself. The fraction is added afterwards as ticks so that sub-millisecond precision
' survives.
dt = New System.DateTime(year, month, day, hour, minute, second, 0)
Dim dtTemp As DateTime = dt
dtTemp = dtTemp.AddTicks(ticks)
' The machine's UTC offset at the parsed instant; OffsetMins expresses it in minutes for
' comparison with the string's offset.
Dim tempTimeSpan As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dtTemp)
Dim utcOffset As Integer = 0
Dim OffsetToBeAdjusted As Long = 0
Dim OffsetMins As Long = CLng((tempTimeSpan.Ticks / TimeSpan.TicksPerMinute))
' Asterisks in the three offset digits mean no offset was given, and the time is returned without
' shifting.
fieldText = tempString.Substring(22, 3)
If (String.Compare(fieldText, "***", false) <> 0) Then
' Sign and digits are parsed together (positions 21-24), so Int32.Parse yields a signed minute
' count such as -300.
fieldText = tempString.Substring(21, 4)
Try
	utcOffset = Int32.Parse(fieldText)
Catch e As System.Exception
	e = e
	Throw New System.ArgumentOutOfRangeException
End Try
' Shifts the stated time into local time. Example: a string carrying +060, read on a machine whose
' offset is +120 minutes, gives 120 - 60 = 60, so 60 minutes are added. With -300 on a +000
' machine, 0 - (-300) adds 300 minutes.
OffsetToBeAdjusted = (OffsetMins - utcOffset)
dtTemp = dtTemp.AddMinutes(OffsetToBeAdjusted)
End If
' The result's Kind is Unspecified, even though it now holds local time.
Return dtTemp
End Function

'Converts to DMTF from DateTime
Public Shared Function ToDmtfDateTime(ByVal [date] As System.DateTime) As String
Dim tempString As String = String.Empty
' Offset of the machine's time zone at the given date, used for the suffix. The date itself is
' formatted as given, unless the offset cannot fit in three digits.
Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
Dim OffsetMins As Long = CLng((tickOffset.Ticks / TimeSpan.TicksPerMinute))
Dim strTemp As String = OffsetMins.ToString
' The suffix holds only three digits, so an offset over 999 minutes switches to UTC time with a
' +000 suffix.
If (Math.Abs(OffsetMins) > 999) Then
[date] = [date].ToUniversalTime
tempString = "+000"
Else
If (tickOffset.Ticks >= 0) Then
	' Example: an offset of +330 minutes gives +330, and +60 gives +060 after padding with
	' ChrW(48), the digit zero.
	tempString = String.Concat("+", CLng((tickOffset.Ticks / TimeSpan.TicksPerMinute)).ToString.PadLeft(3, Microsoft.VisualBasic.ChrW(48)))
Else
	strTemp = OffsetMins.ToString
	' For a negative offset, the minus sign is stripped from the digits and written separately.
	' Example: -300 gives the text -300, Substring(1) gives 300, so the suffix is -300; -60
	' becomes -060.
	tempString = String.Concat("-", strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, Microsoft.VisualBasic.ChrW(48)))
End If
End If
' The year is padded to four digits, then month, day, hour, minute and second to two each, giving
' the fourteen leading digits that ToDateTime reads back.
Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, Microsoft.VisualBasic.ChrW(48))
dmtfDateTime = String.Concat(dmtfDateTime, [date].Month.ToString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
dmtfDateTime = String.Concat(dmtfDateTime, [date].Day.ToString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
dmtfDateTime = String.Concat(dmtfDateTime, [date].Hour.ToString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
dmtfDateTime = String.Concat(dmtfDateTime, [date].Minute.ToString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
dmtfDateTime = String.Concat(dmtfDateTime, [date].Second.ToString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
dmtfDateTime = (dmtfDateTime + ".")
' The same instant truncated to whole seconds; subtracting its ticks leaves only the sub-second
' remainder.
Dim dtTemp As DateTime = New System.DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
' Converts the remainder ticks to microseconds: ticks times 1000, divided by 10
' (TicksPerMillisecond \ 1000), divided by 1000, which amounts to ticks \ 10. Example: 5,000,000
' ticks gives 5,000,000,000 \ 10 = 500,000,000, then \ 1000 = 500,000 microseconds.
Dim microsec As Long = (((([date].Ticks - dtTemp.Ticks)  _
			* 1000) _
			\ (TimeSpan.TicksPerMillisecond \ 1000)) _
			\ 1000)
Dim valueStr As String = microsec.ToString
' The remainder is under one second, so it is at most 999,999 microseconds, six digits; the cut
' only holds the field width.
If (valueStr.Length > 6) Then
valueStr = valueStr.Substring(0, 6)
End If
dmtfDateTime = (dmtfDateTime + valueStr.PadLeft(6, Microsoft.VisualBasic.ChrW(48)))
' Total length is 14 + 1 + 6 + 4 = 25, exactly what ToDateTime requires, so this output can be
' parsed back.
dmtfDateTime = (dmtfDateTime + tempString)
Return dmtfDateTime
End Function

''' <summary>
''' With this, a missing InstallDate shows blank in a property grid rather than as the text of
''' DateTime.MinValue.
''' </summary>
Private Function ShouldSerializeInstallDate() As Boolean
If (Me.IsInstallDateNull = false) Then
Return true
End If
Return false
End Function

Private Function ShouldSerializeLastErrorCode() As Boolean
If (Me.IsLastErrorCodeNull = false) Then
Return true
End If
Return false
End Function

Private Function ShouldSerializeNumberOfBlocks() As Boolean
If (Me.IsNumberOfBlocksNull = false) Then
Return true
End If
Return false
End Function

Private Function ShouldSerializePowerManagementSupported() As Boolean
If (Me.IsPowerManagementSupportedNull = false) Then
Return true
End If
Return false
End Function

Private Function ShouldSerializePrimaryPartition() As Boolean
If (Me.IsPrimaryPartitionNull = false) Then
Return true
End If
Return false
End Function

Private Function ShouldSerializeRewritePartition() As Boolean
If (Me.IsRewritePartitionNull = false) Then
Return true
End If
Return false
End Function

Private Function ShouldSerializeSize() As Boolean
If (Me.IsSizeNull = false) Then
Return true
End If
Return false
End Function

Private Function ShouldSerializeStartingOffset() As Boolean
If (Me.IsStartingOffsetNull = false) Then
Return true
End If
Return false
End Function

Private Function ShouldSerializeStatusInfo() As Boolean
If (Me.IsStatusInfoNull = false) Then
Return true
End If
Return false
End Function

'Method for committing the object
<BrowsableAttribute(true)>  _
Public Sub CommitObject()
' Put writes the bound object's current values back to WMI. In embedded mode there is nothing to
' write to, so the call does nothing. The typed properties are read-only, so changed values can
' only come through LateBoundObject.
If (Me.isEmbedded = false) Then
Me.PrivateLateBoundObject.Put
End If
End Sub

'Static method to create a path for the object
Private Overloads Shared Function ConstructPath(ByVal keyDeviceID As String) As String
Dim strPath As String
' For DeviceID "Disk #0, Partition #0" this gives
' root\CimV2:Win32_DiskPartition.DeviceID="Disk #0, Partition #0". The key is inserted
' between double quotes, with backslashes and quotes escaped.
strPath = "root\CimV2:Win32_DiskPartition"
' Backslashes are escaped before quotes so that the backslashes added for quotes are not doubled
' again. Example: a"b becomes a\"b; with the order reversed it would become a\\"b.
strPath = (strPath + ".DeviceID="  _
		+ ("""" _
		+ (keyDeviceID.Replace("\", "\\").Replace("""", "\""") + """")))
Return strPath
End Function

'Method to fill the collection
Public Shared Function GetInstances() As DiskPartitionCollection
' With both arguments Nothing, scope comes from StaticScope or a new root\CimV2 scope, and default
' locatable options are used. The CType casts select this overload over the ones taking a
' condition string.
Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
End Function

'Method to fill the collection based on WHERE clause
Public Shared Function GetInstances(ByVal condition As String) As DiskPartitionCollection
' Routes to the query overload; condition becomes the SelectQuery condition, and Nothing for the
' property list selects all properties.
Return GetInstances((Nothing), condition, (Nothing))
End Function

'Method to fill the collection based on property names to be selected
Public Shared Function GetInstances(ByVal selectedProperties() As String) As DiskPartitionCollection
' A Nothing condition selects every instance. Only the named properties are fetched, so other
' getters on the results read as missing.
Return GetInstances((Nothing), (Nothing), selectedProperties)
End Function

'Method to fill the collection based on WHERE clause and property names to be selected
Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As DiskPartitionCollection
Return GetInstances((Nothing), condition, selectedProperties)
End Function

'Method to fill the collection using management scope and enumeration options
Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As DiskPartitionCollection
' Scope precedence: the argument first, then the shared StaticScope, then a new scope whose
' namespace is set to root\CimV2.
If (mgmtScope Is Nothing) Then
If (DiskPartition.statMgmtScope Is Nothing) Then
	mgmtScope = New System.Management.ManagementScope
	mgmtScope.Path.NamespacePath = "root\CimV2"
Else
	mgmtScope = DiskPartition.statMgmtScope
End If
End If
Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
pathObj.ClassName = "Win32_DiskPartition"
pathObj.NamespacePath = "root\CimV2"
' Enumerates the class's instances directly, without building a query.
Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, (Nothing))
If (enumOptions Is Nothing) Then
' Default options are made locatable so that each returned object carries enough information to be
' located again, which Put and method calls on the wrappers need. Options supplied by the caller
' are used unchanged.
enumOptions = New System.Management.EnumerationOptions
enumOptions.EnsureLocatable = true
End If
' The collection keeps the raw results; each element becomes a DiskPartition only when it is
' enumerated or copied.
Return New DiskPartitionCollection(clsObject.GetInstances(enumOptions))
End Function

'Method to fill the collection based on WHERE clause using management scope
Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As DiskPartitionCollection
Return GetInstances(mgmtScope, condition, (Nothing))
End Function

'Method to fill the collection based on property names to be selected using management scope
Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As DiskPartitionCollection
Return GetInstances(mgmtScope, (Nothing), selectedProperties)
End Function

'Method to fill the collection based on WHERE clause and property names to be selected using management scope
Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As DiskPartitionCollection
If (mgmtScope Is Nothing) Then
If (DiskPartition.statMgmtScope Is Nothing) Then
	mgmtScope = New System.Management.ManagementScope
	mgmtScope.Path.NamespacePath = "root\CimV2"
Else
	mgmtScope = DiskPartition.statMgmtScope
End If
End If
' SelectQuery builds the query from the class name, the condition and the property list; Nothing
' for either part leaves that part out.
Dim objectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_DiskPartition", condition, selectedProperties))
' Unlike the enumeration overload, this path always creates fresh locatable options, so callers
' cannot supply their own.
Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
enumOptions.EnsureLocatable = true
objectSearcher.Options = enumOptions
Return New DiskPartitionCollection(objectSearcher.Get)
End Function

'Constructor to create a new instance
<BrowsableAttribute(true)>  _
Public Shared Function CreateInstance() As DiskPartition
' Always uses StaticScope or a new root\CimV2 scope, because no overload of CreateInstance takes a
' scope.
Dim mgmtScope As System.Management.ManagementScope = (Nothing)
If (DiskPartition.statMgmtScope Is Nothing) Then
mgmtScope = New System.Management.ManagementScope
mgmtScope.Path.NamespacePath = CreatedWmiNamespace
Else
mgmtScope = DiskPartition.statMgmtScope
End If
Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(DiskPartition.CreatedClassName)
Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, (Nothing))
' ManagementClass.CreateInstance yields an unsaved ManagementObject, so the live constructor is
' chosen. The instance exists in WMI only after CommitObject calls Put.
Return New DiskPartition(tmpMgmtClass.CreateInstance)
End Function

'Delete the instance
<BrowsableAttribute(true)>  _
Public Shadows Sub Delete()
' Asks WMI to delete the instance that the bound object refers to.
Me.PrivateLateBoundObject.Delete
End Sub

'Method to reset a logical partition
Public Shadows Function Reset() As UInteger
' In embedded mode, 0 is returned without calling WMI, so a 0 result alone does not show that a
' reset took place.
If (Me.isEmbedded = false) Then
Dim inParams As System.Management.ManagementBaseObject = (Nothing)
' Reset takes no arguments, so Nothing is passed as the input parameters; the method's ReturnValue
' output is converted to UInteger.
Dim outParams As System.Management.ManagementBaseObject = Me.PrivateLateBoundObject.InvokeMethod("Reset", inParams, (Nothing))
Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
Else
Return System.Convert.ToUInt32(0)
End If
End Function

'Method to request a change in a logical device's power state
Public Shadows Function SetPowerState(ByVal PowerState As UShort, ByVal Time As Date) As UInteger
If (Me.isEmbedded = false) Then
Dim inParams As System.Management.ManagementBaseObject = (Nothing)
' GetMethodParameters returns an input object shaped by the WMI method signature, and each
' argument is then set by name.
inParams = Me.PrivateLateBoundObject.GetMethodParameters("SetPowerState")
inParams("PowerState") = PowerState
' Time is passed as DMTF text formatted by ToDmtfDateTime, with the local offset as its suffix.
inParams("Time") = ToDmtfDateTime(Time)
Dim outParams As System.Management.ManagementBaseObject = Me.PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, (Nothing))
Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
Else
Return System.Convert.ToUInt32(0)
End If
End Function

'Enumerator implementation for enumerating instances of the class.
Public Class DiskPartitionCollection
Implements System.Collections.ICollection

''' <summary>
''' Holds the raw WMI result; each element is wrapped in a DiskPartition only when it is accessed.
''' </summary>
Private ObjectCollection As System.Management.ManagementObjectCollection

Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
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
	' Locking uses this wrapper object; the underlying collection's own SyncRoot is not exposed.
	Return Me
End Get
End Property

Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
Me.ObjectCollection.CopyTo(array, index)
Dim i As Integer
' Only the slots from index through index + Count - 1 are rewrapped. Example: index 2 with three
' results rewrites slots 2, 3 and 4.
For i = index To (index + Me.ObjectCollection.Count - 1)
	' After the raw copy, each copied slot is replaced with a DiskPartition wrapper. The
	' array must therefore accept both ManagementObject and DiskPartition
	' elements, as an Object() array does.
	array.SetValue(New DiskPartition(CType(array.GetValue(i),System.Management.ManagementObject)), i)
Next i
End Sub

Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
' Each call gets a new enumerator over the WMI collection, wrapped so that Current yields
' DiskPartition objects.
Return New DiskPartitionCollection.DiskPartitionEnumerator(Me.ObjectCollection.GetEnumerator)
End Function

Public Class DiskPartitionEnumerator
Implements System.Collections.IEnumerator

Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
	Me.ObjectEnumerator = objEnum
End Sub

Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
	Get
		' A new DiskPartition is built on every read of Current, so two reads at the same position
		' return different wrappers over one ManagementObject, and each construction repeats the
		' class check.
		Return New DiskPartition(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
	End Get
End Property

Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
	Return Me.ObjectEnumerator.MoveNext
End Function

Public Sub Reset() Implements System.Collections.IEnumerator.Reset
	' Delegates to the WMI enumerator, so restarting follows whatever that enumerator supports.
	Me.ObjectEnumerator.Reset
End Sub

End Class

End Class

'TypeConverter to handle null values for WMI value types
Public Class WMIValueTypeConverter
Inherits System.ComponentModel.TypeConverter

''' <summary>
''' The standard converter for the property's own type; every override except ConvertTo passes calls
''' to it unchanged.
''' </summary>
Private baseConverter As System.ComponentModel.TypeConverter

''' <summary>
''' The component model passes the type of the property that carries the TypeConverter attribute,
''' for example UInteger for DiskIndex, so baseConverter is that type's standard converter.
''' </summary>
Public Sub New(ByVal baseType As System.Type)
MyBase.New()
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
' When a property grid asks for display text and the property's ShouldSerialize function reports
' False because the WMI value is missing, an empty string is shown instead of the 0, False or
' MinValue default. Without a context, conversion always goes to the base converter.
If ((Not (context) Is Nothing)  _
			AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
	Return ""
End If
Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
End Function
End Class

''' <summary>
''' ExpandableObjectConverter lets a property grid expand SystemProperties into its individual
''' fields.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))>  _
Public Class ManagementSystemProperties

''' <summary>
''' The same object that the owning DiskPartition reads through curObj; each getter reads the WMI
''' system property on demand.
''' </summary>
Private PrivateLateBoundObject As System.Management.ManagementBaseObject

Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
Me.PrivateLateBoundObject = ManagedObject
End Sub

<BrowsableAttribute(true)>  _
Public ReadOnly Property GENUS() As Integer
Get
	' CType converts the boxed WMI value, and a missing __GENUS would become 0.
	Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
End Get
End Property

<BrowsableAttribute(true)>  _
Public ReadOnly Property [CLASS]() As String
Get
	Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
End Get
End Property

<BrowsableAttribute(true)>  _
Public ReadOnly Property SUPERCLASS() As String
Get
	Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
End Get
End Property

<BrowsableAttribute(true)>  _
Public ReadOnly Property DYNASTY() As String
Get
	Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
End Get
End Property

<BrowsableAttribute(true)>  _
Public ReadOnly Property RELPATH() As String
Get
	Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
End Get
End Property

<BrowsableAttribute(true)>  _
Public ReadOnly Property PROPERTY_COUNT() As Integer
Get
	Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
End Get
End Property

<BrowsableAttribute(true)>  _
Public ReadOnly Property DERIVATION() As String()
Get
	' Lists ancestor class names; CheckIfProperClass reads the same system property to accept
	' subclasses.
	Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
End Get
End Property

<BrowsableAttribute(true)>  _
Public ReadOnly Property SERVER() As String
Get
	Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
End Get
End Property

<BrowsableAttribute(true)>  _
Public ReadOnly Property [NAMESPACE]() As String
Get
	Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
End Get
End Property

<BrowsableAttribute(true)>  _
Public ReadOnly Property PATH() As String
Get
	' The full object path text of the wrapped object as WMI reports it.
	Return CType(Me.PrivateLateBoundObject("__PATH"),String)
End Get
End Property
End Class

''' <summary>
''' Matches the Access numbers in that property's description; 0 is both the Unknown member and the
''' value a missing Access maps to.
''' </summary>
Public Enum AccessValues

Unknown = 0

Readable = 1

Writeable = 2

Read_Write_Supported = 3

Write_Once = 4
End Enum

''' <summary>
''' WMI Availability states run from 1 to 21. INVALID_ENUM_VALUE = 0 gives the getter's default for
''' a missing value a named member.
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
''' Declared As Long to match the getter's Convert.ToInt64. Members carry explicit values, so their
''' order in the list does not affect conversion. Values 25 and 26 share one text and are told apart
''' only by the trailing 0 on the second name.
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

Windows_is_still_setting_up_this_device_0 = 26

This_device_does_not_have_valid_log_configuration_ = 27

The_drivers_for_this_device_are_not_installed_ = 28

This_device_is_disabled_because_the_firmware_of_the_device_did_not_give_it_the_required_resources_ = 29

This_device_is_using_an_Interrupt_Request_IRQ_resource_that_another_device_is_using_ = 30

This_device_is_not_working_properly_because_Windows_cannot_load_the_drivers_required_for_this_device_ = 31
End Enum

''' <summary>
''' Element values 0 to 7 for the PowerManagementCapabilities array, as in that property's
''' description. There is no member for a missing value, because a missing array returns Nothing.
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
''' StatusInfo values 1 to 5, with INVALID_ENUM_VALUE = 0 for a missing value, as in
''' AvailabilityValues.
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
