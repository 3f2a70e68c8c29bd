' Wraps one WMI Win32_PortableBattery instance from the root\CimV2 namespace in a ComponentModel
' component. Its typed, read-only properties look up the matching WMI property by name on one
' current object. That object is either a live ManagementObject bound through a path, key or
' scope, or a caller-supplied ManagementBaseObject marked as embedded, in which case scope, path,
' commit and method calls are skipped. Missing numeric, boolean, enumeration and date values read
' as zero, False, 0 or MinValue, while paired Is...Null properties, private ShouldSerialize
' methods and WMIValueTypeConverter together let a property grid show those as blank. Shared
' GetInstances and CreateInstance take a scope from an argument, then StaticScope, then a fresh
' root\CimV2 scope, and ToDateTime and ToDmtfDateTime translate between DateTime and the
' 25-character DMTF strings used for InstallDate and SetPowerState.
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

Public Class PortableBattery
    Inherits System.ComponentModel.Component
	
	''' <summary>
	''' Wrapper over the same object that exposes its double-underscore system properties; every
	''' constructor creates it, from either the live object or the embedded one.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	''' <summary>
	''' Live instance used for Scope, Path, Put, Delete and WMI method calls; only the path-based
	''' and ManagementObject constructors assign it, and it stays Nothing when the wrapper is
	''' embedded.
	''' </summary>
	Private PrivateLateBoundObject As ManagementObject
	Private AutoCommitProp As Boolean = True
	''' <summary>
	''' Set only by the ManagementBaseObject constructor, which also points curObj at it.
	''' </summary>
	Private embeddedObj As ManagementBaseObject
	''' <summary>
	''' The object that the typed WMI property getters and ManagementClassName read from; it refers
	''' either to PrivateLateBoundObject or to embeddedObj, so it must be assigned before any of
	''' those getters run.
	''' </summary>
	Private curObj As ManagementBaseObject
	''' <summary>
	''' True only after the ManagementBaseObject constructor; Scope, Path, CommitObject, Reset and
	''' SetPowerState test it before touching PrivateLateBoundObject.
	''' </summary>
	Private isEmbedded As Boolean = false
	''' <summary>
	''' Namespace that CreateInstance connects to when StaticScope has not been set.
	''' </summary>
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	''' <summary>
	''' Class name used by CreateInstance and as the fallback result of ManagementClassName, which
	''' every class check compares against.
	''' </summary>
	Private Shared CreatedClassName As String = "Win32_PortableBattery"
	
	''' <summary>
	''' Shared by all instances and by the shared factory methods; when it is not Nothing it
	''' replaces the default root\CimV2 scope in GetInstances and CreateInstance whenever no scope
	''' argument is passed.
	''' </summary>
	Private Shared statMgmtScope As ManagementScope = Nothing	

	Public Sub New()
		' With no path the class check is skipped and the ManagementObject is created without
		' being tied to any instance.
		Me.New(Nothing, Nothing, Nothing)
	End Sub
	
	Public Sub New(ByVal keyDeviceID As String)
		' ConstructPath turns the key into a full root\CimV2 object path; the scope is Nothing, so
		' the default connection of ManagementObject applies.
		Me.New(Nothing, New ManagementPath(ConstructPath(keyDeviceID)), Nothing)
	End Sub
	
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyDeviceID As String)
		' Same key path as the single-key constructor, resolved against the supplied scope, which
		' the class check also uses.
		Me.New(mgmtScope, New ManagementPath(ConstructPath(keyDeviceID)), Nothing)
	End Sub
	
	Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		' Forwards with a Nothing scope, so the namespace written in the path and the default
		' connection decide where the object is read.
		Me.New(Nothing, path, getOptions)
	End Sub

	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
		' Forwards with Nothing options, leaving ManagementObject to use its default get options.
		Me.New(mgmtScope, path, Nothing)
	End Sub

	Public Sub New(ByVal path As ManagementPath)
		Me.New(Nothing, path, Nothing)
	End Sub
	
	''' <summary>
	''' Every path-based overload above ends here, so its class check and object setup apply to all
	''' of them.
	''' </summary>
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		MyBase.New()
		' The class check runs before curObj is assigned, so ManagementClassName still returns
		' Win32_PortableBattery at this point; a Nothing path skips the check entirely.
		If Not (path Is Nothing) Then
			' A path naming another class is not rejected at once: CheckIfProperClass then loads
			' that object and accepts it if Win32_PortableBattery appears in its __DERIVATION
			' list.
			If CheckIfProperClass(mgmtScope, path, getOptions) <> True Then
				Throw New ArgumentException("Class name does not match.")
			End If
		End If
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		' From here property reads go to the live object, the same one PrivateSystemProperties
		' wraps.
		curObj = PrivateLateBoundObject
	End Sub
	
	Public Sub New(ByVal theObject As ManagementObject)
		MyBase.New()
		' Accepted when __CLASS equals Win32_PortableBattery or __DERIVATION names it, ignoring
		' case, so instances of derived classes are wrapped too.
		If CheckIfProperClass(theObject) = True Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub

	''' <summary>
	''' VB overload resolution picks the ManagementObject constructor for an argument statically
	''' typed as ManagementObject, so this one handles objects typed only as ManagementBaseObject,
	''' such as embedded objects or method results.
	''' </summary>
	Public Sub New(ByVal theObject As ManagementBaseObject)
		MyBase.New()
		If CheckIfProperClass(theObject) = True Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			' From here the wrapper never contacts WMI through its own members: Scope and Path
			' read Nothing, their setters do nothing, and CommitObject, Reset and SetPowerState
			' return at once.
			isEmbedded = True
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub

	<BrowsableAttribute(true)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			' Constant, unlike ManagementClassName, which can reflect the wrapped object's actual
			' class.
			Return "root\CimV2"
		End Get
	End Property

	<BrowsableAttribute(true)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Starting from the fallback means a Nothing curObj during construction, or a missing
			' or empty __CLASS, still yields Win32_PortableBattery.
			Dim strRet As String = CreatedClassName
			If Not curObj Is Nothing Then
				If Not curObj.ClassPath Is Nothing Then
					' For a wrapped instance of a derived class this is the derived class name, so
					' later class checks such as the Path setter compare against that name
					' instead.
					strRet = CType(curObj("__CLASS"), String)
					If strRet Is Nothing OrElse strRet = String.Empty Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property

	<BrowsableAttribute(true)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			' Built once in a constructor; it reads the same object as the typed properties, so it
			' sees later changes to it.
			Return PrivateSystemProperties
		End Get
	End Property
	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			' Returns the underlying reference itself; values a caller changes on it are what the
			' typed getters then read and what CommitObject writes.
			Return curObj
		End Get
	End Property


	<BrowsableAttribute(true)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Property Scope() As ManagementScope
		Get
			' An embedded object has no scope of its own here, so Nothing is returned and
			' assignments are dropped.
			If Not isEmbedded Then
				Return PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set
			If Not isEmbedded Then
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
				AutoCommitProp = value
		End Set
	End Property

	<BrowsableAttribute(true)> _
	Public Property Path() As ManagementPath
		Get
			' An embedded object reports no path.
			If Not isEmbedded Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			If Not isEmbedded Then
				' The new path is checked with Nothing scope and options, so when its class name
				' differs the check loads the object through the default connection before
				' accepting it; an embedded wrapper ignores the value without any check.
				If CheckIfProperClass(Nothing, value, Nothing) <> True Then
					Throw New ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	<BrowsableAttribute(true)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Shared Property StaticScope() As ManagementScope
		Get
			' Backs a shared field, so setting it changes the scope of all later GetInstances and
			' CreateInstance calls, not just one instance.
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = Value
		End Set
	End Property
	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsAvailabilityNull() As Boolean
		Get
				' True when WMI holds no value for the property; callers need it because the typed
				' Availability getter maps that case to 0.
				If curObj("Availability") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	''' <summary>
	''' Member values equal the raw integers stored in WMI, because the getter casts the number
	''' directly; renaming a member is harmless but changing its value is not.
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
		' I don't know what to do with null values. Set the default to 0
		INVALID_ENUM_VALUE = 0
	End Enum

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DescriptionAttribute("The availability and status of the device.  For example, the Availability property indicates that the device is running and has full power (value=3), or is in a warning (4), test (5), degraded (10) or power save state (values 13-15 and 17). Regarding the power saving states, these are defined as follows: Value 13 (""Power Save - Unknown"") indicates that the device is known to be in a power save mode, but its exact status in this mode is unknown; 14 (""Power Save - Low Power Mode"") indicates that the device is in a power save state but still functioning, and may exhibit degraded performance; 15 (""Power Save - Standby"") describes that the device is not functioning but could be brought to full power 'quickly'; and value 17 (""Power Save - Warning"") indicates that the device is in a warning state, though also in a power save mode."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Availability() As AvailabilityValues
		Get
				' A missing value becomes 0, which is INVALID_ENUM_VALUE.
				If curObj("Availability") Is Nothing Then
					Return CType(Convert.ToInt32(0),AvailabilityValues)
				Else
					' The raw value goes through Int32 and is cast without validation: a stored 3
					' reads as Running_Full_Power, while an unlisted number such as 99 comes back
					' as 99 typed as AvailabilityValues.
					Return CType(Convert.ToInt32(curObj("Availability")),AvailabilityValues)
				End If
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsBatteryStatusNull() As Boolean
		Get
				' Separates a missing BatteryStatus from the 0 its getter returns in that case.
				If curObj("BatteryStatus") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	''' <summary>
	''' 10 is just another named member here; the getter gives it no special handling.
	''' </summary>
	Public Enum BatteryStatusValues
		Other = 1
		Unknown = 2
		Fully_Charged = 3
		Low = 4
		Critical = 5
		Charging = 6
		Charging_and_High = 7
		Charging_and_Low = 8
		Charging_and_Critical = 9
		Undefined = 10
		Partially_Charged = 11
		' I don't know what to do with null values. Set the default to 0
		INVALID_ENUM_VALUE = 0
	End Enum

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DescriptionAttribute("Description of the battery's charge status. Values such as ""Fully Charged"" (value=3) or ""Partially Charged"" (11) can be specified. The value, 10, is not valid in the CIM Schema since in DMI it represents that no battery is installed. In this case, this object should not be instantiated."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property BatteryStatus() As BatteryStatusValues
		Get
				' A stored 11 reads as Partially_Charged; a missing value reads as
				' INVALID_ENUM_VALUE (0).
				If curObj("BatteryStatus") Is Nothing Then
					Return CType(Convert.ToInt32(0),BatteryStatusValues)
				Else
					Return CType(Convert.ToInt32(curObj("BatteryStatus")),BatteryStatusValues)
				End If
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsCapacityMultiplierNull() As Boolean
		Get
				If curObj("CapacityMultiplier") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DescriptionAttribute("The CapacityMultiplier property contains the multiplication factor of the Design Capacity value to ensure that the milliwatt hour value does not overflow for Smart Battery Data Specification (SBDS) implementations."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property CapacityMultiplier() As UInt16
		Get
				' A missing value reads as 0, the same as a stored 0, so IsCapacityMultiplierNull
				' is the only way to tell them apart.
				If curObj("CapacityMultiplier") Is Nothing Then
					Return Convert.ToUInt16(0)
				Else
					Return CType(curObj("CapacityMultiplier"), UInt16)
				End If
		End Get
	End Property

	<BrowsableAttribute(true), _
	DescriptionAttribute("The Caption property is a short textual description (one-line string) of the object."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Caption() As String
		Get
				' String properties have no Is...Null companion and no ShouldSerialize method; a
				' missing value simply reads as Nothing.
				Return CType(curObj("Caption"),String)
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsChemistryNull() As Boolean
		Get
				If curObj("Chemistry") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	Public Enum ChemistryValues
		Other = 1
		Unknown = 2
		Lead_Acid = 3
		Nickel_Cadmium = 4
		Nickel_Metal_Hydride = 5
		Lithium_ion = 6
		Zinc_air = 7
		Lithium_Polymer = 8
		' I don't know what to do with null values. Set the default to 0
		INVALID_ENUM_VALUE = 0
	End Enum

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DescriptionAttribute("An enumeration that describes the battery's chemistry."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Chemistry() As ChemistryValues
		Get
				' A stored 6 reads as Lithium_ion; a missing value reads as INVALID_ENUM_VALUE.
				If curObj("Chemistry") Is Nothing Then
					Return CType(Convert.ToInt32(0),ChemistryValues)
				Else
					Return CType(Convert.ToInt32(curObj("Chemistry")),ChemistryValues)
				End If
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
		Get
				If curObj("ConfigManagerErrorCode") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	''' <summary>
	''' Backed by Long, so the getter converts through Int64. Each number is assigned explicitly,
	''' which is why 20 may precede 19 in the list and why the identical texts for 25 and 26 need
	''' distinct member names.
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

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
	DescriptionAttribute("Indicates the Win32 Configuration Manager error code.  The following values may be returned: " + vbLf +"0	This device is working properly. " + vbLf +"1	This device is not configured correctly. " + vbLf +"2	Windows cannot load the driver for this device. " + vbLf +"3	The driver for this device might be corrupted, or your system may be running low on memory or other resources. " + vbLf +"4	This device is not working properly. One of its drivers or your registry might be corrupted. " + vbLf +"5	The driver for this device needs a resource that Windows cannot manage. " + vbLf +"6	The boot configuration for this device conflicts with other devices. " + vbLf +"7	Cannot filter. " + vbLf +"8	The driver loader for the device is missing. " + vbLf +"9	This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. " + vbLf +"10	This device cannot start. " + vbLf +"11	This device failed. " + vbLf +"12	This device cannot find enough free resources that it can use. " + vbLf +"13	Windows cannot verify this device's resources. " + vbLf +"14	This device cannot work properly until you restart your computer. " + vbLf +"15	This device is not working properly because there is probably a re-enumeration problem. " + vbLf +"16	Windows cannot identify all the resources this device uses. " + vbLf +"17	This device is asking for an unknown resource type. " + vbLf +"18	Reinstall the drivers for this device. " + vbLf +"19	Your registry might be corrupted. " + vbLf +"20	Failure using the VxD loader. " + vbLf +"21	System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. " + vbLf +"22	This device is disabled. " + vbLf +"23	System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. " + vbLf +"24	This device is not present, is not working properly, or does not have all its drivers installed. " + vbLf +"25	Windows is still setting up this device. " + vbLf +"26	Windows is still setting up this device. " + vbLf +"27	This device does not have valid log configuration. " + vbLf +"28	The drivers for this device are not installed. " + vbLf +"29	This device is disabled because the firmware of the device did not give it the required resources. " + vbLf +"30	This device is using an Interrupt Request (IRQ) resource that another device is using. " + vbLf +"31	This device is not working properly because Windows cannot load the drivers required for this device.")> _
	Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
		Get
				If curObj("ConfigManagerErrorCode") Is Nothing Then
					' A missing value becomes 0, which in this enum is
					' This_device_is_working_properly_, so only IsConfigManagerErrorCodeNull
					' separates a missing code from a healthy device.
					Return CType(Convert.ToInt64(0),ConfigManagerErrorCodeValues)
				Else
					Return CType(Convert.ToInt64(curObj("ConfigManagerErrorCode")),ConfigManagerErrorCodeValues)
				End If
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
		Get
				If curObj("ConfigManagerUserConfig") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DescriptionAttribute("Indicates whether the device is using a user-defined configuration."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ConfigManagerUserConfig() As Boolean
		Get
				If curObj("ConfigManagerUserConfig") Is Nothing Then
					' Convert.ToBoolean(0) is False, so a missing value and a stored False read
					' the same.
					Return Convert.ToBoolean(0)
				Else
					Return CType(curObj("ConfigManagerUserConfig"),Boolean)
				End If
		End Get
	End Property

	<BrowsableAttribute(true), _
	DescriptionAttribute("CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property CreationClassName() As String
		Get
				Return CType(curObj("CreationClassName"),String)
		End Get
	End Property

	<BrowsableAttribute(true), _
	DescriptionAttribute("The Description property provides a textual description of the object. "), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Description() As String
		Get
				Return CType(curObj("Description"),String)
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsDesignCapacityNull() As Boolean
		Get
				If curObj("DesignCapacity") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DescriptionAttribute("The design capacity of the battery in Milliwatt-Hours. If this property is not supported, enter 0."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DesignCapacity() As UInt32
		Get
				' A missing value reads as 0, which its description also uses for "not supported";
				' IsDesignCapacityNull tells the two cases apart.
				If curObj("DesignCapacity") Is Nothing Then
					Return Convert.ToUInt32(0)
				Else
					Return CType(curObj("DesignCapacity"), UInt32)
				End If
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsDesignVoltageNull() As Boolean
		Get
				If curObj("DesignVoltage") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DescriptionAttribute("The design voltage of the battery in Millivolts. If this attribute is not supported, enter 0."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DesignVoltage() As UInt64
		Get
				' Returned as UInt64, wider than the other numeric properties of this class; a
				' missing value reads as 0.
				If curObj("DesignVoltage") Is Nothing Then
					Return Convert.ToUInt64(0)
				Else
					Return CType(curObj("DesignVoltage"), UInt64)
				End If
		End Get
	End Property

	<BrowsableAttribute(true), _
	DescriptionAttribute("The DeviceID property contains a string identifying the portable battery." + vbLf +"Example: Portable Battery"), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DeviceID() As String
		Get
				' DeviceID is the only key ConstructPath writes into an object path, so the
				' string-key constructors identify the instance by this value.
				Return CType(curObj("DeviceID"),String)
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsErrorClearedNull() As Boolean
		Get
				If curObj("ErrorCleared") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DescriptionAttribute("ErrorCleared is a boolean property indicating that the error reported in LastErrorCode property is now cleared."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ErrorCleared() As Boolean
		Get
				' Same False default as ConfigManagerUserConfig; check IsErrorClearedNull before
				' trusting a False.
				If curObj("ErrorCleared") Is Nothing Then
					Return Convert.ToBoolean(0)
				Else
					Return CType(curObj("ErrorCleared"),Boolean)
				End If
		End Get
	End Property

	<BrowsableAttribute(true), _
	DescriptionAttribute("ErrorDescription is a free-form string supplying more information about the error recorded in LastErrorCode property, and information on any corrective actions that may be taken."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ErrorDescription() As String
		Get
				Return CType(curObj("ErrorDescription"),String)
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsEstimatedChargeRemainingNull() As Boolean
		Get
				If curObj("EstimatedChargeRemaining") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DescriptionAttribute("An estimate of the percentage of full charge remaining."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property EstimatedChargeRemaining() As UInt16
		Get
				' A percentage, so 0 can be a real empty battery or a missing value;
				' IsEstimatedChargeRemainingNull decides.
				If curObj("EstimatedChargeRemaining") Is Nothing Then
					Return Convert.ToUInt16(0)
				Else
					Return CType(curObj("EstimatedChargeRemaining"), UInt16)
				End If
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsEstimatedRunTimeNull() As Boolean
		Get
				If curObj("EstimatedRunTime") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DescriptionAttribute("EstimatedRunTime is an estimate in minutes of the time to battery charge depletion under the present load conditions if the utility power is off, or lost and remains off, or a Laptop is disconnected from a power source."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property EstimatedRunTime() As UInt32
		Get
				' Minutes; a missing value reads as 0, as does a real estimate of zero.
				If curObj("EstimatedRunTime") Is Nothing Then
					Return Convert.ToUInt32(0)
				Else
					Return CType(curObj("EstimatedRunTime"), UInt32)
				End If
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsExpectedLifeNull() As Boolean
		Get
				If curObj("ExpectedLife") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DescriptionAttribute("Indicates the battery's expected lifetime in minutes, assuming that the battery is fully charged. This property represents the total expected life of the battery, not its current remaining life, which is indicated by the EstimatedRunTime property. "), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ExpectedLife() As UInt32
		Get
				If curObj("ExpectedLife") Is Nothing Then
					Return Convert.ToUInt32(0)
				Else
					Return CType(curObj("ExpectedLife"), UInt32)
				End If
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsFullChargeCapacityNull() As Boolean
		Get
				If curObj("FullChargeCapacity") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DescriptionAttribute("The full charge capacity of the battery in Milliwatt-Hours. Comparison of this value to the DesignCapacity property determines when the battery requires replacement.  A battery's end of life is typically when the FullChargeCapacity property falls below 80% of the DesignCapacity property. If this property is not supported, enter 0."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property FullChargeCapacity() As UInt32
		Get
				' No ratio is computed here; comparing with DesignCapacity means dividing, for
				' example 39000 by 50000 gives 78%, and that only makes sense when neither
				' Is...Null property is True and DesignCapacity is not 0.
				If curObj("FullChargeCapacity") Is Nothing Then
					Return Convert.ToUInt32(0)
				Else
					Return CType(curObj("FullChargeCapacity"), UInt32)
				End If
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsInstallDateNull() As Boolean
		Get
				If curObj("InstallDate") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DescriptionAttribute("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property InstallDate() As DateTime
		Get
				' A present value is parsed by ToDateTime, which throws
				' ArgumentOutOfRangeException for anything other than a 25-character DMTF string;
				' a missing value gives DateTime.MinValue, the same result a fully wildcarded
				' string yields.
				if Not (curObj("InstallDate") Is Nothing) then
					Return ToDateTime(CType(curObj("InstallDate"),String))
				End If
				Return DateTime.MinValue
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsLastErrorCodeNull() As Boolean
		Get
				If curObj("LastErrorCode") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DescriptionAttribute("LastErrorCode captures the last error code reported by the logical device."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property LastErrorCode() As UInt32
		Get
				If curObj("LastErrorCode") Is Nothing Then
					Return Convert.ToUInt32(0)
				Else
					' A missing value reads as 0, so a stored code of 0 needs IsLastErrorCodeNull
					' to be told apart.
					Return CType(curObj("LastErrorCode"), UInt32)
				End If
		End Get
	End Property

	<BrowsableAttribute(true), _
	DescriptionAttribute("The Location property indicates the physical location of the battery. This property is filled by the computer manufacturer." + vbLf +"Example: In the back, on the left-hand side"), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Location() As String
		Get
				Return CType(curObj("Location"),String)
		End Get
	End Property

	<BrowsableAttribute(true), _
	DescriptionAttribute("The ManufactureDate property identifies the date when the battery was manufactured."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ManufactureDate() As String
		Get
				' Unlike InstallDate, this date is returned as the raw WMI string without
				' ToDateTime parsing.
				Return CType(curObj("ManufactureDate"),String)
		End Get
	End Property

	<BrowsableAttribute(true), _
	DescriptionAttribute("The Manufacturer property indicates the manufacturer of the battery."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Manufacturer() As String
		Get
				Return CType(curObj("Manufacturer"),String)
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsMaxBatteryErrorNull() As Boolean
		Get
				If curObj("MaxBatteryError") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DescriptionAttribute("The MaxBatteryError property indicates the difference between the highest estimated amount of energy left in the battery and the current amount reported by the battery."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property MaxBatteryError() As UInt16
		Get
				If curObj("MaxBatteryError") Is Nothing Then
					Return Convert.ToUInt16(0)
				Else
					' A missing value reads as 0, the same as a reported difference of zero.
					Return CType(curObj("MaxBatteryError"), UInt16)
				End If
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsMaxRechargeTimeNull() As Boolean
		Get
				If curObj("MaxRechargeTime") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DescriptionAttribute("MaxRechargeTime indicates the maximum time, in minutes, to fully charge the battery. This property represents the time to recharge a fully depleted battery, not the current remaining charging time, which is indicated in the TimeToFullCharge property. "), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property MaxRechargeTime() As UInt32
		Get
				If curObj("MaxRechargeTime") Is Nothing Then
					Return Convert.ToUInt32(0)
				Else
					' Minutes, like TimeToFullCharge; a missing value reads as 0.
					Return CType(curObj("MaxRechargeTime"), UInt32)
				End If
		End Get
	End Property

	<BrowsableAttribute(true), _
	DescriptionAttribute("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Name() As String
		Get
				Return CType(curObj("Name"),String)
		End Get
	End Property

	<BrowsableAttribute(true), _
	DescriptionAttribute("Indicates the Win32 Plug and Play device ID of the logical device.  Example: *PNP030b"), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property PNPDeviceID() As String
		Get
				Return CType(curObj("PNPDeviceID"),String)
		End Get
	End Property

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

	<BrowsableAttribute(true), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
	DescriptionAttribute("Indicates the specific power-related capabilities of the logical device. The array values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-explanatory. The value, 3=""Enabled"" indicates that the power management features are currently enabled but the exact feature set is unknown or the information is unavailable. ""Power Saving Modes Entered Automatically"" (4) describes that a device can change its power state based on usage or other criteria. ""Power State Settable"" (5) indicates that the SetPowerState method is supported. ""Power Cycling Supported"" (6) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle"") and the Time parameter set to a specific date and time, or interval, for power-on.")> _
	Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
		Get
			' A missing value reads Nothing. Each element goes through Int32 into the enum, and 0
			' means Unknown in this enum rather than a missing value.
			Dim arrEnumVals As System.Array = CType(curObj("PowerManagementCapabilities"),System.Array)
			If (arrEnumVals Is Nothing) Then
				Return Nothing
			End If
			' The VB array bound is the highest index, so Length - 1 gives exactly Length
			' elements; an empty WMI array yields a zero-length result rather than Nothing.
			Dim arrRet(arrEnumVals.Length - 1) As PowerManagementCapabilitiesValues
			Dim c As Integer = 0
			c = 0
			Do While (c < arrEnumVals.Length)
					' Converting element by element through Int32 maps any integer element type
					' into the enum: a stored 3 becomes Enabled, 5 becomes Power_State_Settable.
					arrRet(c) = CType(Convert.ToInt32(arrEnumVals.GetValue(c)),PowerManagementCapabilitiesValues)
					c = c +1
			Loop
			Return arrRet
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
		Get
				If curObj("PowerManagementSupported") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
	DescriptionAttribute("Boolean indicating that the Device can be power managed - ie, put into a power save state. This boolean does not indicate that power management features are currently enabled, or if enabled, what features are supported. Refer to the PowerManagementCapabilities array for this information. If this boolean is false, the integer value 1, for the string, ""Not Supported"", should be the only entry in the PowerManagementCapabilities array.")> _
	Public ReadOnly Property PowerManagementSupported() As Boolean
		Get
				If curObj("PowerManagementSupported") Is Nothing Then
					Return Convert.ToBoolean(0)
				Else
					' A missing value reads as False, the same as a device reporting no power
					' management; IsPowerManagementSupportedNull separates them.
					Return CType(curObj("PowerManagementSupported"),Boolean)
				End If
		End Get
	End Property

	<BrowsableAttribute(true), _
	DescriptionAttribute("The Smart Battery Data Specification version number supported by this battery. If the battery does not support this function, the value should be left blank."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property SmartBatteryVersion() As String
		Get
				Return CType(curObj("SmartBatteryVersion"),String)
		End Get
	End Property

	<BrowsableAttribute(true), _
	DescriptionAttribute("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Status() As String
		Get
				Return CType(curObj("Status"),String)
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsStatusInfoNull() As Boolean
		Get
				If curObj("StatusInfo") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	Public Enum StatusInfoValues
		Other = 1
		Unknown = 2
		Enabled = 3
		Disabled = 4
		Not_Applicable = 5
		' I don't know what to do with null values. Set the default to 0
		INVALID_ENUM_VALUE = 0
	End Enum
	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
	DescriptionAttribute("StatusInfo is a string indicating whether the logical device is in an enabled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this property does not apply to the logical device, the value, 5 (""Not Applicable""), should be used.")> _
	Public ReadOnly Property StatusInfo() As StatusInfoValues
		Get
				' A stored 5 reads as Not_Applicable; a missing value reads as INVALID_ENUM_VALUE.
				If curObj("StatusInfo") Is Nothing Then
					Return CType(Convert.ToInt32(0),StatusInfoValues)
				Else
					Return CType(Convert.ToInt32(curObj("StatusInfo")),StatusInfoValues)
				End If
		End Get
	End Property

	<BrowsableAttribute(true), _
	DescriptionAttribute("The scoping System's CreationClassName."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property SystemCreationClassName() As String
		Get
				Return CType(curObj("SystemCreationClassName"),String)
		End Get
	End Property

	<BrowsableAttribute(true), _
	DescriptionAttribute("The scoping System's Name."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property SystemName() As String
		Get
				Return CType(curObj("SystemName"),String)
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsTimeOnBatteryNull() As Boolean
		Get
				If curObj("TimeOnBattery") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
	DescriptionAttribute("TimeOnBattery indicates the elapsed time in seconds since the computer system's UPS last switched to battery power, or the time since the system or UPS was last restarted, whichever is less. Zero shall be returned if the battery is 'on line'.")> _
	Public ReadOnly Property TimeOnBattery() As UInt32
		Get
				' Seconds, unlike EstimatedRunTime, MaxRechargeTime and TimeToFullCharge, which
				' are minutes; a stored 0 and a missing value both read as 0.
				If curObj("TimeOnBattery") Is Nothing Then
					Return Convert.ToUInt32(0)
				Else
					Return CType(curObj("TimeOnBattery"), UInt32)
				End If
		End Get
	End Property

	<BrowsableAttribute(false)> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsTimeToFullChargeNull() As Boolean
		Get
				If curObj("TimeToFullCharge") Is Nothing Then
						Return true
				End If
				Return false
		End Get
	End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	BrowsableAttribute(true), _
	DescriptionAttribute("The remaining time to charge the battery fully in minutes at the current charging rate and usage."), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property TimeToFullCharge() As UInt32
		Get
				If curObj("TimeToFullCharge") Is Nothing Then
					Return Convert.ToUInt32(0)
				Else
					' Minutes at the current charging rate; a missing value reads as 0.
					Return CType(curObj("TimeToFullCharge"), UInt32)
				End If
		End Get
	End Property
	
	' Helper functions -->
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		' A path that names the class, compared ignoring case with invariant culture, is accepted
		' without contacting WMI.
		If Not (path Is Nothing) Then
			If String.Compare(path.ClassName, ManagementClassName, true, CultureInfo.InvariantCulture) = 0 Then
				Return true
			End If
		End If
		' Otherwise the object at the path is created and its __CLASS and __DERIVATION are read
		' through the given scope and options, so any failure to load that object surfaces from
		' this call.
		Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))	
	End Function
	
	Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
		' Exact class match, ignoring case.
		If Not (theObj Is Nothing) AndAlso String.Compare(CType(theObj("__CLASS"),String), ManagementClassName, true, CultureInfo.InvariantCulture) = 0 Then
			Return true
		Else	
			' __DERIVATION lists the ancestor class names; an instance of a class derived from
			' Win32_PortableBattery carries that name here and passes.
			Dim parents As System.Array = CType(theObj("__DERIVATION"),System.Array)
			If Not (parents Is Nothing) Then
				Dim count As integer = 0
				count = 0
				Do While count < parents.Length
					' Each ancestor is compared by the same case-insensitive invariant rule, and
					' the first match returns True.
					If String.Compare(CType(parents.GetValue(count),String), ManagementClassName, true, CultureInfo.InvariantCulture) = 0 Then
						Return true
					End If
					count = count +1
				Loop
			End If
		End If
		' Neither the class nor any ancestor matched; the constructors and the Path setter turn
		' this False into an ArgumentException.
		Return false
	End Function


	''' <summary>
	''' ComponentModel finds a method named ShouldSerialize plus a property name by reflection,
	''' private or not, and PropertyDescriptor.ShouldSerializeValue calls it. Each of these methods
	''' returns False exactly when the WMI value is missing, and WMIValueTypeConverter then shows a
	''' blank. String properties and PowerManagementCapabilities have no such method.
	''' </summary>
	Private Function ShouldSerializeAvailability() as Boolean
		If IsAvailabilityNull = false Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Without this, a missing BatteryStatus would display as INVALID_ENUM_VALUE.
	''' </summary>
	Private Function ShouldSerializeBatteryStatus() as Boolean
		If IsBatteryStatusNull = false Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Without this, a missing CapacityMultiplier would display as 0.
	''' </summary>
	Private Function ShouldSerializeCapacityMultiplier() as Boolean
		If IsCapacityMultiplierNull = false Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Without this, a missing Chemistry would display as INVALID_ENUM_VALUE.
	''' </summary>
	Private Function ShouldSerializeChemistry() as Boolean
		If IsChemistryNull = false Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Without this, a missing ConfigManagerErrorCode would display as the working-properly member,
	''' which has the value 0.
	''' </summary>
	Private Function ShouldSerializeConfigManagerErrorCode() as Boolean
		If IsConfigManagerErrorCodeNull = false Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Without this, a missing ConfigManagerUserConfig would display as False.
	''' </summary>
	Private Function ShouldSerializeConfigManagerUserConfig() as Boolean
		If IsConfigManagerUserConfigNull = false Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Without this, a missing DesignCapacity would display as 0, which reads like "not supported".
	''' </summary>
	Private Function ShouldSerializeDesignCapacity() as Boolean
		If IsDesignCapacityNull = false Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Without this, a missing DesignVoltage would display as 0.
	''' </summary>
	Private Function ShouldSerializeDesignVoltage() as Boolean
		If IsDesignVoltageNull = false Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Without this, a missing ErrorCleared would display as False.
	''' </summary>
	Private Function ShouldSerializeErrorCleared() as Boolean
		If IsErrorClearedNull = false Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Without this, a missing EstimatedChargeRemaining would display as an empty battery (0).
	''' </summary>
	Private Function ShouldSerializeEstimatedChargeRemaining() as Boolean
		If IsEstimatedChargeRemainingNull = false Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Without this, a missing EstimatedRunTime would display as 0 minutes.
	''' </summary>
	Private Function ShouldSerializeEstimatedRunTime() as Boolean
		If IsEstimatedRunTimeNull = false Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Without this, a missing ExpectedLife would display as 0 minutes.
	''' </summary>
	Private Function ShouldSerializeExpectedLife() as Boolean
		If IsExpectedLifeNull = false Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Without this, a missing FullChargeCapacity would display as 0.
	''' </summary>
	Private Function ShouldSerializeFullChargeCapacity() as Boolean
		If IsFullChargeCapacityNull = false Then
			Return True
		End If
		Return False
	End Function


	''' <summary>
	''' Parses a 25-character DMTF datetime: characters 0-3 are the year, 4-5 the month, 6-7 the
	''' day, 8-9 the hour, 10-11 the minute, 12-13 the second, 15-20 the microseconds, 21 the offset
	''' sign and 22-24 the UTC offset in minutes. Fields written as asterisks keep the
	''' DateTime.MinValue component. The result is shifted into this machine's local time, and its
	''' Kind stays Unspecified.
	''' </summary>
	Public Shared Function ToDateTime(dmtfDate as string) as DateTime
	' Start values are those of DateTime.MinValue: year 1, month 1, day 1, midnight, so a field
	' left as asterisks takes these.
	Dim initializer as DateTime = DateTime.MinValue
	Dim year as integer = initializer.Year
	Dim month as integer = initializer.Month
	Dim day as integer = initializer.Day
	Dim hour as integer = initializer.Hour
	Dim minute as integer = initializer.Minute
	Dim second as integer = initializer.Second
	Dim ticks as long = 0
	Dim strDmtfDate as string = dmtfDate
	Dim value as DateTime = DateTime.MinValue
	Dim tempString as String = String.Empty
	If strDmtfDate is nothing Then
	Throw New ArgumentOutOfRangeException
	End If
	If strDmtfDate.Length = 0 Then
	Throw New ArgumentOutOfRangeException
	End If
	' Nothing, empty, and any length other than 25 throw ArgumentOutOfRangeException before
	' parsing starts.
	If strDmtfDate.Length <> 25 Then
	Throw New ArgumentOutOfRangeException
	End If
	' Any parse failure, such as a non-digit character, is rethrown as
	' ArgumentOutOfRangeException, so callers see one exception type.
	Try
		tempString = strDmtfDate.Substring(0, 4)
		If ("****" <> tempString) Then
			year = Int32.Parse(tempString)
		End If
		tempString = strDmtfDate.Substring(4, 2)
		If ("**" <> tempString) Then
			month = Int32.Parse(tempString)
		End If
		tempString = strDmtfDate.Substring(6, 2)
		If ("**" <> tempString)  Then
			day = Int32.Parse(tempString)
		End If
		tempString = strDmtfDate.Substring(8, 2)
		If ("**" <> tempString)  Then
			hour = Int32.Parse(tempString)
		End If
		tempString = strDmtfDate.Substring(10, 2)
		If ("**" <> tempString)  Then
			minute = Int32.Parse(tempString)
		End If
		tempString = strDmtfDate.Substring(12, 2)
		If ("**" <> tempString)  Then
			second = Int32.Parse(tempString)
		End If
		tempString = strDmtfDate.Substring(15, 6)
		If ("******" <> tempString)  Then
			' A tick is 100 nanoseconds, so microseconds times 10 give ticks: "123456" becomes
			' 1234560 ticks, 0.123456 seconds.
			ticks = long.Parse(tempString) * 10
		End If
		' Int32.Parse accepts a leading minus sign, so a field such as "-1" parses and is rejected
		' here instead.
		If year < 0 or month < 0 or day < 0 or hour < 0 or minute < 0 or minute < 0 or second < 0 or ticks < 0 Then
			Throw New ArgumentOutOfRangeException
		End If
	Catch e As Exception
		throw New ArgumentOutOfRangeException
	End Try
	' This is outside the Try: non-negative but invalid fields, such as month 13 or day 00, make
	' the DateTime constructor itself throw ArgumentOutOfRangeException.
	value = new DateTime( year, month, day, hour, minute, second, 0 )
	value = value.AddTicks (ticks)
	' The local offset is taken at the parsed moment, so daylight saving in force on that date is
	' applied.
	Dim tickOffset as TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(value)
	Dim signAdjustedOffsetMinutes as integer = 0
	Dim offsetToBeAdjusted as long = 0
	' VB's / divides as Double before the result is stored as Long; whole-minute offsets divide
	' exactly, so one hour of ticks gives 60.
	Dim UTCOffsetMinutes as long = tickOffset.Ticks / TimeSpan.TicksPerMinute
	' An offset written as "***" leaves the value as parsed, with no zone conversion.
	tempString = strDmtfDate.Substring (22,3)
	If (tempString <> "***") Then
		' Four characters from the sign are parsed together, so "-300" yields -300 and "+060"
		' yields 60.
		tempString = strDmtfDate.Substring (21, 4)
		Try
			signAdjustedOffsetMinutes = Int32.Parse(tempString)
		Catch e as Exception
			throw New ArgumentOutOfRangeException
		End Try
		' Adding the local offset minus the source offset moves the value into local time: with a
		' local offset of +60 and a string offset of -300, 360 minutes are added.
		offsetToBeAdjusted = UTCOffsetMinutes - signAdjustedOffsetMinutes
		value = value.AddMinutes (offsetToBeAdjusted)
	End If
		Return value
	End Function

	''' <summary>
	''' Inverse of ToDateTime: writes year, month, day, hour, minute and second as fixed-width
	''' digits, a dot, six microsecond digits, then a sign and three offset digits taken from this
	''' machine's offset at that moment. The result is 25 characters, the length ToDateTime
	''' requires.
	''' </summary>
	Public Shared Function ToDmtfDateTime([date] as DateTime) as String
	Dim utcString as string = String.Empty
	Dim tickOffset as TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
	Dim UTCOffsetMinutes as long = tickOffset.Ticks / TimeSpan.TicksPerMinute
	' An offset wider than 999 minutes does not fit three digits, so the value is converted to UTC
	' and labelled "+000".
	If (Math.Abs(UTCOffsetMinutes) > 999) Then
		[date] = [date].ToUniversalTime()
		utcString = "+000"
	Else
		If tickOffset.Ticks >=0 Then
			' Zero or positive offset: the minutes are written as text and left-padded, so 60
			' becomes "+060" and 0 becomes "+000".
			utcString = "+" + ((tickOffset.Ticks / TimeSpan.TicksPerMinute).ToString()).PadLeft(3,"0"c)
		Else
				Dim strUTC as string = Convert.ToString(UTCOffsetMinutes)
				' Negative offset: the text's own minus sign is dropped, the digits padded and a
				' minus put back, so -300 gives "-300" and -30 gives "-030".
				utcString = "-" + strUTC.Substring(1, strUTC.Length - 1).PadLeft(3,"0"c)
		End If
	End If
	' The year is padded to four digits, so year 1 becomes "0001".
	Dim dmtfDateTime as string = [date].Year.ToString().PadLeft(4, "0"c)
	dmtfDateTime = dmtfDateTime + [date].Month.ToString().PadLeft(2,"0"c)
	dmtfDateTime = dmtfDateTime + [date].Day.ToString().PadLeft(2,"0"c)
	dmtfDateTime = dmtfDateTime + [date].Hour.ToString().PadLeft(2,"0"c)
	dmtfDateTime = dmtfDateTime + [date].Minute.ToString().PadLeft(2,"0"c)
	dmtfDateTime = dmtfDateTime + [date].Second.ToString().PadLeft(2,"0"c)
	dmtfDateTime = dmtfDateTime + "."
	Dim microsec as long = 0
	Dim strMicrosec as string = String.Empty
	' Ticks beyond the whole second, times 1000 and integer-divided by the 10000 ticks in a
	' millisecond, give microseconds: a remainder of 1234567 ticks yields 123456, dropping the
	' last tick digit.
	microsec = ([date].Ticks - (new DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)).Ticks) * 1000 \ TimeSpan.TicksPerMillisecond
	strMicrosec = (microsec.ToString())
	If strMicrosec.Length > 6 Then
		strMicrosec = strMicrosec.Substring(0, 6)
	End If
	' Padding keeps six digits, so 5 microseconds become "000005".
	dmtfDateTime = dmtfDateTime + strMicrosec.PadLeft(6,"0"c)
	
	' The offset comes last, giving 14 + 1 + 6 + 4 = 25 characters.
	dmtfDateTime = dmtfDateTime + utcString
	Return dmtfDateTime
	End Function

	''' <summary>
	''' Without this, a missing InstallDate would display as DateTime.MinValue.
	''' </summary>
	Private Function ShouldSerializeInstallDate() as Boolean
		If IsInstallDateNull = false Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Without this, a missing LastErrorCode would display as 0.
	''' </summary>
	Private Function ShouldSerializeLastErrorCode() as Boolean
		If IsLastErrorCodeNull = false Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Without this, a missing MaxBatteryError would display as 0.
	''' </summary>
	Private Function ShouldSerializeMaxBatteryError() as Boolean
		If IsMaxBatteryErrorNull = false Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Without this, a missing MaxRechargeTime would display as 0 minutes.
	''' </summary>
	Private Function ShouldSerializeMaxRechargeTime() as Boolean
		If IsMaxRechargeTimeNull = false Then
			Return True
		End If
		Return False
	End Function


	''' <summary>
	''' Without this, a missing PowerManagementSupported would display as False.
	''' </summary>
	Private Function ShouldSerializePowerManagementSupported() as Boolean
		If IsPowerManagementSupportedNull = false Then
			Return True
		End If
		Return False
	End Function



	''' <summary>
	''' Without this, a missing StatusInfo would display as INVALID_ENUM_VALUE.
	''' </summary>
	Private Function ShouldSerializeStatusInfo() as Boolean
		If IsStatusInfoNull = false Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Without this, a missing TimeOnBattery would display as 0 seconds, which looks like being on
	''' line.
	''' </summary>
	Private Function ShouldSerializeTimeOnBattery() as Boolean
		If IsTimeOnBatteryNull = false Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Without this, a missing TimeToFullCharge would display as 0 minutes.
	''' </summary>
	Private Function ShouldSerializeTimeToFullCharge() as Boolean
		If IsTimeToFullChargeNull = false Then
			Return True
		End If
		Return False
	End Function

	<BrowsableAttribute(True)> _
	Public Sub CommitObject()
		' Put writes the live object's current values to WMI, creating the instance when it came
		' from CreateInstance; embedded wrappers write nothing.
		If(Not isEmbedded) then
			PrivateLateBoundObject.Put()
		End if
	End Sub

	' Constructs the object path given the keys
	Private Shared Function ConstructPath( _
	ByVal keyDeviceID as String _
	) as String
		' A Nothing key makes the Replace calls below throw NullReferenceException. Escaping
		' doubles backslashes, so a key Port\1 ends up as DeviceID="Port\\1".
		Dim strPath as String
		strPath = "root\CimV2:Win32_PortableBattery"
		' For example, "Portable Battery" gives
		' root\CimV2:Win32_PortableBattery.DeviceID="Portable Battery". The key is inserted
		' between the quotes with backslashes and quotes escaped.
		strPath = String.Concat(strPath, String.Concat(".DeviceID=", String.Concat("""",String.Concat(keyDeviceID.Replace("\", "\\").Replace("""", "\"""),""""))))
		Return strPath
	End Function
	
	Public Shared Function GetInstances() As PortableBatteryCollection
		' Nothing is cast to both parameter types so that the scope-and-EnumerationOptions
		' overload is chosen over the other two-argument overloads.
		Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function

	Public Shared Function GetInstances(ByVal condition as string) As PortableBatteryCollection
		' A Nothing scope and Nothing property list route to the three-argument query overload,
		' where the condition becomes the WHERE clause.
		Return GetInstances((Nothing), condition, Nothing)
	End Function

	Public Shared Function GetInstances(ByVal selectedProperties as string()) As PortableBatteryCollection
		' With a Nothing condition every instance is selected, but only the listed properties are
		' returned.
		Return GetInstances((Nothing), Nothing, selectedProperties)
	End Function

	Public Shared Function GetInstances(ByVal condition as string, ByVal selectedProperties as string()) As PortableBatteryCollection
		Return GetInstances((Nothing), condition, selectedProperties)
	End Function

	Public Shared Function GetInstances(ByVal mgmtScope as ManagementScope, ByVal enumOptions as EnumerationOptions) As PortableBatteryCollection
		' Scope priority: the argument, then StaticScope, then a new scope on root\CimV2 with
		' default connection settings.
		If mgmtScope Is Nothing Then
			If statMgmtScope Is Nothing Then
				mgmtScope = new ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj as ManagementPath = new ManagementPath()
		pathObj.ClassName = "Win32_PortableBattery"
		pathObj.NamespacePath = "root\CimV2"
		' Instances are enumerated through the class object rather than a query, so no condition
		' or property filter applies here.
		Dim classObj as ManagementClass = new ManagementClass(mgmtScope,pathObj, Nothing)
		If enumOptions Is Nothing Then
			enumOptions = new EnumerationOptions()
			' Default options ask for locatable results, so returned objects carry the path that
			' Put, Delete and method calls need; options passed by the caller are used as given.
			enumOptions.EnsureLocatable = true
		End If
		Return new PortableBatteryCollection(classObj.GetInstances(enumOptions))
	End Function

	Public Shared Function GetInstances(ByVal mgmtScope as ManagementScope, ByVal condition as string) As PortableBatteryCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function

	Public Shared Function GetInstances(ByVal mgmtScope as ManagementScope, ByVal selectedProperties as string()) As PortableBatteryCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function

	Public Shared Function GetInstances(ByVal mgmtScope as ManagementScope, ByVal condition as string, ByVal selectedProperties as string()) As PortableBatteryCollection
		If mgmtScope Is Nothing Then
			' Same scope priority as the enumeration overload: argument, StaticScope, then a new
			' root\CimV2 scope.
			If statMgmtScope Is Nothing Then
				mgmtScope = new ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' SelectQuery builds the query from the class name, the condition as WHERE text and the
		' property list; properties left out read as Nothing, so their typed getters return the
		' zero defaults and Is...Null is True.
		Dim objectSearcher as ManagementObjectSearcher = new ManagementObjectSearcher(mgmtScope, new SelectQuery("Win32_PortableBattery", condition, selectedProperties))
		Dim enumOptions as EnumerationOptions = new EnumerationOptions()
		' This overload takes no caller options and always asks for locatable results.
		enumOptions.EnsureLocatable = true
		objectSearcher.Options = enumOptions
		Return new PortableBatteryCollection(objectSearcher.Get())
	End Function
	<BrowsableAttribute(True)> _
	Public Shared Function CreateInstance() As PortableBattery
		Dim mgmtScope as ManagementScope = Nothing
		If statMgmtScope is Nothing Then
			mgmtScope = new ManagementScope()
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath as ManagementPath = new ManagementPath(CreatedClassName)
		Dim tmpMgmtClass as ManagementClass = new ManagementClass(mgmtScope, mgmtPath, Nothing)
		' ManagementClass.CreateInstance returns a ManagementObject, so the live-object
		' constructor runs and the wrapper is not embedded.
		return new PortableBattery(tmpMgmtClass.CreateInstance())
	End Function

	<BrowsableAttribute(True)> _
	Public Sub Delete()
		' Removes the WMI instance behind PrivateLateBoundObject.
		PrivateLateBoundObject.Delete()
	End Sub

	Public Function Reset() as UInt32 
		If(Not isEmbedded)  Then 
			Dim inParams As ManagementBaseObject = Nothing

			' Reset takes no input, so Nothing is passed; the returned object's ReturnValue holds
			' the method's status code.
			Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Reset", inParams, Nothing)

			return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
		Else
			' An embedded wrapper returns 0 without calling WMI, the same value a real call can
			' return.
			return Convert.ToUInt32(0)
		End If
	End Function

	Public Function SetPowerState( _
	ByVal PowerState as UInt16, _
	ByVal Time as DateTime _
	) as UInt32 
		If(Not isEmbedded)  Then 
			Dim inParams As ManagementBaseObject = Nothing
			' GetMethodParameters supplies the method's input object, whose fields are then set by
			' name before the call.
			inParams = PrivateLateBoundObject.GetMethodParameters("SetPowerState")

			inParams("PowerState") = PowerState
			' Time is sent as a DMTF string from ToDmtfDateTime, so this machine's UTC offset at
			' that moment is written into it.
			inParams("Time") = ToDmtfDateTime(Time)

			Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)

			' The method's status code is taken from ReturnValue in the output object.
			return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
		Else
			' An embedded wrapper returns 0 without calling WMI.
			return Convert.ToUInt32(0)
		End If
	End Function

	' Enumerator implementation to enable instances enumeration
	' in a ""foreach"" loop
	Public Class PortableBatteryCollection
		Implements ICollection

		''' <summary>
		''' Result of a WMI enumeration or query; items stay raw ManagementObject values until they
		''' are read through this collection.
		''' </summary>
		Private ObjectCollection As ManagementObjectCollection

		' Initializes a new collection
		Public Sub New(ByVal objCollection As ManagementObjectCollection)
			ObjectCollection = objCollection
		End Sub

		' Sets the array of items in the collection, starting at the specified index.
		Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
			' Raw objects are copied first, then each slot from index onward is replaced in place
			' by a new PortableBattery wrapper, so the target array must accept both
			' ManagementObject and PortableBattery values, for example an Object array.
			ObjectCollection.CopyTo(array, index)
			Dim nCtr As Integer
			For nCtr = index to index + ObjectCollection.Count - 1
				array.SetValue(New PortableBattery(CType(array.GetValue(nCtr),ManagementObject)),nCtr)
			Next
		End Sub


		' Summary:
		'     Gets the number of items in the collection.
		Public ReadOnly Property Count() As Integer Implements ICollection.Count
			get
				' Count of the underlying results, not of wrappers, since wrappers are built only
				' when items are read.
				Return ObjectCollection.Count
			End get
		End Property

		'Summary:
		'     Gets a value that indicates whether the collection is synchronized.
		Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
			get
				Return ObjectCollection.IsSynchronized
			End get
		End Property

		'Summary:
		'     Gets an object that can be used to synchronize access to the collection.
		Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
			get
				Return Me
			End get
		End Property

		' Returns an enumerator that can iterate through the collection.
		Public Function GetEnumerator() As IEnumerator Implements ICollection.GetEnumerator
			' Wraps the underlying enumerator, so PortableBattery objects are created during
			' iteration rather than up front.
			Return new PortableBatteryEnumerator(ObjectCollection.GetEnumerator())
		End Function

		' Enumerator implementation.
		Public Class PortableBatteryEnumerator
			Implements IEnumerator

			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				ObjectEnumerator = objEnum
			End Sub

			' Summary:
			'     Gets the current element in the collection.
			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				get
					' A new PortableBattery is built on every read of Current, so two reads at the
					' same position give different wrappers over the same object, and the
					' constructor's class check runs each time.
					Return New PortableBattery(CType(ObjectEnumerator.Current,ManagementObject))
				End get
			End Property
			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				' Advancing and resetting go straight to the underlying enumerator.
				Return ObjectEnumerator.MoveNext()
			End Function
			Public Sub Reset() Implements IEnumerator.Reset
				ObjectEnumerator.Reset()
			End Sub
		End Class
	End Class

	''' <summary>
	''' Property-grid converter for the nullable value-typed properties: everything goes to the
	''' standard converter of the property's type except ConvertTo, which shows an empty string for
	''' values whose ShouldSerialize method returns False.
	''' </summary>
	Public Class WMIValueTypeConverter
        Inherits TypeConverter

		Private baseConverter As TypeConverter

		Public Sub New(ByVal baseType As Type)
			MyBase.New()
			' TypeDescriptor creates converters named in a TypeConverter attribute through a
			' constructor taking the property's Type when there is one, so baseType is, for
			' example, UInt32 for DesignCapacity or AvailabilityValues for Availability.
			baseConverter = TypeDescriptor.GetConverter(baseType)
		End Sub

		Public Overloads Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
			Return baseConverter.CanConvertFrom(context, srcType)
		End Function 


		Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
			Return baseConverter.CanConvertTo(context, destinationType)
		End Function 


		Public Overloads Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
			Return baseConverter.ConvertFrom(context, culture, value)
		End Function 


		Public Overloads Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
			Return baseConverter.CreateInstance(context, dictionary)
		End Function 


		Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetCreateInstanceSupported(context)
		End Function 


		Public Overloads Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar As Attribute()) As PropertyDescriptorCollection
			Return baseConverter.GetProperties(context, value, attributeVar)
		End Function 


		Public Overloads Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetPropertiesSupported(context)
		End Function 


		Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
			Return baseConverter.GetStandardValues(context)
		End Function 


		Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesExclusive(context)
		End Function 


		Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesSupported(context)
		End Function 


		Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
			' PropertyDescriptor.ShouldSerializeValue calls the matching private ShouldSerialize
			' method, so a missing WMI value prints as "" instead of 0, False or
			' DateTime.MinValue; with no context the standard conversion applies.
			If (Not context Is Nothing) AndAlso context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False Then
				Return ""
			End If
				Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function 
	End Class

	' Embedded class to represent WMI system Properties.
	<TypeConverter(GetType(ExpandableObjectConverter))> _
	Public Class ManagementSystemProperties
		''' <summary>
		''' The same object the outer wrapper reads, live or embedded; each property below reads one
		''' WMI system property by its double-underscore name.
		''' </summary>
		Private PrivateLateBoundObject As ManagementBaseObject

		Public Sub New (ByVal ManagedObject as ManagementBaseObject)
			MyBase.New()
			PrivateLateBoundObject = ManagedObject
		End Sub

		<BrowsableAttribute(True)> _
		Public ReadOnly Property GENUS() As Integer
			Get
				Return CType(PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property [CLASS]() As String
			Get
				' Class name of the object itself; for an instance of a derived class this differs
				' from Win32_PortableBattery.
				Return CType(PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		<BrowsableAttribute(True)> _
		Public ReadOnly Property SUPERCLASS() As String
			Get
				Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		<BrowsableAttribute(True)> _
		Public ReadOnly Property DYNASTY() As String
			Get
				Return CType(PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property


		<BrowsableAttribute(True)> _
		Public ReadOnly Property RELPATH() As String
			Get
				Return CType(PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		<BrowsableAttribute(True)> _
		Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property


		<BrowsableAttribute(True)> _
		Public ReadOnly Property DERIVATION() As String()
			Get
				' Ancestor class names, the same list CheckIfProperClass scans when it accepts
				' derived classes.
				Return CType(PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property
		
		<BrowsableAttribute(True)> _
		Public ReadOnly Property SERVER() As String
			Get
				Return CType(PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property


		<BrowsableAttribute(True)> _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property
		
		<BrowsableAttribute(True)> _
		Public ReadOnly Property PATH() As String
			Get
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
End Class
