Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization
Imports System.Reflection
''' <summary>
''' Wraps one Win32_DiskDrive instance in one of two modes. Bound mode holds a ManagementObject
''' that can be saved, deleted and have methods invoked; embedded mode holds a
''' ManagementBaseObject that this class only reads. curObj points at whichever object is held,
''' and every property reads through it.
''' </summary>
Public Class DiskDrive
	Inherits System.ComponentModel.Component
	
	' Private property to hold the WMI namespace in which the class resides.
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	' Private property to hold the name of WMI class which created this class.
	Private Shared CreatedClassName As String = "Win32_DiskDrive"
	
	' Private member variable to hold the ManagementSystemProperties object which aggregates system properties
	Private PrivateSystemProperties As ManagementSystemProperties
	
	' Underlying lateBound WMI object
	Private PrivateLateBoundObject As ManagementObject
	
	' Member variable to store the 'automatic commit' behavior for the class.
	Private AutoCommitProp As Boolean = True
	
	' Private variable to hold the embedded property representing the instance.
	Private embeddedObj As ManagementBaseObject
	
	' The current WMI object used
	Private curObj As ManagementBaseObject
	
	' Flag indicating if the object is an embedded object.
	Private isEmbedded As Boolean = False
	
	' statMgmtScope property used by static methods.
	Private Shared statMgmtScope As ManagementScope = Nothing
	
	'Availability and status of the device.  For example, the Availability property indicates that the device is running and has full power (value=3), or is in a warning (4), test (5), degraded (10) or power save state (values 13-15 and 17). Regarding the power saving states, these are defined as follows: Value 13 ("Power Save - Unknown") indicates that the device is known to be in a power save mode, but its exact status in this mode is unknown; 14 ("Power Save - Low Power Mode") indicates that the device is in a power save state but still functioning, and may exhibit degraded performance; 15 ("Power Save - Standby") describes that the device is not functioning but could be brought to full power 'quickly'; and value 17 ("Power Save - Warning") indicates that the device is in a warning state, though also in a power save mode.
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
		''' Availability returns this when WMI holds no value, so it means "no data", not a
		''' device state.
		''' </summary>
		INVALID_ENUM_VALUE = 0
	End Enum
	
	'Capabilities of the media access device.  For example, the device may support "Random Access", removable media and "Automatic Cleaning".  In this case, the values 3, 7 and 9 would be written to the array. 
	'Several of the enumerated values require some explanation: 1) Value 11, Supports Dual Sided Media, distinguishes a Device that can access both sides of dual sided Media, from a Device that reads only a single side and requires the Media to be flipped; and, 2) Value 12, Predismount Eject Not Required, indicates that Media does not have to be explicitly ejected from the Device before being accessed by a PickerElement.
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
	
	'Indicates the Win32 Configuration Manager error code.  The following values may be returned: 
	'0	This device is working properly. 
	'1	This device is not configured correctly. 
	'2	Windows cannot load the driver for this device. 
	'3	The driver for this device might be corrupted, or your system may be running low on memory or other resources. 
	'4	This device is not working properly. One of its drivers or your registry might be corrupted. 
	'5	The driver for this device needs a resource that Windows cannot manage. 
	'6	The boot configuration for this device conflicts with other devices. 
	'7	Cannot filter. 
	'8	The driver loader for the device is missing. 
	'9	This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. 
	'10	This device cannot start. 
	'11	This device failed. 
	'12	This device cannot find enough free resources that it can use. 
	'13	Windows cannot verify this device's resources. 
	'14	This device cannot work properly until you restart your computer. 
	'15	This device is not working properly because there is probably a re-enumeration problem. 
	'16	Windows cannot identify all the resources this device uses. 
	'17	This device is asking for an unknown resource type. 
	'18	Reinstall the drivers for this device. 
	'19	Your registry might be corrupted. 
	'20	Failure using the VxD loader. 
	'21	System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. 
	'22	This device is disabled. 
	'23	System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. 
	'24	This device is not present, is not working properly, or does not have all its drivers installed. 
	'25	Windows is still setting up this device. 
	'26	Windows is still setting up this device. 
	'27	This device does not have valid log configuration. 
	'28	The drivers for this device are not installed. 
	'29	This device is disabled because the firmware of the device did not give it the required resources. 
	'30	This device is using an Interrupt Request (IRQ) resource that another device is using. 
	'31	This device is not working properly because Windows cannot load the drivers required for this device.
	Public Enum ConfigManagerErrorCodeValues As Long
		
		''' <summary>
		''' The values are Long to match the Convert.ToInt64 used in ConfigManagerErrorCode.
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
		
		Your_registry_might_be_corrupted_ = 19
		
		Failure_using_the_VxD_loader_ = 20
		
		System_failure_Try_changing_the_driver_for_this_device_If_that_does_not_work_see_your_hardware_documentation_Windows_is_removing_this_device_ = 21
		
		This_device_is_disabled_ = 22
		
		System_failure_Try_changing_the_driver_for_this_device_If_that_doesn_t_work_see_your_hardware_documentation_ = 23
		
		This_device_is_not_present_is_not_working_properly_or_does_not_have_all_its_drivers_installed_ = 24
		
		Windows_is_still_setting_up_this_device_ = 25
		
		''' <summary>
		''' The suffix keeps this name distinct from code 25, whose text is identical.
		''' </summary>
		Windows_is_still_setting_up_this_device_0 = 26
		
		This_device_does_not_have_valid_log_configuration_ = 27
		
		The_drivers_for_this_device_are_not_installed_ = 28
		
		This_device_is_disabled_because_the_firmware_of_the_device_did_not_give_it_the_required_resources_ = 29
		
		This_device_is_using_an_Interrupt_Request_IRQ_resource_that_another_device_is_using_ = 30
		
		This_device_is_not_working_properly_because_Windows_cannot_load_the_drivers_required_for_this_device_ = 31
	End Enum
	
	'Indicates the specific power-related capabilities of the logical device. The array values, 0="Unknown", 1="Not Supported" and 2="Disabled" are self-explanatory. The value, 3="Enabled" indicates that the power management features are currently enabled but the exact feature set is unknown or the information is unavailable. "Power Saving Modes Entered Automatically" (4) describes that a device can change its power state based on usage or other criteria. "Power State Settable" (5) indicates that the SetPowerState method is supported. "Power Cycling Supported" (6) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 ("Power Cycle"). "Timed Power On Supported" (7) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 ("Power Cycle") and the Time parameter set to a specific date and time, or interval, for power-on.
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
	
	'StatusInfo is a string indicating whether the logical device is in an enabled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this property does not apply to the logical device, the value, 5 ("Not Applicable"), should be used.
	Public Enum StatusInfoValues
		
		Other = 1
		
		Unknown = 2
		
		Enabled = 3
		
		Disabled = 4
		
		Not_Applicable = 5
		
		''' <summary>
		''' StatusInfo returns this when WMI holds no value.
		''' </summary>
		INVALID_ENUM_VALUE = 0
	End Enum
	
	' Constructor of the class.
	
	Public Sub New()
		Me.New(Nothing, Nothing, Nothing)
	End Sub
	
	' Constructor to initialize the class with a particular model.
	
	Public Sub New(ByVal keyDeviceID As String)
		' ConstructPath puts the class name into the path, so this path passes the class check
		' by name alone without contacting WMI.
		Me.New(Nothing, New ManagementPath(DiskDrive.ConstructPath(keyDeviceID)), Nothing)
	End Sub
	
	' Constructor to initialize the class with a specific scope and key value.
	
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyDeviceID As String)
		Me.New(mgmtScope, New ManagementPath(DiskDrive.ConstructPath(keyDeviceID)), Nothing)
	End Sub
	
	' Constructor to initialize the class with a specific WMI object path and get options.
	
	Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		Me.New(Nothing, path, getOptions)
	End Sub
	
	' Constructor to initialize the class with a specific scope and WMI object path.
	
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
		Me.New(mgmtScope, path, Nothing)
	End Sub
	
	' Constructor to initialize the class with a specific WMI object path.
	
	Public Sub New(ByVal path As ManagementPath)
		Me.New(Nothing, path, Nothing)
	End Sub
	
	' Constructor to initialize the class with a specific scope, WMI object path, and get options.
	
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		MyBase.New()
		' The class check runs before curObj is set, so ManagementClassName still returns the
		' fixed Win32_DiskDrive name here. A null path skips the check and creates an unbound
		' ManagementObject, as the parameterless constructor does.
		If ((Not (path) Is Nothing)  _
					AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
			Throw New ArgumentException("Class name does not match.")
		End If
		' Building the ManagementObject does not read it from WMI. A DeviceID that matches no
		' drive therefore shows up on the first property read, not here, unless the class
		' check above had to fetch the object.
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		' The system properties read through this same object, so they follow any later Path
		' change made on it.
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub
	
	' Constructor that takes an already existing lateBound object.
	
	Public Sub New(ByVal theObject As ManagementObject)
		' VB picks this overload for any argument typed as ManagementObject. The same object
		' passed through a ManagementBaseObject variable goes to the embedded constructor
		' instead, which gives up Scope, Path, saving and method calls.
		MyBase.New()
		If CheckIfProperClass(theObject) = True Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	' Constructor that takes an embedded object.
	
	Public Sub New(ByVal theObject As ManagementBaseObject)
		MyBase.New()
		If CheckIfProperClass(theObject) = True Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			' In embedded mode PrivateLateBoundObject stays Nothing. Scope and Path read as
			' Nothing, their setters and CommitObject do nothing, and Reset and SetPowerState
			' return 0 without calling WMI.
			isEmbedded = True
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	' Property returns the namespace of the WMI class.
	
	<Browsable(True),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			Return "root\CimV2"
		End Get
	End Property
	
	' Property returns the class name of the WMI class.
	
	<Browsable(True),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Uses the fixed class name while no object is held, when the object has no class
			' path, or when __CLASS is empty. Otherwise it reports the instance's real class,
			' which may be a subclass.
			Dim strRet As String = CreatedClassName
			If Not (curObj Is Nothing) Then
				If Not (curObj.ClassPath Is Nothing) Then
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
	
	' Property pointing to an embedded object to get System properties of the WMI object.
	
	<Browsable(True),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property
	
	' Property returning the underlying lateBound object.
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property
	
	<Browsable(True),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() As ManagementScope
		Get
			' An embedded object has no scope of its own, so this returns Nothing, and the
			' setter below ignores the value without raising an error.
			If (isEmbedded = False) Then
				Return PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set
			If (isEmbedded = False) Then
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	' Property to show the commit behavior for the WMI object. If true, WMI object will be automatically saved after each property modification.(ie. Call Put() after modification of a property).
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
	' Property returns the Path of the WMI object.
	
	<Browsable(True)>  _
	Public Property Path() As ManagementPath
		Get
			If (isEmbedded = False) Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			If (isEmbedded = False) Then
				' ManagementClassName reads __CLASS from the current object here, so once a
				' subclass instance is wrapped, new paths are checked against that subclass
				' name.
				If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
					Throw New ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	' Static property to hold the WMI namespace of the class.
	
	<Browsable(True),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() As ManagementScope
		Get
			' Shared by every caller in the process. Once set, GetInstances and CreateInstance
			' use it whenever no scope is passed. Left as Nothing, each call creates its own
			' scope on root\CimV2.
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = Value
		End Set
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsAvailabilityNull() As Boolean
		Get
			If (curObj("Availability") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'The availability and status of the device.  For example, the Availability property indicates that the device is running and has full power (value=3), or is in a warning (4), test (5), degraded (10) or power save state (values 13-15 and 17). Regarding the power saving states, these are defined as follows: Value 13 ("Power Save - Unknown") indicates that the device is known to be in a power save mode, but its exact status in this mode is unknown; 14 ("Power Save - Low Power Mode") indicates that the device is in a power save state but still functioning, and may exhibit degraded performance; 15 ("Power Save - Standby") describes that the device is not functioning but could be brought to full power 'quickly'; and value 17 ("Power Save - Warning") indicates that the device is in a warning state, though also in a power save mode.
	
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The availability and status of the device.  For example, the Availability property indicates that the device is running and has full power (value=3), or is in a warning (4), test (5), degraded (10) or power save state (values 13-15 and 17). Regarding the power saving states, these are defined as follows: Value 13 (""Power Save - Unknown"") indicates that the device is known to be in a power save mode, but its exact status in this mode is unknown; 14 (""Power Save - Low Power Mode"") indicates that the device is in a power save state but still functioning, and may exhibit degraded performance; 15 (""Power Save - Standby"") describes that the device is not functioning but could be brought to full power 'quickly'; and value 17 (""Power Save - Warning"") indicates that the device is in a warning state, though also in a power save mode."),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property Availability() As AvailabilityValues
		Get
			' An absent value reads as 0, which is INVALID_ENUM_VALUE. Numbers without an enum
			' member pass through the cast unchanged, because enum casts do not validate.
			If (curObj("Availability") Is Nothing) Then
				Return CType(Convert.ToInt32(0),AvailabilityValues)
			Else
				Return CType(Convert.ToInt32(curObj("Availability")),AvailabilityValues)
			End If
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsBytesPerSectorNull() As Boolean
		Get
			If (curObj("BytesPerSector") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'The BytesPerSector property indicates the number of bytes in each sector for the physical disk drive.
	'Example: 512
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The BytesPerSector property indicates the number of bytes in each sector for the physical disk drive." & vbLf & "Example: 512"),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property BytesPerSector() As System.UInt32
		Get
			' Like every value-type getter here, a missing WMI value reads as 0 or False, so a
			' real zero and an absent value look the same. Only the matching IsXxxNull
			' property tells them apart.
			If (curObj("BytesPerSector") Is Nothing) Then
				Return Convert.ToUInt32(0)
			Else
				Return CType(curObj("BytesPerSector"),System.UInt32)
			End If
		End Get
	End Property
	
	'Capabilities of the media access device.  For example, the device may support "Random Access", removable media and "Automatic Cleaning".  In this case, the values 3, 7 and 9 would be written to the array. 
	'Several of the enumerated values require some explanation: 1) Value 11, Supports Dual Sided Media, distinguishes a Device that can access both sides of dual sided Media, from a Device that reads only a single side and requires the Media to be flipped; and, 2) Value 12, Predismount Eject Not Required, indicates that Media does not have to be explicitly ejected from the Device before being accessed by a PickerElement.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("Capabilities of the media access device.  For example, the device may support ""Random Access"", removable media and ""Automatic Cleaning"".  In this case, the values 3, 7 and 9 would be written to the array. " & vbLf & "Several of the enumerated values require some explanation: 1) Value 11, Supports Dual Sided Media, distinguishes a Device that can access both sides of dual sided Media, from a Device that reads only a single side and requires the Media to be flipped; and, 2) Value 12, Predismount Eject Not Required, indicates that Media does not have to be explicitly ejected from the Device before being accessed by a PickerElement.")>  _
	Public ReadOnly Property Capabilities() As CapabilitiesValues()
		Get
			Dim arrEnumVals As System.Array
			' Each element is converted to Int32 and cast to the enum, producing a new array
			' on every read. Codes without an enum member are kept as plain numbers. Per the
			' description, entries line up by index with CapabilityDescriptions.
			arrEnumVals = CType(curObj("Capabilities"),System.Array)
			If (arrEnumVals Is Nothing) Then
				Return Nothing
			End If
			Dim arrRetEnums(arrEnumVals.Length - 1) As CapabilitiesValues
			Dim intCounter As Integer = 0
			Do While (intCounter < arrEnumVals.Length)
				arrRetEnums(intCounter) = CType(Convert.ToInt32(arrEnumVals.GetValue(intCounter)),CapabilitiesValues)
				intCounter = (intCounter + 1)
			Loop
			Return arrRetEnums
		End Get
	End Property
	
	'An array of free-form strings providing more detailed explanations for any of the access device features indicated in the Capabilities array. Note, each entry of this array is related to the entry in the Capabilities array that is located at the same index.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("An array of free-form strings providing more detailed explanations for any of the access device features indicated in the Capabilities array. Note, each entry of this array is related to the entry in the Capabilities array that is located at the same index.")>  _
	Public ReadOnly Property CapabilityDescriptions() As String()
		Get
			Return CType(curObj("CapabilityDescriptions"),String())
		End Get
	End Property
	
	'The Caption property is a short textual description (one-line string) of the object.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The Caption property is a short textual description (one-line string) of the object.")>  _
	Public ReadOnly Property Caption() As String
		Get
			' Reference-type getters such as this one return Nothing when the value is absent,
			' and have no separate IsXxxNull property.
			Return CType(curObj("Caption"),String)
		End Get
	End Property
	
	'A free form string indicating the algorithm or tool used by the device to support compression. If it is not possible or not desired to describe the compression scheme (perhaps because it is not known), recommend using the following words: "Unknown" to represent that it is not known whether the device supports compression capabilities or not, "Compressed" to represent that the device supports compression capabilities but either its compression scheme is not known or not disclosed, and "Not Compressed" to represent that the devices does not support compression capabilities.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("A free form string indicating the algorithm or tool used by the device to support compression. If it is not possible or not desired to describe the compression scheme (perhaps because it is not known), recommend using the following words: ""Unknown"" to represent that it is not known whether the device supports compression capabilities or not, ""Compressed"" to represent that the device supports compression capabilities but either its compression scheme is not known or not disclosed, and ""Not Compressed"" to represent that the devices does not support compression capabilities.")>  _
	Public ReadOnly Property CompressionMethod() As String
		Get
			Return CType(curObj("CompressionMethod"),String)
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
		Get
			If (curObj("ConfigManagerErrorCode") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'Indicates the Win32 Configuration Manager error code.  The following values may be returned: 
	'0	This device is working properly. 
	'1	This device is not configured correctly. 
	'2	Windows cannot load the driver for this device. 
	'3	The driver for this device might be corrupted, or your system may be running low on memory or other resources. 
	'4	This device is not working properly. One of its drivers or your registry might be corrupted. 
	'5	The driver for this device needs a resource that Windows cannot manage. 
	'6	The boot configuration for this device conflicts with other devices. 
	'7	Cannot filter. 
	'8	The driver loader for the device is missing. 
	'9	This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. 
	'10	This device cannot start. 
	'11	This device failed. 
	'12	This device cannot find enough free resources that it can use. 
	'13	Windows cannot verify this device's resources. 
	'14	This device cannot work properly until you restart your computer. 
	'15	This device is not working properly because there is probably a re-enumeration problem. 
	'16	Windows cannot identify all the resources this device uses. 
	'17	This device is asking for an unknown resource type. 
	'18	Reinstall the drivers for this device. 
	'19	Your registry might be corrupted. 
	'20	Failure using the VxD loader. 
	'21	System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. 
	'22	This device is disabled. 
	'23	System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. 
	'24	This device is not present, is not working properly, or does not have all its drivers installed. 
	'25	Windows is still setting up this device. 
	'26	Windows is still setting up this device. 
	'27	This device does not have valid log configuration. 
	'28	The drivers for this device are not installed. 
	'29	This device is disabled because the firmware of the device did not give it the required resources. 
	'30	This device is using an Interrupt Request (IRQ) resource that another device is using. 
	'31	This device is not working properly because Windows cannot load the drivers required for this device.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("Indicates the Win32 Configuration Manager error code.  The following values may be returned: " & vbLf &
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
		"31" & vbTab & "This device is not working properly because Windows cannot load the drivers required for this device."),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
		Get
			If (curObj("ConfigManagerErrorCode") Is Nothing) Then
				' An absent code reads as 0, which is the "working properly" member, so a
				' missing value looks like a healthy device unless
				' IsConfigManagerErrorCodeNull is checked. The enum is based on Long, hence
				' Convert.ToInt64.
				Return CType(Convert.ToInt64(0),ConfigManagerErrorCodeValues)
			Else
				Return CType(Convert.ToInt64(curObj("ConfigManagerErrorCode")),ConfigManagerErrorCodeValues)
			End If
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
		Get
			If (curObj("ConfigManagerUserConfig") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'Indicates whether the device is using a user-defined configuration.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("Indicates whether the device is using a user-defined configuration."),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property ConfigManagerUserConfig() As Boolean
		Get
			If (curObj("ConfigManagerUserConfig") Is Nothing) Then
				Return Convert.ToBoolean(0)
			Else
				Return CType(curObj("ConfigManagerUserConfig"),Boolean)
			End If
		End Get
	End Property
	
	'CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified.")>  _
	Public ReadOnly Property CreationClassName() As String
		Get
			Return CType(curObj("CreationClassName"),String)
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsDefaultBlockSizeNull() As Boolean
		Get
			If (curObj("DefaultBlockSize") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'Default block size, in bytes, for this device.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("Default block size, in bytes, for this device."),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property DefaultBlockSize() As System.UInt64
		Get
			If (curObj("DefaultBlockSize") Is Nothing) Then
				Return Convert.ToUInt64(0)
			Else
				Return CType(curObj("DefaultBlockSize"),System.UInt64)
			End If
		End Get
	End Property
	
	'The Description property provides a textual description of the object. 
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The Description property provides a textual description of the object. ")>  _
	Public ReadOnly Property Description() As String
		Get
			Return CType(curObj("Description"),String)
		End Get
	End Property
	
	'The DeviceID property contains a string uniquely identifying the disk drive with other devices on the system.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The DeviceID property contains a string uniquely identifying the disk drive with other devices on the system.")>  _
	Public ReadOnly Property DeviceID() As String
		Get
			Return CType(curObj("DeviceID"),String)
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsErrorClearedNull() As Boolean
		Get
			If (curObj("ErrorCleared") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'ErrorCleared is a boolean property indicating that the error reported in LastErrorCode property is now cleared.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("ErrorCleared is a boolean property indicating that the error reported in LastErrorCode property is now cleared."),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property ErrorCleared() As Boolean
		Get
			If (curObj("ErrorCleared") Is Nothing) Then
				Return Convert.ToBoolean(0)
			Else
				Return CType(curObj("ErrorCleared"),Boolean)
			End If
		End Get
	End Property
	
	'ErrorDescription is a free-form string supplying more information about the error recorded in LastErrorCode property, and information on any corrective actions that may be taken.
	<BrowsableAttribute(True),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("ErrorDescription is a free-form string supplying more information about the error recorded in LastErrorCode property, and information on any corrective actions that may be taken.")>  _
	Public ReadOnly Property ErrorDescription() As String
		Get
			Return CType(curObj("ErrorDescription"),String)
		End Get
	End Property
	
	'ErrorMethodology is a free-form string describing the type(s) of error detection and correction supported by this device.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("ErrorMethodology is a free-form string describing the type(s) of error detection and correction supported by this device.")>  _
	Public ReadOnly Property ErrorMethodology() As String
		Get
			Return CType(curObj("ErrorMethodology"),String)
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsIndexNull() As Boolean
		Get
			If (curObj("Index") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'The Index property indicates the physical drive number of the given drive. This member is filled by Get Drive Map Info.  A value of 0xFF indicates that the given drive does not map to a physical drive.
	'Example: 1
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The Index property indicates the physical drive number of the given drive. This member is filled by Get Drive Map Info.  A value of 0xFF indicates that the given drive does not map to a physical drive." & vbLf & "Example: 1"),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property Index() As System.UInt32
		Get
			' An absent value reads as 0, which is also a valid drive number. Per the
			' description, 0xFF (255) marks a drive with no physical mapping, so callers need
			' both IsIndexNull and a test for 255.
			If (curObj("Index") Is Nothing) Then
				Return Convert.ToUInt32(0)
			Else
				Return CType(curObj("Index"),System.UInt32)
			End If
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsInstallDateNull() As Boolean
		Get
			If (curObj("InstallDate") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed."),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property InstallDate() As DateTime
		Get
			If (Not (curObj("InstallDate")) Is Nothing) Then
				' Parsed with ToDateTime, so a malformed value makes this getter throw
				' ArgumentOutOfRangeException. An absent value returns Nothing, which for
				' DateTime is DateTime.MinValue.
				Return ToDateTime(CType(curObj("InstallDate"),String))
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	'The InterfaceType property indicates the interface type of physical disk drive.
	'Example: SCSI
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The InterfaceType property indicates the interface type of physical disk drive." & vbLf & "Example: SCSI")>  _
	Public ReadOnly Property InterfaceType() As String
		Get
			Return CType(curObj("InterfaceType"),String)
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsLastErrorCodeNull() As Boolean
		Get
			If (curObj("LastErrorCode") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'LastErrorCode captures the last error code reported by the logical device.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("LastErrorCode captures the last error code reported by the logical device."),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property LastErrorCode() As System.UInt32
		Get
			If (curObj("LastErrorCode") Is Nothing) Then
				Return Convert.ToUInt32(0)
			Else
				Return CType(curObj("LastErrorCode"),System.UInt32)
			End If
		End Get
	End Property
	
	'The Manufacturer property indicates the name of the disk drive manufacturer.
	'Example: Seagate
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The Manufacturer property indicates the name of the disk drive manufacturer." & vbLf & "Example: Seagate")>  _
	Public ReadOnly Property Manufacturer() As String
		Get
			Return CType(curObj("Manufacturer"),String)
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsMaxBlockSizeNull() As Boolean
		Get
			If (curObj("MaxBlockSize") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'Maximum block size, in bytes, for media accessed by this device.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("Maximum block size, in bytes, for media accessed by this device."),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property MaxBlockSize() As System.UInt64
		Get
			If (curObj("MaxBlockSize") Is Nothing) Then
				Return Convert.ToUInt64(0)
			Else
				Return CType(curObj("MaxBlockSize"),System.UInt64)
			End If
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsMaxMediaSizeNull() As Boolean
		Get
			If (curObj("MaxMediaSize") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'Maximum size, in Kbytes, of media supported by this device. KBytes is interpreted as the number of bytes multiplied by 1000 (NOT the number of bytes multiplied by 1024).
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("Maximum size, in Kbytes, of media supported by this device. KBytes is interpreted as the number of bytes multiplied by 1000 (NOT the number of bytes multiplied by 1024)."),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property MaxMediaSize() As System.UInt64
		Get
			If (curObj("MaxMediaSize") Is Nothing) Then
				Return Convert.ToUInt64(0)
			Else
				' One kilobyte here is 1000 bytes, so a value of 500 means 500,000 bytes, not
				' 512,000.
				Return CType(curObj("MaxMediaSize"),System.UInt64)
			End If
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsMediaLoadedNull() As Boolean
		Get
			If (curObj("MediaLoaded") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'The MediaLoaded property determines whether the media for a disk drive is loaded.  For fixed disk drives, this property will always be TRUE 
	'Values: TRUE or FALSE. If TRUE, the media is loaded.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The MediaLoaded property determines whether the media for a disk drive is loaded.  For fixed disk drives, this property will always be TRUE " & vbLf & "Values: TRUE or FALSE. If TRUE, the media is loaded."),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property MediaLoaded() As Boolean
		Get
			If (curObj("MediaLoaded") Is Nothing) Then
				Return Convert.ToBoolean(0)
			Else
				Return CType(curObj("MediaLoaded"),Boolean)
			End If
		End Get
	End Property
	
	'The MediaType property is the type of media used or accessed by this device.
	'Example: Removable media
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The MediaType property is the type of media used or accessed by this device." & vbLf & "Example: Removable media")>  _
	Public ReadOnly Property MediaType() As String
		Get
			Return CType(curObj("MediaType"),String)
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsMinBlockSizeNull() As Boolean
		Get
			If (curObj("MinBlockSize") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'Minimum block size, in bytes, for media accessed by this device.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("Minimum block size, in bytes, for media accessed by this device."),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property MinBlockSize() As System.UInt64
		Get
			If (curObj("MinBlockSize") Is Nothing) Then
				Return Convert.ToUInt64(0)
			Else
				Return CType(curObj("MinBlockSize"),System.UInt64)
			End If
		End Get
	End Property
	
	'The Model property indicates the manufacturer's model number of the disk drive.
	'Example: ST32171W
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The Model property indicates the manufacturer's model number of the disk drive." & vbLf & "Example: ST32171W")>  _
	Public ReadOnly Property Model() As String
		Get
			Return CType(curObj("Model"),String)
		End Get
	End Property
	
	'The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.")>  _
	Public ReadOnly Property Name() As String
		Get
			Return CType(curObj("Name"),String)
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsNeedsCleaningNull() As Boolean
		Get
			If (curObj("NeedsCleaning") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'Boolean indicating that the media access device needs cleaning. Whether manual or automatic cleaning is possible is indicated in the Capabilities array property. 
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("Boolean indicating that the media access device needs cleaning. Whether manual or automatic cleaning is possible is indicated in the Capabilities array property. "),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property NeedsCleaning() As Boolean
		Get
			If (curObj("NeedsCleaning") Is Nothing) Then
				Return Convert.ToBoolean(0)
			Else
				Return CType(curObj("NeedsCleaning"),Boolean)
			End If
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsNumberOfMediaSupportedNull() As Boolean
		Get
			If (curObj("NumberOfMediaSupported") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'When the media access device supports multiple individual media, this property defines the maximum number which can be supported or inserted.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("When the media access device supports multiple individual media, this property defines the maximum number which can be supported or inserted."),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property NumberOfMediaSupported() As System.UInt32
		Get
			If (curObj("NumberOfMediaSupported") Is Nothing) Then
				Return Convert.ToUInt32(0)
			Else
				Return CType(curObj("NumberOfMediaSupported"),System.UInt32)
			End If
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsPartitionsNull() As Boolean
		Get
			If (curObj("Partitions") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'The Partitions property indicates the number of partitions on this physical disk drive that are recognized by the operating system.
	'Example: 2
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The Partitions property indicates the number of partitions on this physical disk drive that are recognized by the operating system." & vbLf & "Example: 2"),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property Partitions() As System.UInt32
		Get
			If (curObj("Partitions") Is Nothing) Then
				Return Convert.ToUInt32(0)
			Else
				Return CType(curObj("Partitions"),System.UInt32)
			End If
		End Get
	End Property
	
	'Indicates the Win32 Plug and Play device ID of the logical device.  Example: *PNP030b
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("Indicates the Win32 Plug and Play device ID of the logical device.  Example: *PNP030b")>  _
	Public ReadOnly Property PNPDeviceID() As String
		Get
			Return CType(curObj("PNPDeviceID"),String)
		End Get
	End Property
	
	'Indicates the specific power-related capabilities of the logical device. The array values, 0="Unknown", 1="Not Supported" and 2="Disabled" are self-explanatory. The value, 3="Enabled" indicates that the power management features are currently enabled but the exact feature set is unknown or the information is unavailable. "Power Saving Modes Entered Automatically" (4) describes that a device can change its power state based on usage or other criteria. "Power State Settable" (5) indicates that the SetPowerState method is supported. "Power Cycling Supported" (6) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 ("Power Cycle"). "Timed Power On Supported" (7) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 ("Power Cycle") and the Time parameter set to a specific date and time, or interval, for power-on.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("Indicates the specific power-related capabilities of the logical device. The array values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-explanatory. The value, 3=""Enabled"" indicates that the power management features are currently enabled but the exact feature set is unknown or the information is unavailable. ""Power Saving Modes Entered Automatically"" (4) describes that a device can change its power state based on usage or other criteria. ""Power State Settable"" (5) indicates that the SetPowerState method is supported. ""Power Cycling Supported"" (6) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle"") and the Time parameter set to a specific date and time, or interval, for power-on.")>  _
	Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
		Get
			Dim arrEnumVals As System.Array
			arrEnumVals = CType(curObj("PowerManagementCapabilities"),System.Array)
			If (arrEnumVals Is Nothing) Then
				Return Nothing
			End If
			' Same conversion as Capabilities: a new typed array on every read, with unknown
			' codes kept as numbers.
			Dim arrRetEnums(arrEnumVals.Length - 1) As PowerManagementCapabilitiesValues
			Dim intCounter As Integer = 0
			Do While (intCounter < arrEnumVals.Length)
				arrRetEnums(intCounter) = CType(Convert.ToInt32(arrEnumVals.GetValue(intCounter)),PowerManagementCapabilitiesValues)
				intCounter = (intCounter + 1)
			Loop
			Return arrRetEnums
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
		Get
			If (curObj("PowerManagementSupported") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'Boolean indicating that the Device can be power managed - ie, put into a power save state. This boolean does not indicate that power management features are currently enabled, or if enabled, what features are supported. Refer to the PowerManagementCapabilities array for this information. If this boolean is false, the integer value 1, for the string, "Not Supported", should be the only entry in the PowerManagementCapabilities array.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("Boolean indicating that the Device can be power managed - ie, put into a power save state. This boolean does not indicate that power management features are currently enabled, or if enabled, what features are supported. Refer to the PowerManagementCapabilities array for this information. If this boolean is false, the integer value 1, for the string, ""Not Supported"", should be the only entry in the PowerManagementCapabilities array."),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property PowerManagementSupported() As Boolean
		Get
			If (curObj("PowerManagementSupported") Is Nothing) Then
				Return Convert.ToBoolean(0)
			Else
				' An absent value reads as False, the same as a device reporting that it
				' cannot be power managed.
				Return CType(curObj("PowerManagementSupported"),Boolean)
			End If
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSCSIBusNull() As Boolean
		Get
			If (curObj("SCSIBus") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'The SCSIBus property indicates the SCSI bus number of the disk drive.
	'Example: 0
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The SCSIBus property indicates the SCSI bus number of the disk drive." & vbLf & "Example: 0"),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property SCSIBus() As System.UInt32
		Get
			If (curObj("SCSIBus") Is Nothing) Then
				Return Convert.ToUInt32(0)
			Else
				Return CType(curObj("SCSIBus"),System.UInt32)
			End If
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSCSILogicalUnitNull() As Boolean
		Get
			If (curObj("SCSILogicalUnit") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'The SCSILogicalUnit property indicates the SCSI logical unit number (LUN) of the disk drive.
	'Example: 0
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The SCSILogicalUnit property indicates the SCSI logical unit number (LUN) of the disk drive." & vbLf & "Example: 0"),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property SCSILogicalUnit() As System.UInt16
		Get
			If (curObj("SCSILogicalUnit") Is Nothing) Then
				Return Convert.ToUInt16(0)
			Else
				Return CType(curObj("SCSILogicalUnit"),System.UInt16)
			End If
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSCSIPortNull() As Boolean
		Get
			If (curObj("SCSIPort") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'The SCSIPort property indicates the SCSI port number of the disk drive.
	'Example: 0
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The SCSIPort property indicates the SCSI port number of the disk drive." & vbLf & "Example: 0"),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property SCSIPort() As System.UInt16
		Get
			If (curObj("SCSIPort") Is Nothing) Then
				Return Convert.ToUInt16(0)
			Else
				Return CType(curObj("SCSIPort"),System.UInt16)
			End If
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSCSITargetIdNull() As Boolean
		Get
			If (curObj("SCSITargetId") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'The SCSITargetId property indicates the SCSI ID number of the disk drive.
	'Example: 0
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The SCSITargetId property indicates the SCSI ID number of the disk drive." & vbLf & "Example: 0"),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property SCSITargetId() As System.UInt16
		Get
			If (curObj("SCSITargetId") Is Nothing) Then
				Return Convert.ToUInt16(0)
			Else
				Return CType(curObj("SCSITargetId"),System.UInt16)
			End If
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSectorsPerTrackNull() As Boolean
		Get
			If (curObj("SectorsPerTrack") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'The SectorsPerTrack property indicates the number of sectors in each track for this physical disk drive.
	'Example: 63
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The SectorsPerTrack property indicates the number of sectors in each track for this physical disk drive." & vbLf & "Example: 63"),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property SectorsPerTrack() As System.UInt32
		Get
			If (curObj("SectorsPerTrack") Is Nothing) Then
				Return Convert.ToUInt32(0)
			Else
				Return CType(curObj("SectorsPerTrack"),System.UInt32)
			End If
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSignatureNull() As Boolean
		Get
			If (curObj("Signature") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'The Signature property is used to identify a disk. It can be used to identify a shared resource. 
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The Signature property is used to identify a disk. It can be used to identify a shared resource. "),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property Signature() As System.UInt32
		Get
			If (curObj("Signature") Is Nothing) Then
				Return Convert.ToUInt32(0)
			Else
				Return CType(curObj("Signature"),System.UInt32)
			End If
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSizeNull() As Boolean
		Get
			If (curObj("Size") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'The Size property indicates the size of the disk drive. It is calculated by multiplying the total number of cylinders, tracks in each cylinder, sectors in each track, and bytes in each sector.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The Size property indicates the size of the disk drive. It is calculated by multiplying the total number of cylinders, tracks in each cylinder, sectors in each track, and bytes in each sector."),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property Size() As System.UInt64
		Get
			' Read as reported, not computed here. With the example figures in these comments:
			' 657 cylinders × 64 tracks = 42,048 tracks; × 63 sectors = 2,649,024 sectors; ×
			' 512 bytes = 1,356,300,288 bytes.
			If (curObj("Size") Is Nothing) Then
				Return Convert.ToUInt64(0)
			Else
				Return CType(curObj("Size"),System.UInt64)
			End If
		End Get
	End Property
	
	'The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are "OK", "Degraded" and "Pred Fail". "Pred Fail" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are "Error", "Starting", "Stopping" and "Service". The latter, "Service", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither "OK" nor in one of the other states.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states.")>  _
	Public ReadOnly Property Status() As String
		Get
			Return CType(curObj("Status"),String)
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsStatusInfoNull() As Boolean
		Get
			If (curObj("StatusInfo") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'StatusInfo is a string indicating whether the logical device is in an enabled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this property does not apply to the logical device, the value, 5 ("Not Applicable"), should be used.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("StatusInfo is a string indicating whether the logical device is in an enabled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this property does not apply to the logical device, the value, 5 (""Not Applicable""), should be used."),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property StatusInfo() As StatusInfoValues
		Get
			If (curObj("StatusInfo") Is Nothing) Then
				' An absent value reads as INVALID_ENUM_VALUE, the same as for Availability.
				Return CType(Convert.ToInt32(0),StatusInfoValues)
			Else
				Return CType(Convert.ToInt32(curObj("StatusInfo")),StatusInfoValues)
			End If
		End Get
	End Property
	
	'The scoping System's CreationClassName.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The scoping System's CreationClassName.")>  _
	Public ReadOnly Property SystemCreationClassName() As String
		Get
			Return CType(curObj("SystemCreationClassName"),String)
		End Get
	End Property
	
	'The scoping System's Name.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The scoping System's Name.")>  _
	Public ReadOnly Property SystemName() As String
		Get
			Return CType(curObj("SystemName"),String)
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsTotalCylindersNull() As Boolean
		Get
			If (curObj("TotalCylinders") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'The TotalCylinders property indicates the total number of cylinders on the physical disk drive. Note: the value for this property is obtained through extended functions of BIOS interrupt 13h. The value may be inaccurate if the drive uses a translation scheme to support high capacity disk sizes. Consult the manufacturer for accurate drive specifications.
	'Example: 657
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The TotalCylinders property indicates the total number of cylinders on the physical disk drive. Note: the value for this property is obtained through extended functions of BIOS interrupt 13h. The value may be inaccurate if the drive uses a translation scheme to support high capacity disk sizes. Consult the manufacturer for accurate drive specifications." & vbLf & "Example: 657"),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property TotalCylinders() As System.UInt64
		Get
			If (curObj("TotalCylinders") Is Nothing) Then
				Return Convert.ToUInt64(0)
			Else
				Return CType(curObj("TotalCylinders"),System.UInt64)
			End If
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsTotalHeadsNull() As Boolean
		Get
			If (curObj("TotalHeads") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'The TotalHeads property indicates the total number of heads on the disk drive. Note: the value for this property is obtained through extended functions of BIOS interrupt 13h. The value may be inaccurate if the drive uses a translation scheme to support high capacity disk sizes. Consult the manufacturer for accurate drive specifications.
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The TotalHeads property indicates the total number of heads on the disk drive. Note: the value for this property is obtained through extended functions of BIOS interrupt 13h. The value may be inaccurate if the drive uses a translation scheme to support high capacity disk sizes. Consult the manufacturer for accurate drive specifications."),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property TotalHeads() As System.UInt32
		Get
			If (curObj("TotalHeads") Is Nothing) Then
				Return Convert.ToUInt32(0)
			Else
				Return CType(curObj("TotalHeads"),System.UInt32)
			End If
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsTotalSectorsNull() As Boolean
		Get
			If (curObj("TotalSectors") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'The TotalSectors property indicates the total number of sectors on the physical disk drive.  Note: the value for this property is obtained through extended functions of BIOS interrupt 13h. The value may be inaccurate if the drive uses a translation scheme to support high capacity disk sizes. Consult the manufacturer for accurate drive specifications.
	'Example: 2649024
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The TotalSectors property indicates the total number of sectors on the physical disk drive.  Note: the value for this property is obtained through extended functions of BIOS interrupt 13h. The value may be inaccurate if the drive uses a translation scheme to support high capacity disk sizes. Consult the manufacturer for accurate drive specifications." & vbLf & "Example: 2649024"),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property TotalSectors() As System.UInt64
		Get
			If (curObj("TotalSectors") Is Nothing) Then
				Return Convert.ToUInt64(0)
			Else
				Return CType(curObj("TotalSectors"),System.UInt64)
			End If
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsTotalTracksNull() As Boolean
		Get
			If (curObj("TotalTracks") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'The TotalTracks property indicates the total number of tracks on the physical disk drive. Note: the value for this property is obtained through extended functions of BIOS interrupt 13h. The value may be inaccurate if the drive uses a translation scheme to support high capacity disk sizes. Consult the manufacturer for accurate drive specifications.
	'Example: 42048
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The TotalTracks property indicates the total number of tracks on the physical disk drive. Note: the value for this property is obtained through extended functions of BIOS interrupt 13h. The value may be inaccurate if the drive uses a translation scheme to support high capacity disk sizes. Consult the manufacturer for accurate drive specifications." & vbLf & "Example: 42048"),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property TotalTracks() As System.UInt64
		Get
			If (curObj("TotalTracks") Is Nothing) Then
				Return Convert.ToUInt64(0)
			Else
				Return CType(curObj("TotalTracks"),System.UInt64)
			End If
		End Get
	End Property
	
	<Browsable(False),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsTracksPerCylinderNull() As Boolean
		Get
			If (curObj("TracksPerCylinder") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'The TracksPerCylinder property indicates the number of tracks in each cylinder on the physical disk drive. Note: the value for this property is obtained through extended functions of BIOS interrupt 13h. The value may be inaccurate if the drive uses a translation scheme to support high capacity disk sizes. Consult the manufacturer for accurate drive specifications.
	'Example: 64
	<BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	DescriptionAttribute("The TracksPerCylinder property indicates the number of tracks in each cylinder on the physical disk drive. Note: the value for this property is obtained through extended functions of BIOS interrupt 13h. The value may be inaccurate if the drive uses a translation scheme to support high capacity disk sizes. Consult the manufacturer for accurate drive specifications." & vbLf & "Example: 64"),  _
	TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property TracksPerCylinder() As System.UInt32
		Get
			If (curObj("TracksPerCylinder") Is Nothing) Then
				Return Convert.ToUInt32(0)
			Else
				Return CType(curObj("TracksPerCylinder"),System.UInt32)
			End If
		End Get
	End Property
	
	' Helper method to determine if an object is of the proper class.
	
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		' A path whose class name matches is accepted without contacting WMI. Any other path
		' is bound to a new ManagementObject, and reading that object's class fetches it from
		' WMI. The comparison ignores case under the invariant culture.
		If ((Not (path) Is Nothing)  _
					AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	' Helper method to determine if an object is of the proper class.
	
	Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
		' Accepts the object when its own class matches ManagementClassName, or when any
		' ancestor does, so instances of subclasses pass too.
		If ((Not (theObj) Is Nothing)  _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' __DERIVATION holds the names of the ancestor classes. A match there means theObj
			' is an instance of a subclass.
			Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
			If ((Not (parentClasses) Is Nothing)) Then
				Dim count As Integer = 0
				Do While (count < parentClasses.Length)
					If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
					count = (count + 1)
				Loop
			End If
		End If
		Return false
	End Function
	
	''' <summary>
	''' System.ComponentModel finds this method by its ShouldSerialize&lt;Property&gt; name,
	''' even though it is private, so renaming it or its property breaks the link. It reports a
	''' value only when WMI holds one, and WMIValueTypeConverter relies on that.
	''' </summary>
	Private Function ShouldSerializeAvailability() As Boolean
		If (IsAvailabilityNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeBytesPerSector() As Boolean
		If (IsBytesPerSectorNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
		If (IsConfigManagerErrorCodeNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
		If (IsConfigManagerUserConfigNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeDefaultBlockSize() As Boolean
		If (IsDefaultBlockSizeNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeErrorCleared() As Boolean
		If (IsErrorClearedNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeIndex() As Boolean
		If (IsIndexNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	' Converts a given datetime in DMTF format to System.DateTime.
	
	Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
		' A field written as asterisks keeps the matching DateTime.MinValue part (year 1,
		' month 1, day 1, 00:00:00), so a partly wildcarded string still yields a date.
		Dim initializer As System.DateTime = System.DateTime.MinValue
		Dim year As Integer = initializer.Year
		Dim month As Integer = initializer.Month
		Dim day As Integer = initializer.Day
		Dim hour As Integer = initializer.Hour
		Dim minute As Integer = initializer.Minute
		Dim second As Integer = initializer.Second
		Dim ticks As Long = 0
		Dim dmtf As String = dmtfDate
		Dim parsedDate As System.DateTime = System.DateTime.MinValue
		Dim tempString As String = String.Empty
		' Null or empty input throws ArgumentOutOfRangeException. VB string equality treats
		' Nothing and an empty string as equal.
		If (dmtf = Nothing) Then
			Throw New ArgumentOutOfRangeException
		End If
		If (dmtf.Length = 0) Then
			Throw New ArgumentOutOfRangeException
		End If
		' A DMTF datetime is exactly 25 characters. It holds yyyyMMddHHmmss, a separator at
		' index 14, six microsecond digits, a sign, and three digits of offset minutes. Any
		' other length throws before parsing starts.
		If (dmtf.Length <> 25) Then
			Throw New ArgumentOutOfRangeException
		End If
		Try 
			' Each field is read by fixed position. Only an all-asterisk field counts as
			' absent; a partly starred field fails to parse and throws.
			tempString = dmtf.Substring(0, 4)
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
			' Index 14 is the separator and is never read. Positions 15 to 20 hold the
			' microseconds.
			tempString = dmtf.Substring(15, 6)
			If ("******" <> tempString) Then
				' One tick is 100 ns, so microseconds times 10 give ticks. "250000" becomes
				' 2,500,000 ticks, a quarter second.
				ticks = (Long.Parse(tempString) * 10)
			End If
			' A field such as "-1" parses as a negative number, and this check rejects it
			' before it reaches the DateTime constructor.
			If (((((((year < 0) OrElse (month < 0)) OrElse (day < 0)) OrElse (hour < 0)) OrElse (minute < 0)) OrElse (minute < 0)) OrElse (second < 0)) OrElse (ticks < 0) Then
				Throw New ArgumentOutOfRangeException
			End If
		Catch e As Exception
			' Every parse failure, including a non-digit or a value too large for the target
			' type, surfaces as ArgumentOutOfRangeException rather than FormatException or
			' OverflowException. The original exception is not kept.
			Throw New ArgumentOutOfRangeException
		End Try
		' This is outside the Try, so an out-of-range month, day, hour, minute or second
		' throws ArgumentOutOfRangeException straight from the DateTime constructor.
		' Milliseconds stay 0 because the sub-second part is added as ticks on the next line.
		parsedDate = New System.DateTime(year, month, day, hour, minute, second, 0)
		parsedDate = parsedDate.AddTicks(ticks)
		' The offset is taken for the parsed date itself, so the daylight saving rule in force
		' on that date decides the shift.
		Dim tzOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(parsedDate)
		Dim tzDispOffset As Integer = 0
		Dim OffsetToBeAdjusted As Long = 0
		' 600,000,000 ticks make one minute (10,000,000 ticks per second times 60), so this is
		' the local UTC offset in minutes, for example 120 for a zone two hours ahead of UTC.
		Dim tzOffsetMins As Long = (tzOffset.Ticks / TimeSpan.TicksPerMinute)
		' Characters 22 to 24 are the offset digits. Three asterisks mean the string carries
		' no offset, and the clock time is then returned as parsed, with no shift.
		tempString = dmtf.Substring(22, 3)
		If ("***" <> tempString) Then
			' Starts one character earlier so the sign goes into the parse, giving signed
			' minutes such as +060 or -300.
			tempString = dmtf.Substring(21, 4)
			Try 
				tzDispOffset = Int32.Parse(tempString)
			Catch e As Exception
				Throw New ArgumentOutOfRangeException
			End Try
			' Shifts the parsed clock time from the offset written in the string to the local
			' offset. With a string offset of +060 and a local offset of +120, 120 - 60 = 60
			' minutes are added. With a string offset of -300 and a local offset of +060, 60 -
			' (-300) = 360 minutes are added.
			OffsetToBeAdjusted = (tzOffsetMins - tzDispOffset)
			parsedDate = parsedDate.AddMinutes(CType(OffsetToBeAdjusted,Double))
		End If
		Return parsedDate
	End Function
	
	' Converts a given System.DateTime object to DMTF datetime format.
	
	Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
		Dim utcString As String = String.Empty
		Dim tempString As String = String.Empty
		' This is the local zone's offset on the given date, daylight saving included. It
		' becomes the last four characters of the result.
		Dim span As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
		Dim tzOffsetMins As Long = (span.Ticks / TimeSpan.TicksPerMinute)
		' The offset field has room for only three digits, so an offset above 999 minutes
		' cannot be written. The date is then converted to UTC and written with a +000 offset.
		If (System.Math.Abs(tzOffsetMins) > 999) Then
			[date] = [date].ToUniversalTime
			utcString = "+000"
		Else
			If (span.Ticks >= 0) Then
				' A positive offset is padded to three digits after the sign: 60 minutes
				' becomes "+060", and zero becomes "+000".
				utcString = String.Format("+{0}",(span.Ticks / TimeSpan.TicksPerMinute).ToString.PadLeft(3, Char.Parse("0")))
			Else
				tempString = tzOffsetMins.ToString
				' For a negative offset, the minus sign is removed before padding and put back
				' in front. So -30 becomes "-030", not "0-30".
				utcString = String.Format("-{0}",tempString.Substring(1, (tempString.Length - 1)).PadLeft(3, Char.Parse("0")))
			End If
		End If
		' Each part is left-padded to its fixed width, so year 1 is written "0001" and month 3
		' is written "03".
		Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, Char.Parse("0"))
		dmtfDateTime = String.Format("{0}{1}",dmtfDateTime,[date].Month.ToString.PadLeft(2, Char.Parse("0")))
		dmtfDateTime = String.Format("{0}{1}",dmtfDateTime,[date].Day.ToString.PadLeft(2, Char.Parse("0")))
		dmtfDateTime = String.Format("{0}{1}",dmtfDateTime,[date].Hour.ToString.PadLeft(2, Char.Parse("0")))
		dmtfDateTime = String.Format("{0}{1}",dmtfDateTime,[date].Minute.ToString.PadLeft(2, Char.Parse("0")))
		dmtfDateTime = String.Format("{0}{1}",dmtfDateTime,[date].Second.ToString.PadLeft(2, Char.Parse("0")))
		dmtfDateTime = String.Format("{0}.",dmtfDateTime)
		Dim tempDate As System.DateTime = New System.DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
		' The ticks past the whole second, divided by ten, give microseconds: 2,500,000 ticks
		' become 250000.
		Dim microsec As Long = ((([date].Ticks - tempDate.Ticks) * 1000) \ TimeSpan.TicksPerMillisecond)
		tempString = microsec.ToString
		' Caps the microsecond field at six digits so the result stays 25 characters long, the
		' length ToDateTime requires.
		If (tempString.Length > 6) Then
			tempString = tempString.Substring(0, 6)
		End If
		dmtfDateTime = String.Format("{0}{1}",dmtfDateTime,tempString.PadLeft(6, Char.Parse("0")))
		' The result has the same 25-character layout that ToDateTime parses: fourteen date
		' and time digits, a dot, six microsecond digits, then a signed offset such as "+060".
		dmtfDateTime = String.Format("{0}{1}",dmtfDateTime,utcString)
		Return dmtfDateTime
	End Function
	
	''' <summary>
	''' Follows the same naming rule. It also hides the DateTime.MinValue that InstallDate
	''' returns when no date is stored.
	''' </summary>
	Private Function ShouldSerializeInstallDate() As Boolean
		If (IsInstallDateNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeLastErrorCode() As Boolean
		If (IsLastErrorCodeNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeMaxBlockSize() As Boolean
		If (IsMaxBlockSizeNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeMaxMediaSize() As Boolean
		If (IsMaxMediaSizeNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeMediaLoaded() As Boolean
		If (IsMediaLoadedNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeMinBlockSize() As Boolean
		If (IsMinBlockSizeNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeNeedsCleaning() As Boolean
		If (IsNeedsCleaningNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeNumberOfMediaSupported() As Boolean
		If (IsNumberOfMediaSupportedNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializePartitions() As Boolean
		If (IsPartitionsNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializePowerManagementSupported() As Boolean
		If (IsPowerManagementSupportedNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSCSIBus() As Boolean
		If (IsSCSIBusNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSCSILogicalUnit() As Boolean
		If (IsSCSILogicalUnitNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSCSIPort() As Boolean
		If (IsSCSIPortNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSCSITargetId() As Boolean
		If (IsSCSITargetIdNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSectorsPerTrack() As Boolean
		If (IsSectorsPerTrackNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSignature() As Boolean
		If (IsSignatureNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSize() As Boolean
		If (IsSizeNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeStatusInfo() As Boolean
		If (IsStatusInfoNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeTotalCylinders() As Boolean
		If (IsTotalCylindersNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeTotalHeads() As Boolean
		If (IsTotalHeadsNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeTotalSectors() As Boolean
		If (IsTotalSectorsNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeTotalTracks() As Boolean
		If (IsTotalTracksNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeTracksPerCylinder() As Boolean
		If (IsTracksPerCylinderNull = False) Then
			Return true
		End If
		Return false
	End Function
	
	' Method to commit the changes from the System.Management object to the actual
	' WMI object in the system.
	
	<Browsable(true)>  _
	Public Sub CommitObject()
		If (isEmbedded = False) Then
			' Put writes the object's current values back to WMI. For an instance from
			' CreateInstance, this is the step that actually creates it.
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	' Helper method to construct path from key properties. 
	
	Private Shared Function ConstructPath(ByVal keyDeviceID As String) As String
		Dim strPath As String = "root\CimV2:Win32_DiskDrive"
		' {1} is a double quote, so the key ends up quoted. For a key K the result is
		' root\CimV2:Win32_DiskDrive.DeviceID="K", with backslashes and quotes in K escaped.
		strPath = String.Format("{0}.DeviceID={1}{2}{1}",strPath,"""",keyDeviceID.Replace("\", "\\").Replace("""", "\"""))
		Return strPath
	End Function
	
	' Returns all instances of this class.
	
	Public Shared Function GetInstances() As DiskDriveCollection
		' Nothing is cast to EnumerationOptions so the call binds to the scope-and-options
		' overload rather than the string or string-array ones.
		Return GetInstances(Nothing, CType(Nothing, EnumerationOptions))
	End Function
	
	' Returns all instances of this class that match the given condition.
	
	Public Shared Function GetInstances(ByVal condition As String) As DiskDriveCollection
		' A Nothing scope lets StaticScope or the root\CimV2 default apply.
		Return GetInstances(Nothing, condition, Nothing)
	End Function
	
	' Returns all instances of this class with the given properties selected.
	
	Public Shared Function GetInstances(ByVal selectedProperties() As String) As DiskDriveCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	' Returns all instances of this class that match the given condition, with the given properties selected.
	
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As DiskDriveCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	' Returns all instances of this class from the given ManagementScope.
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As DiskDriveCollection
		' Scope precedence: the argument first, then StaticScope, then a new scope on
		' root\CimV2.
		If (mgmtScope Is Nothing) Then
			If ((statMgmtScope) Is Nothing) Then
				mgmtScope = New ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As New ManagementPath()
		pathObj.ClassName = "Win32_DiskDrive"
		pathObj.NamespacePath = "root\CimV2"
		Dim classObj As New ManagementClass(mgmtScope,pathObj,Nothing)
		' Options passed in are used exactly as given. Only the default options turn on
		' EnsureLocatable, which gives each returned object the system properties needed to
		' locate it again for Put, Delete and method calls.
		If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions()
			enumOptions.EnsureLocatable = true
		End If
		Return New DiskDriveCollection(classObj.GetInstances(enumOptions))
	End Function
	
	' Overload of GetInstances() that takes a WMI query string.
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As DiskDriveCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	' Overload of GetInstances() that takes an array of property names.
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As DiskDriveCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	' Overload of GetInstances() that takes a WMI query string and array of property names.
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As DiskDriveCollection
		If (mgmtScope Is Nothing) Then
			If ((statMgmtScope) Is Nothing) Then
				mgmtScope = New ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' condition is the text after WHERE, and selectedProperties limits the returned
		' properties. A property that was not selected is absent, so its value-type getter
		' reads 0 and its IsXxxNull property reports true. Passing Nothing for both returns
		' every instance with every property.
		Dim objectSearcher As New ManagementObjectSearcher(mgmtScope,New SelectQuery("Win32_DiskDrive",condition,selectedProperties))
		Dim enumOptions As New EnumerationOptions()
		' Unlike the overload that takes EnumerationOptions, this one always uses these
		' options, and the caller cannot change them.
		enumOptions.EnsureLocatable = true
		objectSearcher.Options = enumOptions
		Return New DiskDriveCollection(objectSearcher.Get)
	End Function
	
	' Creates a new instance from the WMI class.
	
	<Browsable(true)>  _
	Public Shared Function CreateInstance() As DiskDrive
		Dim mgmtScope As ManagementScope = Nothing
		If ((statMgmtScope) Is Nothing) Then
			mgmtScope = New ManagementScope()
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As New ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As New ManagementClass(mgmtScope,mgmtPath,Nothing)
		' The class creates an in-memory instance that does not exist in WMI until
		' CommitObject calls Put. CreateInstance returns a ManagementObject, so the result is
		' a bound wrapper.
		Return New DiskDrive(tmpMgmtClass.CreateInstance)
	End Function
	
	' Deletes the WMI object represented by this instance
	
	<Browsable(true)>  _
	Public Sub Delete()
		' Acts on the bound object, so it needs a wrapper built from a path or a
		' ManagementObject.
		PrivateLateBoundObject.Delete
	End Sub
	
	'Reset to the device.
	Public Function Reset() As System.UInt32
		' The embedded branch returns 0 without calling anything, and callers cannot tell that
		' 0 from a 0 returned by WMI. The same holds for SetPowerState.
		If (isEmbedded = False) Then
			Dim mthReset As ManagementBaseObject = Nothing
			Dim Reset_outParams As ManagementBaseObject
			' The WMI Reset method takes no inputs, so Nothing is passed. The ReturnValue from
			' the method is passed back unchanged.
			Reset_outParams = PrivateLateBoundObject.InvokeMethod("Reset", mthReset, Nothing)
			Return Convert.ToUInt32(Reset_outParams.Properties("ReturnValue").Value)
		Else
			Return Convert.ToUInt32(0)
		End If
	End Function
	
	'Sets power state of a logical device, the way a system knows how to power down hardware.
	Public Function SetPowerState(ByVal PowerState As System.UInt16, ByVal Time As DateTime) As System.UInt32
		If (isEmbedded = False) Then
			Dim SetPowerState_inParams As ManagementBaseObject = Nothing
			Dim SetPowerState_outParams As ManagementBaseObject
			' A fresh parameter object for the method, so the two inputs can be set by name.
			SetPowerState_inParams = PrivateLateBoundObject.GetMethodParameters("SetPowerState")
			' Sent as a raw number. A PowerManagementCapabilities entry of 5
			' (Power_State_Settable) is what marks the method as supported, and per the enum
			' comment PowerState 5 asks for a power cycle.
			SetPowerState_inParams("PowerState") = PowerState
			' Time is always sent, as a 25-character DMTF string carrying the local offset. No
			' overload leaves it out.
			SetPowerState_inParams("Time") = ToDmtfDateTime(Time)
			SetPowerState_outParams = PrivateLateBoundObject.InvokeMethod("SetPowerState", SetPowerState_inParams, Nothing)
			Return Convert.ToUInt32(SetPowerState_outParams.Properties("ReturnValue").Value)
		Else
			Return Convert.ToUInt32(0)
		End If
	End Function
	
	' Enumerator implementation for enumerating instances of the class.
	
	Public Class DiskDriveCollection
		Implements System.Collections.ICollection
		
		Private ObjectCollection As ManagementObjectCollection
		
		' Constructor to be called from GetInstances.
		
		Public Sub New(ByVal objCollection As ManagementObjectCollection)
			' Keeps the WMI result as it is. DiskDrive wrappers are made only when elements
			' are read.
			MyBase.New
			ObjectCollection = objCollection
		End Sub
		
		' Property returns the number of elements in the collection.
		' 0 if collection is empty.
		
		Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
			Get
				' Delegates to the WMI collection, whose Count may walk the whole result set.
				Return ObjectCollection.Count
			End Get
		End Property
		
		' Property indicates if the collection is synchronized (thread-safe).
		
		Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
			Get
				Return ObjectCollection.IsSynchronized
			End Get
		End Property
		
		' Property returns an object to be used for thread synchronization.
		
		Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
			Get
				' A lock taken on SyncRoot locks this wrapper, not the underlying
				' ManagementObjectCollection.
				Return Me
			End Get
		End Property
		
		' Method copies the collection contents to the supplied array at the given index.
		' 'index' represents the first slot the contents will be copied to.
		
		Public Sub CopyTo(ByVal [array] As Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			' The array first receives the raw ManagementObjects, and then each copied element
			' is replaced by a DiskDrive. The array's element type must accept both, which in
			' practice means Object.
			ObjectCollection.CopyTo([array],index)
			Dim i As Integer = index
			Dim lastIndex As Integer = (index + ObjectCollection.Count)
			Do While (i < lastIndex)
				[array].SetValue(New DiskDrive(CType([array].GetValue(i),ManagementObject)),i)
				i = (i + 1)
			Loop
		End Sub
		
		' Returns an enumerator that can iterate through the collection.
		
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			Return New DiskDriveEnumerator(ObjectCollection.GetEnumerator)
		End Function
		
		' Enumerator that can iterate through a DiskDriveCollection.
		
		Public Class DiskDriveEnumerator
			Implements System.Collections.IEnumerator
			
			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
			
			' Constructor to be called from DiskDriveCollection.GetEnumerator().
			
			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New
				ObjectEnumerator = objEnum
			End Sub
			
			' Property returns the current element in the collection.
			
			Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
				Get
					' A new DiskDrive, with its class check, is built on every read of
					' Current, so two reads return two different wrappers over the same
					' ManagementObject.
					Return New DiskDrive(CType(ObjectEnumerator.Current,ManagementObject))
				End Get
			End Property
			
			' Moves to the next element in the collection.
			
			Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
				Return ObjectEnumerator.MoveNext
			End Function
			
			' Resets the collection to the beginning.
			
			Public Sub Reset() Implements System.Collections.IEnumerator.Reset
				ObjectEnumerator.Reset
			End Sub
		End Class
	End Class
	
	' TypeConverter to handle null values for ValueType properties
	
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		Private baseConverter As TypeConverter
		
		''' <summary>
		''' The converter is created through this constructor with the property's type, so
		''' baseConverter is that type's usual converter. Every member forwards to it except
		''' ConvertTo.
		''' </summary>
		Public Sub New(ByVal baseType As Type)
			MyBase.New
			Me.baseConverter = TypeDescriptor.GetConverter(baseType)
		End Sub
		
		Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
			Return Me.baseConverter.CanConvertFrom(context, srcType)
		End Function
		
		Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
			Return Me.baseConverter.CanConvertTo(context, destinationType)
		End Function
		
		Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
			Return Me.baseConverter.ConvertFrom(context, culture, value)
		End Function
		
		Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
			Return Me.baseConverter.CreateInstance(context, dictionary)
		End Function
		
		Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetCreateInstanceSupported(context)
		End Function
		
		Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
			Return Me.baseConverter.GetProperties(context, value, attributeVar)
		End Function
		
		Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetPropertiesSupported(context)
		End Function
		
		Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
			Return Me.baseConverter.GetStandardValues(context)
		End Function
		
		Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetStandardValuesExclusive(context)
		End Function
		
		Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetStandardValuesSupported(context)
		End Function
		
		Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
			' When the property's ShouldSerialize method reports no WMI value, the text is
			' empty instead of the 0, False or MinValue the getter returns. Without a context,
			' such as a direct call, the value converts normally.
			If ((Not (context) Is Nothing)  _
						AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
				Return ""
			End If
			Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	' Embedded class to represent WMI system Properties.
	
	<TypeConverter(GetType(ExpandableObjectConverter))>  _
	Public Class ManagementSystemProperties
		
		Private PrivateLateBoundObject As ManagementBaseObject
		
		''' <summary>
		''' Holds a reference to the object, not its values, so every read below goes to the
		''' live object.
		''' </summary>
		Public Sub New(ByVal ManagedObject As ManagementBaseObject)
			MyBase.New
			PrivateLateBoundObject = ManagedObject
		End Sub
		
		<Browsable(True)>  _
		Public ReadOnly Property GENUS() As Integer
			Get
				' System property names begin with two underscores. __GENUS tells a class (1)
				' from an instance (2).
				Return CType(PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property
		
		<Browsable(True)>  _
		Public ReadOnly Property [CLASS]() As String
			Get
				Return CType(PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		<Browsable(True)>  _
		Public ReadOnly Property SUPERCLASS() As String
			Get
				Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		<Browsable(True)>  _
		Public ReadOnly Property DYNASTY() As String
			Get
				Return CType(PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		<Browsable(True)>  _
		Public ReadOnly Property RELPATH() As String
			Get
				Return CType(PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		<Browsable(True)>  _
		Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		<Browsable(True)>  _
		Public ReadOnly Property DERIVATION() As String()
			Get
				' The ancestor classes, nearest first; CheckIfProperClass reads the same
				' property.
				Return CType(PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property
		
		<Browsable(True)>  _
		Public ReadOnly Property [SERVER]() As String
			Get
				Return CType(PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property
		
		<Browsable(True)>  _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property
		
		<Browsable(True)>  _
		Public ReadOnly Property PATH() As String
			Get
				' The full path including server and namespace. RELPATH is the same path
				' without them.
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
End Class
