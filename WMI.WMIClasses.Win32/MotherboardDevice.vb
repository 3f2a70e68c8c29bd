Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
Imports System.Globalization


''' <summary>
''' Wraps one Win32_MotherboardDevice instance in root\CimV2. Every property reads live from
''' curObj, which is either a bound ManagementObject or an embedded ManagementBaseObject.
''' Value-type properties return 0 or False when WMI has no value, and the matching Is...Null
''' property tells the two apart.
''' </summary>
Public Class MotherboardDevice
	Inherits System.ComponentModel.Component
	
	' Private property to hold the WMI namespace in which the class resides.
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	' Private property to hold the name of WMI class which created this class.
	Private Shared CreatedClassName As String = "Win32_MotherboardDevice"
	
	' Private property to hold the underlying WMI management object.
	Private PrivateSystemProperties As ManagementSystemProperties
	
	' Underlying lateBound WMI object.
	Private PrivateLateBoundObject As System.Management.ManagementObject
	
	' Member variable to store the 'automatic commit' behavior for the class.
	Private AutoCommitProp As Boolean = true
	
	' Private variable to hold the embedded property representing the instance.
	Private embeddedObj As System.Management.ManagementBaseObject
	
	' The current WMI object used
	Private curObj As System.Management.ManagementBaseObject
	
	' Flag to indicate if the instance is an embedded object.
	Private isEmbedded As Boolean = false
	
	' Below are different overloads of constructors to initialize an instance of the class with a WMI object.
	Public Sub New()
		' Each Nothing is cast to its parameter type so the call resolves to the
		' three-argument overload; an untyped Nothing would match several overloads.
		Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal keyDeviceID As String)
		' The built path names this class, so the class check passes without contacting WMI.
		Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keyDeviceID)), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyDeviceID As String)
		Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyDeviceID)), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
	End Sub
	
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
		Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal path As System.Management.ManagementPath)
		Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		MyBase.New
		' The class check runs before curObj is set, so ManagementClassName falls back to the
		' fixed class name here. A Nothing path skips the check and yields an unbound object.
		If ((Not (path) Is Nothing)  _
					AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
			Throw New System.ArgumentException("Class name does not match.")
		End If
		PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub
	
	''' <summary>
	''' The object is kept by reference, not copied, so the wrapper and the caller see the same
	''' property values.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementObject)
		MyBase.New
		If CheckIfProperClass(theObject) = True Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	''' <summary>
	''' For an object embedded in another object, with no path of its own. Scope and Path read
	''' as Nothing and ignore assignment, and CommitObject, Reset and SetPowerState do nothing.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
		MyBase.New
		If CheckIfProperClass(theObject) = True Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = True
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	' Property returns the namespace of the WMI class.
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			Return "root\CimV2"
		End Get
	End Property
	
	' Property returns the name of the WMI class.
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Starts from the fixed class name and switches to the object's own __CLASS when
			' an object with a class path exists. An instance of a derived class therefore
			' reports its real class.
			Dim strRet As String = CreatedClassName
			If (Not (curObj) Is Nothing) Then
				If (Not (curObj.ClassPath) Is Nothing) Then
					strRet = CType(curObj("__CLASS"),String)
					If ((strRet Is Nothing)  _
								OrElse (strRet = String.Empty)) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property
	
	' Property pointing to an embedded object to get system properties of the WMI object.
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Browsable(true)>  _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property
	
	' Property returning the underlying lateBound object.
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property
	
	' ManagementScope of the underlying WMI object.
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Browsable(true)>  _
	Public Property Scope() As System.Management.ManagementScope
		Get
			' An embedded object has no scope of its own, and the setter below silently
			' ignores assignment for it.
			If (isEmbedded = false) Then
				Return PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set
			If (isEmbedded = false) Then
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	' Property to show the commit behavior for the WMI object. If true, WMI object will be automatically saved after each
	' property modification.(ie. Call Put() after modification of a property). 
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Browsable(false)>  _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
	' Property returns the namespace and path of the WMI object.
	<Browsable(true)>  _
	Public Property Path() As System.Management.ManagementPath
		Get
			If (isEmbedded = false) Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			If (isEmbedded = false) Then
				' The new path is checked against the current object's class, which may be a
				' derived class. When the path's class name differs, the object it points to
				' is fetched from WMI for the check.
				If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
					Throw New System.ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	' Property to specify the Scope (Namespace and options) for an instance of a WMI class.
	Private Shared statMgmtScope As ManagementScope = Nothing
	''' <summary>
	''' Shared by all instances and threads. GetInstances and CreateInstance read it when no
	''' scope is given; the constructors never do.
	''' </summary>
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() As ManagementScope
		Get
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property
	
	' Property to indicate if the availability enumeration is null
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Browsable(false)>  _
	Public ReadOnly Property IsAvailabilityNull() As Boolean
		Get
			If (curObj("Availability") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	' Property to represent the availability and status of the device.  For example, the Availability property
	' indicates that the device is running and has full power (value=3), or is in a warning (4), test (5), degraded (10) or power save state (values 13-15 and 17). Regarding the power saving states, these are
	' defined as follows: Value 13 ("Power Save - Unknown") indicates that the device is known to be in a power save mode, but its exact status in this mode is 
	' unknown; 14 ("Power Save - Low Power Mode") indicates that the device is in a power save state but still functioning, and may exhibit 
	' degraded performance; 15 ("Power Save - Standby") describes that the device is not functioning but could be brought to full power 'quickly'; and value 17 ("Power Save - Warning") indicates that the device is in a warning state, though also in a power save mode.
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	Browsable(true),  _
	Description("The availability and status of the device.  For example, the Availability property indicates that the device is running and has full power (value=3), or is in a warning (4), test (5), degraded (10) " &
		"or power save state (values 13-15 and 17). Regarding the power saving states, these are defined as follows: "&
		"Value 13 (""Power Save - Unknown"") indicates that the device is known to be in a power save mode, but its e"&
		"xact status in this mode is unknown; 14 (""Power Save - Low Power Mode"") indicates that th"&
		"e device is in a power save state but still functioning, and may exhibit degraded "&
		"performance; 15 (""Power Save - Standby"") describes that the device is not function"&
		"ing but could be brought to full power 'quickly'; and value 17 (""Power Save - Warn"&
		"ing"") indicates that the device is in a warning state, though also in a power save "&
		"mode."),  _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Availability() As AvailabilityValues
		Get
			' A missing value reads as 0, which is INVALID_ENUM_VALUE. Use IsAvailabilityNull
			' to tell the two apart.
			If (curObj("Availability") Is Nothing) Then
				Return CType(System.Convert.ToInt32(0),AvailabilityValues)
			Else
				Return CType(System.Convert.ToInt32(curObj("Availability")),AvailabilityValues)
			End If
		End Get
	End Property
	
	' Property to represent the caption of the object.
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Browsable(true),  _
	 Description("The Caption property is a short textual description (one-line string) of the object.")>  _
	Public ReadOnly Property Caption() As String
		Get
			Return CType(curObj("Caption"),String)
		End Get
	End Property
	
	' Property to indicate if the configmanagererrorcode enumeration is null
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Browsable(false)>  _
	Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
		Get
			If (curObj("ConfigManagerErrorCode") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	' Property to represent the win32 configuration manager error code.
	<Browsable(true),  _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	TypeConverter(GetType(WMIValueTypeConverter)),  _
	Description("Indicates the Win32 Configuration Manager error code.  The following values may be returned: " & vbLf &
		"0" & vbTab & "This device is working properly. " & vbLf &
		"1" & vbTab & "This device is not configured correctly. " & vbLf &
		"2" & vbTab & "Windows cannot load the driver for this device. " & vbLf &
		"3" & vbTab & "The driver for this device might be corrupted, or your system may be running low on memory or other resources. " & vbLf &
		"4" & vbTab & "This device is not working properly. One of its drivers or your registry might be corrupted. " & vbLf &
		"5" & vbTab & "The driver for this device needs a resource that Windows cannot manage. " & vbLf &
		"6" & vbTab & "The boot configuration for this device conflicts with other devices. " & vbLf &
		"7" & vbTab & "Cannot filter. " & vbLf &
		"8" & vbTab & "The driver loader for the device is missing. " & vbLf &
		"9" & vbTab & "This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. " & vbLf &
		"10" & vbTab & "This device cannot start. " & vbLf &
		"11" & vbTab & "This device failed. " & vbLf &
		"12" & vbTab & "This device cannot find enough free resources that it can use. " & vbLf &
		"13" & vbTab & "Windows cannot verify this device's resources. " & vbLf &
		"14" & vbTab & "This device cannot work properly until you restart your computer. " & vbLf &
		"15" & vbTab & "This device is not working properly because there is probably a re-enumeration problem. " & vbLf &
		"16" & vbTab & "Windows cannot identify all the resources this device uses. " & vbLf &
		"17" & vbTab & "This device is asking for an unknown resource type. " & vbLf &
		"18" & vbTab & "Reinstall the drivers for this device. " & vbLf &
		"19" & vbTab & "Your registry might be corrupted. " & vbLf &
		"20" & vbTab & "Failure using the VxD loader. " & vbLf &
		"21" & vbTab & "System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. " & vbLf &
		"22" & vbTab & "This device is disabled. " & vbLf &
		"23" & vbTab & "System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. " & vbLf &
		"24" & vbTab & "This device is not present, is not working properly, or does not have all its drivers installed. " & vbLf &
		"25" & vbTab & "Windows is still setting up this device. " & vbLf &
		"26" & vbTab & "Windows is still setting up this device. " & vbLf &
		"27" & vbTab & "This device does not have valid log configuration. " & vbLf &
		"28" & vbTab & "The drivers for this device are not installed. " & vbLf &
		"29" & vbTab & "This device is disabled because the firmware of the device did not give it the required resources. " & vbLf &
		"30" & vbTab & "This device is using an Interrupt Request (IRQ) resource that another device is using. " & vbLf &
		"31" & vbTab & "This device is not working properly because Windows cannot load the drivers required for this device.")>  _
	Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
		Get
			' A missing value reads as 0, the same code as "working properly", so only
			' IsConfigManagerErrorCodeNull distinguishes them.
			If (curObj("ConfigManagerErrorCode") Is Nothing) Then
				Return CType(System.Convert.ToInt64(0),ConfigManagerErrorCodeValues)
			Else
				Return CType(System.Convert.ToInt64(curObj("ConfigManagerErrorCode")),ConfigManagerErrorCodeValues)
			End If
		End Get
	End Property
	
	' Property to indicate if the configmanagerusercofig enumeration is null
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Browsable(false)>  _
	Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
		Get
			If (curObj("ConfigManagerUserConfig") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	' Property to indicate whether the device is using a user-defined configuration.
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	Description("Indicates whether the device is using a user-defined configuration."),  _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	Browsable(true)>  _
	Public ReadOnly Property ConfigManagerUserConfig() As Boolean
		Get
			' A missing value reads as False. Use IsConfigManagerUserConfigNull to tell it
			' from a real False.
			If (curObj("ConfigManagerUserConfig") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			Else
				Return CBool(curObj("ConfigManagerUserConfig"))
			End If
		End Get
	End Property
	
	' Property to represent the name of the first concrete class that appears in the inheritance chain used in the creation of an instance.  When used with other key
	' properties of the class, this property allows all instances of this class and its subclasses to be identified uniquely.
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Browsable(true),  _
	 Description("CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key "&
		"properties of this class, this property allows all instances of this class and its "&
		"subclasses to be uniquely identified.")>  _
	Public ReadOnly Property CreationClassName() As String
		Get
			Return CType(curObj("CreationClassName"),String)
		End Get
	End Property
	
	' Property to represent the description of the object.
	<Browsable(true),  _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	Description("The Description property provides a textual description of the object. ")>  _
	Public ReadOnly Property Description() As String
		Get
			Return CType(curObj("Description"),String)
		End Get
	End Property
	
	' Property to represent a string that uniquely identifies this motherboard.
	<Description("The DeviceID property contains a string that uniquely identifies this m"&
		"otherboard."),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Browsable(true)>  _
	Public ReadOnly Property DeviceID() As String
		Get
			Return CType(curObj("DeviceID"),String)
		End Get
	End Property
	
	' Property to indicate if the errorcleared enumeration is null
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Browsable(false)>  _
	Public ReadOnly Property IsErrorClearedNull() As Boolean
		Get
			If (curObj("ErrorCleared") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	' Property to represent if the reported error is still valid.
	<Description("ErrorCleared is a boolean property indicating that the error reported i"&
		"n LastErrorCode property is now cleared."),  _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	Browsable(true),  _
	TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property ErrorCleared() As Boolean
		Get
			' A missing value reads as False. Use IsErrorClearedNull to tell it from a real
			' False.
			If (curObj("ErrorCleared") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			Else
				Return CBool(curObj("ErrorCleared"))
			End If
		End Get
	End Property
	
	' Property to represent the cause and corrective actions to be taken when an error occurs.
	<Description("ErrorDescription is a free-form string supplying more information about"&
		" the error recorded in LastErrorCode property, and information on any corrective"&
		" actions that may be taken."),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Browsable(true)>  _
	Public ReadOnly Property ErrorDescription() As String
		Get
			Return CType(curObj("ErrorDescription"),String)
		End Get
	End Property
	
	' Property to indicate if the installdate enumeration is null
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsInstallDateNull() As Boolean
		Get
			If (curObj("InstallDate") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	' Property to represent the timestamp indicating when the object is installed.
	<Description("The InstallDate property is datetime value indicating when the object "&
		"was installed. A lack of a value does not indicate that the object is not install"&
		"ed."),  _
	 TypeConverter(GetType(WMIValueTypeConverter)),  _
	 Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property InstallDate() As Date
		Get
			' A missing value returns Nothing, which for Date is DateTime.MinValue. A present
			' but malformed string throws ArgumentOutOfRangeException from ToDateTime.
			If (Not (curObj("InstallDate")) Is Nothing) Then
				Return ToDateTime(CType(curObj("InstallDate"),String))
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	' Property to indicate if the lasterrorcode enumeration is null
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsLastErrorCodeNull() As Boolean
		Get
			If (curObj("LastErrorCode") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	' Property to represent the last error code associated with the logical device.
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	Description("LastErrorCode captures the last error code reported by the logical devi"&
		"ce."),  _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	Browsable(true)>  _
	Public ReadOnly Property LastErrorCode() As UInteger
		Get
			' A missing value reads as 0. Use IsLastErrorCodeNull to tell it from a real code
			' 0.
			If (curObj("LastErrorCode") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
			Else
				Return CType(curObj("LastErrorCode"),System.UInt32)
			End If
		End Get
	End Property
	
	' Property to represent a string used as an identifier of the object. 
	<Description("The Name property defines the label by which the object is known. When "&
		"subclassed, the Name property can be overridden to be a Key property."),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Browsable(true)>  _
	Public ReadOnly Property Name() As String
		Get
			Return CType(curObj("Name"),String)
		End Get
	End Property
	
	' Property to represent the win32 plug and play device id of the logical device (e.g. *PNP030b).
	<Description("Indicates the Win32 Plug and Play device ID of the logical device.  Ex"&
		"ample: *PNP030b"),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Browsable(true)>  _
	Public ReadOnly Property PNPDeviceID() As String
		Get
			Return CType(curObj("PNPDeviceID"),String)
		End Get
	End Property
	
	' Property list of PowerManagementCapabilities-values, each listed power management capability defines an array index. The MIB indicates indices on [0-7]. Note, however, that
	' 0 (or "Unknown") indicates that although power management features are enabled, it is not known what features are supported. The array values,
	' 0="Unknown", 1="Not Supported" and 2="Disabled", are self-explanatory. The value, 3="Enabled"
	' indicates that the power management features are currently enabled but the exact feature set is unknown or the information is unavailable.
	' "Power Saving Modes Entered Automatically" (4) describes that a device can change its
	' power state based on usage or other criteria.  "Power State Settable" (5) indicates that
	' the SetPowerState method is supported. "Power Cycling Supported" (6) indicates that 
	' the SetPowerState method can be invoked with the PowerState input variable set to 5 (
	' "Power Cycle"). "Timed Power On Supported" (7) indicates that the SetPowerState
	' method can be invoked with the PowerState input variable set to 5 ("Power Cycle") and
	' the Time parameter set to a specific date and time, or interval, for power-on.
	<Browsable(true),  _
	Description("Indicates the specific power-related capabilities of the logical device."&
		" The array values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-exp"&
		"lanatory. The value, 3=""Enabled"" indicates that the power management features are "&
		"currently enabled but the exact feature set is unknown or the information is unav"&
		"ailable. ""Power Saving Modes Entered Automatically"" (4) describes that a device can c"&
		"hange its power state based on usage or other criteria. ""Power State Settable"" (5"&
		") indicates that the SetPowerState method is supported. ""Power Cycling Supported"" "&
		"(6) indicates that the SetPowerState method can be invoked with the PowerState inp"&
		"ut variable set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indicates that"&
		" the SetPowerState method can be invoked with the PowerState input variable set to"&
		" 5 (""Power Cycle"") and the Time parameter set to a specific date and time, or inter"&
		"val, for power-on."),  _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
		Get
			' Elements keep their order. Values outside 0-7 are passed through as undefined
			' enum values rather than rejected.
			Dim arrEnumVals As System.Array = CType(curObj("PowerManagementCapabilities"),System.Array)
			If (arrEnumVals Is Nothing) Then
				Return Nothing
			End If
			Dim count As Integer = 0
			Dim enumVals((arrEnumVals.Length) - 1) As PowerManagementCapabilitiesValues
			While (count < arrEnumVals.Length)
				enumVals(count) = CType(System.Convert.ToInt32(arrEnumVals.GetValue(count)),PowerManagementCapabilitiesValues)
				count = (count + 1)
			End While
			Return enumVals
		End Get
	End Property
	
	' Property to indicate if the powermanagementsupported enumeration is null
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Browsable(false)>  _
	Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
		Get
			If (curObj("PowerManagementSupported") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	' Property to indicate if Device can be power managed - i.e., put into suspend state,
	' etc. Note that this boolean does not indicate that power management features
	' are enabled currently, only that the logical device is capable of power management.
	' If this value is FALSE, then PowerManagementCapabilities may be NULL, or
	' contain one entry = 1 ("Not Supported").
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	Description("Boolean indicating that the Device can be power managed - ie, put into "&
		"a power save state. This boolean does not indicate that power management features"&
		" are currently enabled, or if enabled, what features are supported. Refer to the "&
		"PowerManagementCapabilities array for this information. If this boolean is false, "&
		"the integer value 1, for the string, ""Not Supported"", should be the only entry in "&
		"the PowerManagementCapabilities array."),  _
	TypeConverter(GetType(WMIValueTypeConverter)),  _
	Browsable(true)>  _
	Public ReadOnly Property PowerManagementSupported() As Boolean
		Get
			' A missing value reads as False. Use IsPowerManagementSupportedNull to tell it
			' from a real False.
			If (curObj("PowerManagementSupported") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			Else
				Return CBool(curObj("PowerManagementSupported"))
			End If
		End Get
	End Property
	
	' Property to represent the primary bus type of the motherboard.
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Browsable(true),  _
	 Description("The PrimaryBusType property indicates the primary bus type of the mothe"&
		"rboard."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: PCI")>  _
	Public ReadOnly Property PrimaryBusType() As String
		Get
			Return CType(curObj("PrimaryBusType"),String)
		End Get
	End Property
	
	' Property to represent the revision number of the motherboard.
	<Description("The RevisionNumber property indicates the revision number of the motherb"&
		"oard."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: 00"),  _
	 Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property RevisionNumber() As String
		Get
			Return CType(curObj("RevisionNumber"),String)
		End Get
	End Property
	
	' Property to represent the secondary bus type of the motherboard.
	<Description("The SecondaryBusType property indicates the secondary bus type of the mo"&
		"therboard."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: ISA"),  _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	Browsable(true)>  _
	Public ReadOnly Property SecondaryBusType() As String
		Get
			Return CType(curObj("SecondaryBusType"),String)
		End Get
	End Property
	
	' Property to represent the current status of the object. Various operational and non-operational statuses can be defined.
	' Operational statuses include: "OK", "Degraded", and "Pred Fail" (an element, such as a SMART-enabled hard drive,
	' may function properly but predicts a failure in the near future). Non-operational statuses include: "Error", "Starting",
	' "Stopping", and "Service". The latter can be used when the object is in service, for instance, during resync, hardware replacement, or
	' periodic maintenance. For example, "Service" can apply during mirror-resilvering of a disk, reload of a user's permissions list, or other administrative work. Not all such work is online, but the managed element is neither "OK" nor in one of the other states.
	<Browsable(true),  _
	 Description("The Status property is a string indicating the current status of the ob"&
		"ject. Various operational and non-operational statuses can be defined. Operationa"&
		"l statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an elem"&
		"ent may be functioning properly but predicting a failure in the near future. An e"&
		"xample is a SMART-enabled hard drive. Non-operational statuses can also be specifi"&
		"ed. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"","&
		" could apply during mirror-resilvering of a disk, reload of a user permissions lis"&
		"t, or other administrative work. Not all such work is on-line, yet the managed ele"&
		"ment is neither ""OK"" nor in one of the other states."),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Status() As String
		Get
			Return CType(curObj("Status"),String)
		End Get
	End Property
	
	' Property to indicate if the statusinfo enumeration is null
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsStatusInfoNull() As Boolean
		Get
			If (curObj("StatusInfo") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	' Property to represent additional system status information. (e.g. StatusInfo="Disabled")
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	Browsable(true),  _
	Description("StatusInfo is a string indicating whether the logical device is in an e"&
		"nabled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. "&
		"If this property does not apply to the logical device, the value, 5 (""Not Applica"&
		"ble""), should be used.")>  _
	Public ReadOnly Property StatusInfo() As StatusInfoValues
		Get
			' A missing value reads as 0, which is INVALID_ENUM_VALUE. Use IsStatusInfoNull to
			' tell the two apart.
			If (curObj("StatusInfo") Is Nothing) Then
				Return CType(System.Convert.ToInt32(0),StatusInfoValues)
			Else
				Return CType(System.Convert.ToInt32(curObj("StatusInfo")),StatusInfoValues)
			End If
		End Get
	End Property
	
	' Property to represent the scoping system's creation class name.
	<Browsable(true),  _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	Description("The scoping System's CreationClassName.")>  _
	Public ReadOnly Property SystemCreationClassName() As String
		Get
			Return CType(curObj("SystemCreationClassName"),String)
		End Get
	End Property
	
	' Property to represent the scoping system's name.
	<Browsable(true),  _
	Description("The scoping System's Name."),  _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemName() As String
		Get
			Return CType(curObj("SystemName"),String)
		End Get
	End Property
	
	' Method to compare the class name of WMI class used during the creation of this wrapper class with
	' the passed value.
	' Returns true if the names do match.
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		' A matching class name in the path is accepted without contacting WMI. Otherwise the
		' object is bound and fetched so that its class and ancestors can be checked.
		If ((Not (path) Is Nothing)  _
					AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	' Private method to compare the class name of WMI class used during the creation of this wrapper class with
	' the passed value.
	' Returns true if the names do match.
	Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
		' Accepts the object when its own class, or any class listed in __DERIVATION, matches.
		' Instances of derived classes therefore pass. The comparison ignores case and uses
		' the invariant culture.
		If ((Not (theObj) Is Nothing)  _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
			If (Not (parentClasses) Is Nothing) Then
				Dim count As Integer = 0
				While (count < parentClasses.Length)
					If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
					count = (count + 1)
				End While
			End If
		End If
		Return false
	End Function
	
	' Helper method to determine if an Enum prop is NULL (has no value)
	Private Function ShouldSerializeAvailability() As Boolean
		If (IsAvailabilityNull = false) Then
			Return true
		Else
			Return false
		End If
	End Function
	
	' Helper method to determine if an instance of WMI class should be serialized.
	Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
		If (IsConfigManagerErrorCodeNull = false) Then
			Return true
		Else
			Return false
		End If
	End Function
	
	' Helper method to determine if an instance of WMI class should be serialized.
	Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
		If (IsConfigManagerUserConfigNull = false) Then
			Return true
		Else
			Return false
		End If
	End Function
	
	' Helper method to determine if an instance of WMI class should be serialized.
	Private Function ShouldSerializeErrorCleared() As Boolean
		If (IsErrorClearedNull = false) Then
			Return true
		Else
			Return false
		End If
	End Function
	
	' ToDateTime and ToDmtfDateTime are DateTime handling methods, which are regularly 
	' shipped as part of the generated code for each class.  Currently the CIM DateTime 
	' values are mapped to the DateTime CLS type for Web Services/Remoting compatibility.
	' Two conversion methods are available as shared methods in each of the generated  
	' classes.
	Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
		' Converts a DMTF timestamp to local time. Nothing, a wrong length or an unparsable
		' field throws ArgumentOutOfRangeException.
		Dim initializer As DateTime = DateTime.MinValue
		Dim year As Integer = initializer.Year
		Dim month As Integer = initializer.Month
		Dim day As Integer = initializer.Day
		Dim hour As Integer = initializer.Hour
		Dim minute As Integer = initializer.Minute
		Dim second As Integer = initializer.Second
		Dim ticks As Long = 0
		Dim strDateTime As String = dmtfDate
		Dim tempString As String = String.Empty
		'
		'	Verify we've got a valid string value
		'
		If (strDateTime Is Nothing) Then
			Throw New ArgumentOutOfRangeException
		End If
		'
		'	Verify the string value conforms to the DTMF standard
		If (strDateTime.Length = 0) Then
			Throw New ArgumentOutOfRangeException
		End If
		' A DMTF timestamp is exactly 25 characters, yyyymmddHHMMSS.mmmmmmsUUU. Any other
		' length is rejected before a field is read.
		If (strDateTime.Length <> 25) Then
			Throw New ArgumentOutOfRangeException
		End If
		Try 
			' A field made only of asterisks is a wildcard and keeps the matching part of
			' DateTime.MinValue: year 1, month 1, day 1, and zero for the time parts. A field
			' with a leading minus still parses, so negative results are rejected further
			' down.
			tempString = strDateTime.Substring(0, 4)
			If (String.CompareOrdinal("****", tempString) <> 0) Then
				year = Int32.Parse(tempString)
			End If
			tempString = strDateTime.Substring(4, 2)
			If (String.CompareOrdinal("**", tempString) <> 0) Then
				month = Int32.Parse(tempString)
			End If
			tempString = strDateTime.Substring(6, 2)
			If (String.CompareOrdinal("**", tempString) <> 0) Then
				day = Int32.Parse(tempString)
			End If
			tempString = strDateTime.Substring(8, 2)
			If (String.CompareOrdinal("**", tempString) <> 0) Then
				hour = Int32.Parse(tempString)
			End If
			tempString = strDateTime.Substring(10, 2)
			If (String.CompareOrdinal("**", tempString) <> 0) Then
				minute = Int32.Parse(tempString)
			End If
			tempString = strDateTime.Substring(12, 2)
			If (String.CompareOrdinal("**", tempString) <> 0) Then
				second = Int32.Parse(tempString)
			End If
			' Characters 15-20 hold microseconds, and one microsecond is 10 ticks. "123456"
			' becomes 1,234,560 ticks, or 0.123456 seconds. Character 14, the dot, is never
			' read.
			tempString = strDateTime.Substring(15, 6)
			If (String.CompareOrdinal("******", tempString) <> 0) Then
				ticks = (Int64.Parse(tempString) * (TimeSpan.TicksPerMillisecond / 1000))
			End If
			If ((((((((year < 0)  _
							OrElse (month < 0))  _
							OrElse (day < 0))  _
							OrElse (hour < 0))  _
							OrElse (minute < 0))  _
							OrElse (minute < 0))  _
							OrElse (second < 0))  _
							OrElse (ticks < 0)) Then
				Throw New ArgumentOutOfRangeException
			End If
		Catch e As Exception
			Throw New ArgumentOutOfRangeException
		End Try
		' Fields that parse but fall outside the calendar, such as month 13 or day 31 in a
		' 30-day month, throw from this constructor, outside the Try above.
		Dim dateVal As DateTime = New DateTime(year, month, day, hour, minute, second, 0)
		dateVal = dateVal.AddTicks(ticks)
		' The local offset is looked up for the parsed wall time, not for the adjusted result.
		Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dateVal)
		Dim UTCOffset As Int64 = tickOffset.Ticks / TimeSpan.TicksPerMinute
		Dim dmtfOffset As Integer = 0
		Dim OffsetToBeAdjusted As Int64 = 0
		' The offset sits in characters 21-24 as a signed minute count, such as "+060" or
		' "-300". When characters 22-24 are "***" no offset is applied and the parsed wall
		' time is returned unchanged.
		tempString = strDateTime.Substring(22, 3)
		If (String.CompareOrdinal(tempString, "***") <> 0) Then
			tempString = strDateTime.Substring(21, 4)
			Try 
				dmtfOffset = Int32.Parse(tempString)
			Catch e As Exception
				Throw New ArgumentOutOfRangeException
			End Try
			' The result is shifted from the string's offset to this machine's local offset by
			' (local offset − string offset) minutes. Example: a string offset of +060 on a
			' machine at −300 adds −300 − 60 = −360 minutes, so 14:00 in the string becomes
			' 08:00 local.
			OffsetToBeAdjusted = UTCOffset - dmtfOffset
			dateVal = dateVal.AddMinutes(OffsetToBeAdjusted)
		End If
		Return dateVal
	End Function
	
	' Helper method to convert a DateTime value to a DMTF Timestamp.
	Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
		Dim utcString As String = String.Empty
		Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
		Dim UTCOffset As Int64 = tickOffset.Ticks / TimeSpan.TicksPerMinute
		' The offset field holds only three digits, so an offset beyond 999 minutes cannot be
		' written. In that case the date is converted to UTC and marked +000 instead.
		If (Math.Abs(UTCOffset) > 999) Then
			[date] = [date].ToUniversalTime
			utcString = "+000"
		Else
			If (tickOffset.Ticks >= 0) Then
				utcString = String.Concat("+", (tickOffset.Ticks / TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c))
			Else
				' The minus sign is stripped before padding and written back in front, so −60
				' becomes "-060" rather than "0-60".
				Dim strTemp As String = UTCOffset.ToString
				utcString = String.Concat("-", strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c))
			End If
		End If
		' The layout is a four-digit year, then month, day, hour, minute and second as two
		' digits each, a dot, six microsecond digits and the signed offset. A local time of
		' 14:07:09.25 at +060 ends in "140709.250000+060".
		Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, "0"c)
		dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, "0"c))
		dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, "0"c))
		dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, "0"c))
		dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, "0"c))
		dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, "0"c))
		dmtfDateTime = (dmtfDateTime + ".")
		Dim initialDateTime As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
		' Ticks past the whole second are divided by 10 to give microseconds, so 0.25 seconds
		' (2,500,000 ticks) is written as "250000". The integer division drops any remainder
		' finer than a microsecond.
		Dim microsec As Int64 = ((([date].Ticks - initialDateTime.Ticks) * 1000) \ TimeSpan.TicksPerMillisecond)
		Dim strMicrosec As String = microsec.ToString
		' Keeps the field six characters wide, so the timestamp stays at the 25 characters
		' ToDateTime requires.
		If (strMicrosec.Length > 6) Then
			strMicrosec = strMicrosec.Substring(0, 6)
		End If
		dmtfDateTime = (dmtfDateTime + strMicrosec.PadLeft(6, "0"c))
		dmtfDateTime = (dmtfDateTime + utcString)
		Return dmtfDateTime
	End Function
	
	' Helper method to determine if an instance of WMI class should be serialized.
	Private Function ShouldSerializeInstallDate() As Boolean
		If (IsInstallDateNull = false) Then
			Return true
		Else
			Return false
		End If
	End Function
	
	' Helper method to determine if an instance of WMI class should be serialized.
	Private Function ShouldSerializeLastErrorCode() As Boolean
		If (IsLastErrorCodeNull = false) Then
			Return true
		Else
			Return false
		End If
	End Function
	
	' Helper method to determine if an instance of WMI class should be serialized.
	Private Function ShouldSerializePowerManagementSupported() As Boolean
		If (IsPowerManagementSupportedNull = false) Then
			Return true
		Else
			Return false
		End If
	End Function
	
	' Helper method to determine if an instance of WMI class should be serialized.
	Private Function ShouldSerializeStatusInfo() As Boolean
		If (IsStatusInfoNull = false) Then
			Return true
		Else
			Return false
		End If
	End Function
	
	' Method to explicitly commit the bound WMI object (if it is not already 
	' committed, and persist the changes to the underlying managed object.
	' Note that this method is available only to the consumer of this class
	' if the object is instantiated with a non-null valued ManagementPath, 
	' or if the consumer manually sets the Path property with the path of
	' and existing WMI object.
	<Browsable(true)>  _
	Public Sub CommitObject()
		' Put writes the current values back through WMI. For an embedded object this does
		' nothing.
		If (isEmbedded = false) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	Private Shared Function ConstructPath(ByVal keyDeviceID As String) As String
		Dim strPath As String = "root\CimV2:Win32_MotherboardDevice"
		' The key is placed between double quotes, with backslashes and quotes escaped.
		' "Motherboard" gives root\CimV2:Win32_MotherboardDevice.DeviceID="Motherboard".
		strPath = String.Concat(strPath, String.Concat(".DeviceID=", String.Concat("""", String.Concat(keyDeviceID.Replace("\", "\\").Replace("""", "\"""), """"))))
		Return strPath
	End Function
	
	' Static method to obtain WMI objects.
	Public Shared Function GetInstances() As MotherboardDeviceCollection
		Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function
	
	' Overloaded static method to obtain WMI objects based on condition passed in the query.
	Public Shared Function GetInstances(ByVal condition As String) As MotherboardDeviceCollection
		Return GetInstances(Nothing, condition, Nothing)
	End Function
	
	' Overloaded static method to obtain WMI objects based on selected properties.
	Public Shared Function GetInstances(ByVal selectedProperties() As String) As MotherboardDeviceCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	' Overloaded static method to obtain WMI objects based on condition and selected properties in the Query.
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As MotherboardDeviceCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	' Overloaded static method to obtain WMI objects using user-provided ManagementScope.
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As MotherboardDeviceCollection
		' An explicit scope wins, then StaticScope, then a new scope on root\CimV2.
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As ManagementPath = New ManagementPath()
		pathObj.ClassName = "Win32_MotherboardDevice"
		pathObj.NamespacePath = "root\CimV2"
		Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
		' EnsureLocatable makes each returned object carry its path, so every wrapper gets a
		' usable Path. Options supplied by the caller are used unchanged.
		If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions()
			enumOptions.EnsureLocatable = true
		End If
		Return New MotherboardDeviceCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	' Overloaded static method to obtain WMI objects based in condition using user-provided ManagementScope.
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As MotherboardDeviceCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	' Overloaded static method to obtain WMI objects based on selected properties using user-provided ManagementScope.
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As MotherboardDeviceCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	' Overloaded static method to obtain WMI objects based on condition and selected properties using user-provided ManagementScope.
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As MotherboardDeviceCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' A Nothing condition selects every instance, and Nothing properties select all
		' properties. Properties left out of the selection are absent from the returned
		' objects. These options always set EnsureLocatable.
		Dim objectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_MotherboardDevice", condition, selectedProperties))
		Dim enumOptions As EnumerationOptions = New EnumerationOptions()
		enumOptions.EnsureLocatable = true
		objectSearcher.Options = enumOptions
		Return New MotherboardDeviceCollection(objectSearcher.Get)
	End Function
	
	' Constructor method to create a new WMI object.
	<Browsable(true)>  _
	Public Shared Function CreateInstance() As MotherboardDevice
		' The constructors pass a Nothing scope to ManagementObject; this method differs and
		' honours StaticScope.
		Dim mgmtScope As ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope()
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
		' ManagementClass.CreateInstance returns a ManagementObject, so the live-object
		' constructor is chosen and the wrapper is not embedded. Nothing is written to WMI
		' until CommitObject.
		Return New MotherboardDevice(tmpMgmtClass.CreateInstance)
	End Function
	
	' Method to delete an instance of an existing WMI object.
	<Browsable(true)>  _
	Public Sub Delete()
		PrivateLateBoundObject.Delete
	End Sub
	
	' Collection of MotherboardDevice instances, enumerable with For Each.
	Public Class MotherboardDeviceCollection
		Implements System.Collections.ICollection
		
		Private ObjectCollection As System.Management.ManagementObjectCollection
		
		' Initializes a new collection. Need a constructor public since it is created 
		' in the static methods.
		Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
			ObjectCollection = objCollection
		End Sub
		
		Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
			Get
				Return ObjectCollection.Count
			End Get
		End Property
		
		Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
			Get
				Return ObjectCollection.IsSynchronized
			End Get
		End Property
		
		Public ReadOnly Property SyncRoot() As System.Object Implements System.Collections.ICollection.SyncRoot
			Get
				' Returns the collection wrapper itself, not the sync root of the inner
				' ManagementObjectCollection.
				Return Me
			End Get
		End Property
		
		''' <summary>
		''' Elements are first written as ManagementObject values and then replaced by wrappers,
		''' so the target array must accept both types, for example an Object array.
		''' </summary>
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			ObjectCollection.CopyTo(array, index)
			Dim i As Integer = index
			While (i < (index + ObjectCollection.Count))
				array.SetValue(New MotherboardDevice(CType(array.GetValue(i),System.Management.ManagementObject)), i)
				i = (i + 1)
			End While
		End Sub
		
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			Return New MotherboardDeviceEnumerator(ObjectCollection.GetEnumerator)
		End Function
		
		Public Class MotherboardDeviceEnumerator
			Implements System.Collections.IEnumerator
			
			Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
			
			' Need a constructor public since it is created in its parent's 
			' GetEnumerator().
			Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
				ObjectEnumerator = objEnum
			End Sub
			
			''' <summary>
			''' A new wrapper is built on every read of Current, so two reads at the same
			''' position give different instances over one object.
			''' </summary>
			Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
				Get
					Return New MotherboardDevice(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
				End Get
			End Property
			
			Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
				Return ObjectEnumerator.MoveNext
			End Function
			
			Public Sub Reset() Implements System.Collections.IEnumerator.Reset
				ObjectEnumerator.Reset
			End Sub
		End Class
	End Class
	
	' TypeConverter to handle null values for ValueType properties
	' Also, ValueType properties can not be serialized when they are null and this 
	' should prevent resource files from being serialized
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		Private baseConverter As TypeConverter
		
		''' <summary>
		''' The component model passes the attributed property's type to this constructor, so
		''' every conversion defers to that type's own converter.
		''' </summary>
		Public Sub New(ByVal baseType As Type)
			Me.baseConverter = TypeDescriptor.GetConverter(baseType)
		End Sub
		
		Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
			Return baseConverter.CanConvertFrom(context, srcType)
		End Function
		
		Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
			Return baseConverter.CanConvertTo(context, destinationType)
		End Function
		
		Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
			Return baseConverter.ConvertFrom(context, culture, value)
		End Function
		
		Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
			Return baseConverter.CreateInstance(context, dictionary)
		End Function
		
		Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetCreateInstanceSupported(context)
		End Function
		
		Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
			Return baseConverter.GetProperties(context, value, attributeVar)
		End Function
		
		Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetPropertiesSupported(context)
		End Function
		
		Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
			Return baseConverter.GetStandardValues(context)
		End Function
		
		Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesExclusive(context)
		End Function
		
		Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesSupported(context)
		End Function
		
		Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
			If (Not (context) Is Nothing) Then
				' ShouldSerializeValue finds the private ShouldSerialize methods by name. When
				' WMI has no value, the grid therefore shows an empty string instead of the 0
				' or False the getter returns.
				If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
					Return ""
				End If
			End If
			Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	' Class implementing ManagementSystemProperties; which holds the WMI system properties.
	<TypeConverter(GetType(ExpandableObjectConverter))>  _
	Public Class ManagementSystemProperties
		
		''' <summary>
		''' The same object the outer wrapper reads, so values are read live rather than
		''' captured at construction.
		''' </summary>
		Private PrivateLateBoundObject As System.Management.ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
			MyBase.New
			PrivateLateBoundObject = ManagedObject
		End Sub
		
		<Browsable(true)>  _
		Public ReadOnly Property GENUS() As Integer
			Get
				Return CType(PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property [CLASS]() As String
			Get
				Return CType(PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property SUPERCLASS() As String
			Get
				Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property DYNASTY() As String
			Get
				Return CType(PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property RELPATH() As String
			Get
				Return CType(PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property DERIVATION() As String()
			Get
				Return CType(PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property SERVER() As String
			Get
				Return CType(PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property PATH() As String
			Get
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
	
	' Enum AvailabilityValues, which represents the status and availability of the device.
	Public Enum AvailabilityValues
		
		''' <summary>
		''' Value 0, which Availability returns when WMI has no value.
		''' </summary>
		INVALID_ENUM_VALUE
		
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
	End Enum
	
	' Enum ConfigManagerErrorCodeValues, which represents the windows configuration manager error code of the managed object.
	Public Enum ConfigManagerErrorCodeValues As Long
		
		''' <summary>
		''' Also the value ConfigManagerErrorCode returns when WMI has no value.
		''' </summary>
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
	
	' Enum PowerManagementCapabilitiesValues, which represents the power-related capabilities of the logical device.
	Public Enum PowerManagementCapabilitiesValues
		
		''' <summary>
		''' Here 0 is a real capability value, "Unknown", not a marker for a missing value.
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
	
	' Enum StatusInfoValues, which represents the state of the logical device.
	Public Enum StatusInfoValues
		
		''' <summary>
		''' Value 0, which StatusInfo returns when WMI has no value.
		''' </summary>
		INVALID_ENUM_VALUE
		
		Other = 1
		
		Unknown = 2
		
		Enabled = 3
		
		Disabled = 4
		
		Not_Applicable = 5
	End Enum
	
	' Method to invoke the Reset wmi method.
	Public Function Reset() As UInteger
		' The embedded case returns 0 without calling WMI, which cannot be told apart from a 0
		' returned by the method itself.
		If (isEmbedded = false) Then
			Dim inParams As ManagementBaseObject = Nothing
			' Reset takes no input parameters, so Nothing is passed.
			Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Reset", inParams, Nothing)
			Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
		Else
			Return System.Convert.ToUInt32(0)
		End If
	End Function
	
	' Method to invoke the SetPowerState wmi method.
	Public Function SetPowerState(ByVal PowerState As UShort, ByVal Time As DateTime) As UInteger
		If (isEmbedded = false) Then
			Dim inParams As ManagementBaseObject = Nothing
			inParams = PrivateLateBoundObject.GetMethodParameters("SetPowerState")
			inParams("PowerState") = PowerState
			' Time is sent as a DMTF string carrying this machine's UTC offset at that moment.
			inParams("Time") = ToDmtfDateTime(Time)
			Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)
			Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
		Else
			Return System.Convert.ToUInt32(0)
		End If
	End Function
End Class
