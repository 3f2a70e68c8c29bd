Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

' The Win32_UninterruptiblePowerSupply WMI class represents the capabilities and management capacity of an uninterruptible power supply (UPS).
Public Class UninterruptiblePowerSupply
	Inherits System.ComponentModel.Component


	''' <summary>
	''' Reads the same object as curObj, so its system values change only when that object does.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties

	' Private property to hold the WMI namespace in which the class resides.
	Private Shared CreatedWmiNamespace As String = "root\CimV2"

	' Private property to hold the name of WMI class which created this class.
	Private Shared CreatedClassName As String = "Win32_UninterruptiblePowerSupply"

	' Private member variable to hold the ManagementScope which is used by the various methods.
	Private Shared statMgmtScope As ManagementScope = Nothing

	''' <summary>
	''' Stays Nothing for embedded objects; code that dereferences it must run only when
	''' isEmbedded is False.
	''' </summary>
	Private PrivateLateBoundObject As ManagementObject

	Private AutoCommitProp As Boolean = True

	' Private variables for the embedded object case ...	
	Private embeddedObj As ManagementBaseObject 'Placeholder for the embedded object
	''' <summary>
	''' Either the bound ManagementObject or the embedded object. Every getter and the null
	''' checks read only this field.
	''' </summary>
	Private curObj As ManagementBaseObject		'Points to the embedded or regular object
	''' <summary>
	''' Decides whether Scope, Path, CommitObject and the WMI methods do anything; it is set
	''' only by the ManagementBaseObject constructor.
	''' </summary>
	Private isEmbedded As Boolean = false
	' The public Constructors  ....
	Public Sub New ()
		' Unbound instance: no path, no class check, default scope.
		Me.New(Nothing, Nothing, Nothing)
	End Sub

	Public Sub New (keyDeviceID As String) 
		' Example: keyDeviceID UPS1 gives the path
		' root\CimV2:Win32_UninterruptiblePowerSupply.DeviceID="UPS1".
		Me.New(Nothing, New ManagementPath(UninterruptiblePowerSupply.ConstructPath(keyDeviceID)), Nothing)
	End Sub

	Public Sub New (mgmtScope As ManagementScope, keyDeviceID As String) 
		Me.New(mgmtScope, New ManagementPath(UninterruptiblePowerSupply.ConstructPath(keyDeviceID)), Nothing)
	End Sub

	Public Sub New (path As ManagementPath, getOptions As ObjectGetOptions) 
		Me.New(Nothing, path, getOptions)
	End Sub 
		
	Public Sub New (mgmtScope As ManagementScope, path As ManagementPath) 
		Me.New(mgmtScope, path, Nothing)
	End Sub 
	
	Public Sub New (path As ManagementPath) 
		Me.New(Nothing, path, Nothing)
	End Sub 

	''' <summary>
	''' Main constructor. With no path, no class check is made and the object is left unbound. A
	''' scope of Nothing is passed to ManagementObject as is; StaticScope is not consulted by
	''' any constructor.
	''' </summary>
	Public Sub New (mgmtScope As ManagementScope, path As ManagementPath, getOptions As ObjectGetOptions) 
		MyBase.New()
		If ((Not (path) Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
			Throw New ArgumentException ("Class name does not match.")
		End If
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		' curObj is what every property getter reads, so each constructor has to set it.
		curObj = PrivateLateBoundObject
	End Sub 

	''' <summary>
	''' Wraps an existing object of this class or a subclass. The result is not embedded, so
	''' Scope, Path, CommitObject, Delete and the methods act on that object.
	''' </summary>
	Public Sub New (theObject As ManagementObject)
		MyBase.New()
		If (CheckIfProperClass(CType(theObject,ManagementBaseObject))=true) Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj= PrivateLateBoundObject
		Else
			Throw New ArgumentException ("Class name does not match.")
		End If	
	End Sub

	''' <summary>
	''' Embedded case: the object is held without a ManagementObject, so PrivateLateBoundObject
	''' stays Nothing. Scope and Path return Nothing, commits are skipped, and Reset and
	''' SetPowerState return 0 without calling WMI. A ManagementObject argument selects the
	''' overload above instead, not this one.
	''' </summary>
	Public Sub New (theObject As ManagementBaseObject)
		MyBase.New()
		If (CheckIfProperClass(theObject) = True) Then 
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj= embeddedObj
			isEmbedded = true  
		Else
			Throw New ArgumentException ("Class name does not match.")
		End If	
	End Sub

	' Property returns the namespace of the WMI class.
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property OriginatingNamespace() As String 
		Get
			return "root\CimV2"
		End Get
	End Property

	' Property returns the ManagementClass used to get the WMI class.
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' While a constructor is still running, curObj is Nothing, so the class check made
			' there compares against Win32_UninterruptiblePowerSupply. Once an object is held,
			' its own __CLASS is used, which may name a subclass.
			dim strRet As String = CreatedClassName
			If (Not (curObj) Is Nothing) Then
				If (Not (curObj.ClassPath) Is Nothing) Then
					strRet = CStr(curObj("__CLASS"))
					' A missing or empty __CLASS falls back to the fixed class name, so this
					' property never returns Nothing.
					If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property
	
	' Property pointing to an embedded ManagementSystemProperties object
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True)>  _
	public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property	
	
	' Property returning the underlying ManagementObject
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>  _
	Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			' Gives the embedded object when embedded, otherwise the bound ManagementObject.
			Return curObj
		End Get
	End Property

	' ManagementScope property to set the WMI namespace on which the various methods 
	' will be targetted.  
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True)> _
	Public Property Scope() As ManagementScope 
		Get
			' An embedded object has no scope of its own, so Nothing is returned and a value
			' set below is ignored.
			If (isEmbedded = False) Then
				Return PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set (Value As ManagementScope) 
			If (isEmbedded = False) Then
				PrivateLateBoundObject.Scope = Value
			End If
		End Set
	End Property

	' Property for managing whether the object is automatically committed when calling a method.
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>  _
	Public Property AutoCommit() As Boolean 
		Get
			Return AutoCommitProp
		End Get
		Set (Value As Boolean)
			AutoCommitProp = Value
		End Set
	End Property

	' The ManagementPath of the underlying WMI object.
	<Browsable(True)> _
	Public Property Path() As ManagementPath
		Get
			If (isEmbedded = False) Then
				Return PrivateLateBoundObject.Path 
			Else
				Return Nothing
			End If
		End Get
		Set (Value As ManagementPath)
			If (isEmbedded = False) Then
				' The new path is validated before it is assigned, so a failed check throws
				' and leaves the old path in place. A path naming another class may cause a
				' WMI read during the check.
				If (CheckIfProperClass(Nothing, Value, Nothing) <> True) Then 
					Throw New ArgumentException ("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = Value
			End If
		End Set
	End Property

	' Public static scope property which is used by the various methods.
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True)>  _
	Public Shared Property StaticScope() As ManagementScope 
		Get
			Return statMgmtScope
		End Get
		Set (Value As ManagementScope) 
			' Applies to every later GetInstances and CreateInstance call in the process that
			' passes no scope. Setting Nothing restores the default local root\CimV2 scope.
			statMgmtScope = value
		End Set
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsActiveInputVoltageNull() As Boolean 
		Get
			if IsNothing(curObj("ActiveInputVoltage")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property
	
	' The ActiveInputVoltage property indicates which input voltage range is 
	' currently in use.  Range 1, 2 or both can be specified using the values 3, 4 or 5, respectively.
	' If the Supply is not currently drawing power, the value 6 ("Neither") can be specified. 
	' This information is necessary in the case of a UPS, a subclass of PowerSupply.
	<TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True), Description("ActiveInputVoltage indicates which input voltage range is currently in use. Range 1, 2 or both can be specified using the values 3, 4 or 5, respectively. If the Supply is not currently drawing power, the value 6 (""Neither"") can be specified. This information is necessary in the case of a UPS, a subclass of PowerSupply.")> _
	Public ReadOnly Property ActiveInputVoltage() As ActiveInputVoltageValues 
		Get
			If IsNothing(curObj("ActiveInputVoltage")) = True then
				' A null value maps to 0, INVALID_ENUM_VALUE, which WMI does not use for this
				' property. CType does no validation, so a number the enum does not name is
				' still returned as is.
				Return CType(System.Convert.ToInt32(0),ActiveInputVoltageValues)
			Else
				Return CType(System.Convert.ToInt32(curObj("ActiveInputVoltage")),ActiveInputVoltageValues)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsAvailabilityNull() As Boolean 
		Get
			if IsNothing(curObj("Availability")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' The availability and status of the device.  For example, the Availability property 
	' indicates that the device is running and has full power (value=3), or is in a warning (4),
	' test (5), degraded (10) or power save state (values 13-15 and 17). Regarding the 
	' power saving states, these are defined as follows: Value 13 ("Power Save - Unknown")
	' indicates that the device is known to be in a power save mode, but its exact status in 
	' this mode is unknown; 14 ("Power Save - Low Power Mode") indicates that the 
	' device is in a power save state but still functioning, and may exhibit degraded 
	' performance; 15 ("Power Save - Standby") describes that the device is not 
	' functioning but could be brought to full power 'quickly'; and value 17 ("Power 
	' Save - Warning") indicates that the device is in a warning state, though also in 
	' a power save mode.
	<Browsable(True), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The availability and status of the device.  For example, the Availability property indicates that the device is running and has full power (value=3), or is in a warning (4), test (5), degraded (10) or power save state (values 13-15 and 17). Regarding the power saving states, these are defined as follows: Value 13 (""Power Save - Unknown"") indicates that the device is known to be in a power save mode, but its exact status in this mode is unknown; 14 (""Power Save - Low Power Mode"") indicates that the device is in a power save state but still functioning, and may exhibit degraded performance; 15 (""Power Save - Standby"") describes that the device is not functioning but could be brought to full power 'quickly'; and value 17 (""Power Save - Warning"") indicates that the device is in a warning state, though also in a power save mode.")> _
	Public ReadOnly Property Availability() As AvailabilityValues 
		Get
			If IsNothing(curObj("Availability")) = True then
				' Null reads as 0, INVALID_ENUM_VALUE; IsAvailabilityNull tells no value apart
				' from a real state.
				Return CType(System.Convert.ToInt32(0),AvailabilityValues)
			Else
				Return CType(System.Convert.ToInt32(curObj("Availability")),AvailabilityValues)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsBatteryInstalledNull() As Boolean 
		Get
			if IsNothing(curObj("BatteryInstalled")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' The BatteryInstalled property determines whether a battery is 
	' installed on the device.
	' Values: TRUE or FALSE. If TRUE, a battery is installed.
	<Browsable(True), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The BatteryInstalled property determines whether a battery is installed on the device." + vbLf +"Values: TRUE or FALSE. If TRUE, a battery is installed.")> _
	Public ReadOnly Property BatteryInstalled() As Boolean 
		Get
			If IsNothing(curObj("BatteryInstalled")) = True then
				' Null reads as False. A False result therefore does not prove the UPS
				' reported False; check IsBatteryInstalledNull.
				Return CType(0,Boolean)
			Else
				Return CType(curObj("BatteryInstalled"),Boolean)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsCanTurnOffRemotelyNull() As Boolean 
		Get
			if IsNothing(curObj("CanTurnOffRemotely")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' The CanTurnOffRemotely property determines whether the power 
	' supply can be turned off remotely.
	' Values: TRUE or FALSE. If TRUE, the power supply can be turned off remotely.
	<Browsable(True), Description("The CanTurnOffRemotely property determines whether the power supply can be turned off remotely." + vbLf +"Values: TRUE or FALSE. If TRUE, the power supply can be turned off remotely."), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property CanTurnOffRemotely() As Boolean 
		Get
			If IsNothing(curObj("CanTurnOffRemotely")) = True then
				Return CType(0,Boolean)
			Else
				Return CType(curObj("CanTurnOffRemotely"),Boolean)
			End If
		End Get
	End Property

	' The Caption property is a short textual description (one-line string) of the object.
	<Browsable(True), DescriptionAttribute("The Caption property is a short textual description (one-line string) of the object."), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Caption() As String 
		Get
			' String properties need no null flag: CStr of a null WMI value gives Nothing.
			Return CStr(curObj("Caption"))
		End Get		
	End Property

	' The CommandFile property specifies the name of a command file to 
	' execute immediately before shutting down.
	<Browsable(True), DescriptionAttribute("The CommandFile property specifies the name of a command file to execute immediately before shutting down."), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property CommandFile() As String 
		Get
			Return CStr(curObj("CommandFile"))
		End Get		
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean 
		Get
			if IsNothing(curObj("ConfigManagerErrorCode")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' Indicates the Win32 Configuration Manager error code.  The following values 
	' may be returned: 
	' 0	This device is working properly. 
	' 1	This device is not configured correctly. 
	' 2	Windows cannot load the driver for this device. 
	' 3	The driver for this device might be corrupted, or your system may be running low on memory or other resources. 
	' 4	This device is not working properly. One of its drivers or your registry might be corrupted. 
	' 5	The driver for this device needs a resource that Windows cannot manage. 
	' 6	The boot configuration for this device conflicts with other devices. 
	' 7	Cannot filter. 
	' 8	The driver loader for the device is missing. 
	' 9	This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. 
	' 10	This device cannot start. 
	' 11	This device failed. 
	' 12	This device cannot find enough free resources that it can use. 
	' 13	Windows cannot verify this device's resources. 
	' 14	This device cannot work properly until you restart your computer. 
	' 15	This device is not working properly because there is probably a re-enumeration problem. 
	' 16	Windows cannot identify all the resources this device uses. 
	' 17	This device is asking for an unknown resource type. 
	' 18	Reinstall the drivers for this device. 
	' 19	Your registry might be corrupted. 
	' 20	Failure using the VxD loader. 
	' 21	System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. 
	' 22	This device is disabled. 
	' 23	System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. 
	' 24	This device is not present, is not working properly, or does not have all its drivers installed. 
	' 25	Windows is still setting up this device. 
	' 26	Windows is still setting up this device. 
	' 27	This device does not have valid log configuration. 
	' 28	The drivers for this device are not installed. 
	' 29	This device is disabled because the firmware of the device did not give it the required resources. 
	' 30	This device is using an Interrupt Request (IRQ) resource that another device is using. 
	' 31	This device is not working properly because Windows cannot load the drivers required for this device. 
	<Browsable(True), Description("Indicates the Win32 Configuration Manager error code.  The following values may be returned: " + vbLf + "0" + vbTab + "This device is working properly. " + vbLf + "1" + vbTab + "This device is not configured correctly. " + vbLf + "2" + vbTab + "Windows cannot load the driver for this device. " + vbLf + "3" + vbTab + "The driver for this device might be corrupted, or your system may be running low on memory or other resources. " + vbLf + "4" + vbTab + "This device is not working properly. One of its drivers or your registry might be corrupted. " + vbLf + "5" + vbTab + "The driver for this device needs a resource that Windows cannot manage. " + vbLf + "6" + vbTab + "The boot configuration for this device conflicts with other devices. " + vbLf + "7" + vbTab + "Cannot filter. " + vbLf + "8" + vbTab + "The driver loader for the device is missing. " + vbLf + "9" + vbTab + "This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. " + vbLf + "10" + vbTab + "This device cannot start. " + vbLf + "11" + vbTab + "This device failed. " + vbLf + "12" + vbTab + "This device cannot find enough free resources that it can use. " + vbLf + "13" + vbTab + "Windows cannot verify this device's resources. " + vbLf + "14" + vbTab + "This device cannot work properly until you restart your computer. " + vbLf + "15" + vbTab + "This device is not working properly because there is probably a re-enumeration problem. " + vbLf + "16" + vbTab + "Windows cannot identify all the resources this device uses. " + vbLf + "17" + vbTab + "This device is asking for an unknown resource type. " + vbLf + "18" + vbTab + "Reinstall the drivers for this device. " + vbLf + "19" + vbTab + "Your registry might be corrupted. " + vbLf + "20" + vbTab + "Failure using the VxD loader. " + vbLf + "21" + vbTab + "System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. " + vbLf + "22" + vbTab + "This device is disabled. " + vbLf + "23" + vbTab + "System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. " + vbLf + "24" + vbTab + "This device is not present, is not working properly, or does not have all its drivers installed. " + vbLf + "25" + vbTab + "Windows is still setting up this device. " + vbLf + "26" + vbTab + "Windows is still setting up this device. " + vbLf + "27" + vbTab + "This device does not have valid log configuration. " + vbLf + "28" + vbTab + "The drivers for this device are not installed. " + vbLf + "29" + vbTab + "This device is disabled because the firmware of the device did not give it the required resources. " + vbLf + "30" + vbTab + "This device is using an Interrupt Request (IRQ) resource that another device is using. " + vbLf + "31" + vbTab + "This device is not working properly because Windows cannot load the drivers required for this device."), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
	Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues 
		Get
			If IsNothing(curObj("ConfigManagerErrorCode")) = True then
				' Converted through Int64 because the enum's underlying type is Long. Null
				' gives 0, which the enum names "working properly", so
				' IsConfigManagerErrorCodeNull is the only way to tell no value from a real
				' code 0.
				Return CType(System.Convert.ToInt64(0),ConfigManagerErrorCodeValues)
			Else
				Return CType(System.Convert.ToInt64(curObj("ConfigManagerErrorCode")),ConfigManagerErrorCodeValues)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean 
		Get
			if IsNothing(curObj("ConfigManagerUserConfig")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' Indicates whether the device is using a user-defined configuration.
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverterAttribute(GetType(WMIValueTypeConverter)), Description("Indicates whether the device is using a user-defined configuration.")> _
	Public ReadOnly Property ConfigManagerUserConfig() As Boolean 
		Get
			If IsNothing(curObj("ConfigManagerUserConfig")) = True then
				Return CType(0,Boolean)
			Else
				Return CType(curObj("ConfigManagerUserConfig"),Boolean)
			End If
		End Get
	End Property

	' CreationClassName indicates the name of the class or the subclass used in 
	' the creation of an instance. When used with the other key properties of 
	' this class, this property allows all instances of this class and its 
	' subclasses to be uniquely identified.
	<Browsable(True), DescriptionAttribute("CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified."), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property CreationClassName() As String 
		Get
			Return CStr(curObj("CreationClassName"))
		End Get		
	End Property

	' The Description property provides a textual description of the object. 
	<Browsable(True), DescriptionAttribute("The Description property provides a textual description of the object. "), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Description() As String 
		Get
			Return CStr(curObj("Description"))
		End Get		
	End Property

	' The DeviceID property contains a string uniquely identifying this UPS 
	' device with other devices on the system.
	<Browsable(True), DescriptionAttribute("The DeviceID property contains a string uniquely identifying this UPS device with other devices on the system."), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property DeviceID() As String 
		Get
			Return CStr(curObj("DeviceID"))
		End Get		
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsErrorClearedNull() As Boolean 
		Get
			if IsNothing(curObj("ErrorCleared")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' ErrorCleared is a boolean property indicating that the error reported in 
	' LastErrorCode property is now cleared.
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverterAttribute(GetType(WMIValueTypeConverter)), Description("ErrorCleared is a boolean property indicating that the error reported in LastErrorCode property is now cleared.")> _
	Public ReadOnly Property ErrorCleared() As Boolean 
		Get
			If IsNothing(curObj("ErrorCleared")) = True then
				Return CType(0,Boolean)
			Else
				Return CType(curObj("ErrorCleared"),Boolean)
			End If
		End Get
	End Property

	' ErrorDescription is a free-form string supplying more information about 
	' the error recorded in LastErrorCode property, and information on any 
	' corrective actions that may be taken.
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("ErrorDescription is a free-form string supplying more information about the error recorded in LastErrorCode property, and information on any corrective actions that may be taken.")>  _
	Public ReadOnly Property ErrorDescription() As String 
		Get
			Return CStr(curObj("ErrorDescription"))
		End Get		
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsEstimatedChargeRemainingNull() As Boolean 
		Get
			if IsNothing(curObj("EstimatedChargeRemaining")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' An estimate of the percentage of full charge remaining for a UPS (that 
	' uses battery technology).
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True), TypeConverterAttribute(GetType(WMIValueTypeConverter)), Description("An estimate of the percentage of full charge remaining for a UPS (that uses battery technology).")>  _
	Public ReadOnly Property EstimatedChargeRemaining() As UInt16 
		Get
			If IsNothing(curObj("EstimatedChargeRemaining")) = True then
				Return CType(0,UInt16)
			Else
				' DirectCast requires the boxed value to be exactly UInt16; any other numeric
				' type throws InvalidCastException instead of converting. Null reads as 0, the
				' same as an empty battery, unless IsEstimatedChargeRemainingNull is checked.
				Return DirectCast(curObj("EstimatedChargeRemaining"), UInt16)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsEstimatedRunTimeNull() As Boolean 
		Get
			if IsNothing(curObj("EstimatedRunTime")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' EstimatedRunTime is an estimate in minutes of the time to battery, 
	' generator, ... depletion under the present load conditions if the 
	' utility power is off, or lost and remains off.
	<Browsable(True), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("EstimatedRunTime is an estimate in minutes of the time to battery, generator, ... depletion under the present load conditions if the utility power is off, or lost and remains off.")>  _
	Public ReadOnly Property EstimatedRunTime() As UInt32 
		Get
			If IsNothing(curObj("EstimatedRunTime")) = True then
				Return CType(0,UInt32)
			Else
				' In minutes. Null also reads as 0, which looks like a depleted runtime.
				Return DirectCast(curObj("EstimatedRunTime"), UInt32)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsFirstMessageDelayNull() As Boolean 
		Get
			if IsNothing(curObj("FirstMessageDelay")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' The FirstMessageDelay property specifies the length of time between initial 
	' power failure and the first message sent to users. If power is restored 
	' within the FirstMessageDelay time, no message is sent, although the event 
	' is logged.
	<Browsable(True), Description("The FirstMessageDelay property specifies the length of time between initial power failure and the first message sent to users. If power is restored within the FirstMessageDelay time, no message is sent, although the event is logged."), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property FirstMessageDelay() As UInt32 
		Get
			If IsNothing(curObj("FirstMessageDelay")) = True then
				Return CType(0,UInt32)
			Else
				Return DirectCast(curObj("FirstMessageDelay"), UInt32)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsInstallDateNull() As Boolean 
		Get
			if IsNothing(curObj("InstallDate")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' The InstallDate property is datetime value indicating when the object 
	' was installed. A lack of a value does not indicate that the object is 
	' not installed.
	<Browsable(True), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.")>  _
	Public ReadOnly Property InstallDate() As DateTime
		Get
			' Null gives DateTime.MinValue. A present value goes through ToDateTime, so a
			' malformed string throws ArgumentOutOfRangeException and a valid one comes back
			' in this machine's local time.
			If (Not (curObj("InstallDate") Is Nothing)) Then
				Return ToDateTime(CStr(curObj("InstallDate")))
			Else
				Return DateTime.MinValue
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsIsSwitchingSupplyNull() As Boolean 
		Get
			if IsNothing(curObj("IsSwitchingSupply")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' Boolean indicating that the power supply is a switching (vs. linear) supply.
	<TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True), Description("Boolean indicating that the power supply is a switching (vs. linear) supply.")>  _
	Public ReadOnly Property IsSwitchingSupply() As Boolean 
		Get
			If IsNothing(curObj("IsSwitchingSupply")) = True then
				Return CType(0,Boolean)
			Else
				Return CType(curObj("IsSwitchingSupply"),Boolean)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsLastErrorCodeNull() As Boolean 
		Get
			if IsNothing(curObj("LastErrorCode")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' LastErrorCode captures the last error code reported by the logical 
	' device.
	<Browsable(True), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("LastErrorCode captures the last error code reported by the logical device.")>  _
	Public ReadOnly Property LastErrorCode() As UInt32 
		Get
			If IsNothing(curObj("LastErrorCode")) = True then
				Return CType(0,UInt32)
			Else
				Return DirectCast(curObj("LastErrorCode"), UInt32)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsLowBatterySignalNull() As Boolean 
		Get
			if IsNothing(curObj("LowBatterySignal")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' The LowBatterySignal property determines whether the power 
	' supply has a low battery signal.
	' Values: TRUE or FALSE. If TRUE, the power supply has a low battery signal.
	<Browsable(True), Description("The LowBatterySignal property determines whether the power supply has a low battery signal." + vbLf +"Values: TRUE or FALSE. If TRUE, the power supply has a low battery signal."), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LowBatterySignal() As Boolean 
		Get
			If IsNothing(curObj("LowBatterySignal")) = True then
				Return CType(0,Boolean)
			Else
				Return CType(curObj("LowBatterySignal"),Boolean)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsMessageIntervalNull() As Boolean 
		Get
			if IsNothing(curObj("MessageInterval")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' The MessageInterval property specifies the length of time between 
	' messages sent to users to inform the users of power failure.
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The MessageInterval property specifies the length of time between messages sent to users to inform the users of power failure."), TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property MessageInterval() As UInt32 
		Get
			If IsNothing(curObj("MessageInterval")) = True then
				Return CType(0,UInt32)
			Else
				Return DirectCast(curObj("MessageInterval"), UInt32)
			End If
		End Get
	End Property

	' The Name property defines the label by which the object is known. 
	' When subclassed, the Name property can be overridden to be a Key 
	' property.
	<Browsable(True), DescriptionAttribute("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property."), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Name() As String 
		Get
			Return CStr(curObj("Name"))
		End Get		
	End Property

	' Indicates the Win32 Plug and Play device ID of the logical device.  
	' Example: *PNP030b
	<Browsable(True), Description("Indicates the Win32 Plug and Play device ID of the logical device.  Example: *PNP030b"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property PNPDeviceID() As String 
		Get
			Return CStr(curObj("PNPDeviceID"))
		End Get		
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsPowerFailSignalNull() As Boolean 
		Get
			if IsNothing(curObj("PowerFailSignal")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' The PowerFailSignal property determines whether the power 
	' supply has a power failure signal.
	' Values: TRUE or FALSE. If TRUE, the power supply has a power failure signal.
	<Browsable(True), Description("The PowerFailSignal property determines whether the power supply has a power failure signal." + vbLf +"Values: TRUE or FALSE. If TRUE, the power supply has a power failure signal."), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property PowerFailSignal() As Boolean 
		Get
			If IsNothing(curObj("PowerFailSignal")) = True then
				Return CType(0,Boolean)
			Else
				Return CType(curObj("PowerFailSignal"),Boolean)
			End If
		End Get
	End Property

	' Indicates the specific power-related capabilities of the logical device. 
	' The array values, 0="Unknown", 1="Not Supported" and 2="Disabled" are self-explanatory. 
	' The value, 3="Enabled" indicates that the power management features are currently enabled but the exact feature set is
	' unknown or the information is unavailable. 
	' "Power Saving Modes Entered Automatically" (4) describes that a device can change its power state based on usage 
	' or other criteria. 
	' "Power State Settable" (5) indicates that the SetPowerState method is supported. 
	' "Power Cycling Supported" (6) indicates that the SetPowerState method can be invoked 
	' with the PowerState input variable set to 5 ("Power Cycle"). 
	' "Timed Power On Supported" (7) indicates that the SetPowerState method can be invoked 
	' with the PowerState input variable set to 5 ("Power Cycle") and the Time parameter set to a specific date and time, or interval, for power-on.
	<Browsable(True), Description("Indicates the specific power-related capabilities of the logical device. The array values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-explanatory. The value, 3=""Enabled"" indicates that the power management features are currently enabled but the exact feature set is unknown or the information is unavailable. ""Power Saving Modes Entered Automatically"" (4) describes that a device can change its power state based on usage or other criteria. ""Power State Settable"" (5) indicates that the SetPowerState method is supported. ""Power Cycling Supported"" (6) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle"") and the Time parameter set to a specific date and time, or interval, for power-on."), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues ()
		Get
			Dim arrEnumArray As System.Array
			Dim arrEnumCount As Integer
			' WMI's array is not of the enum type and cannot be cast as a whole, so it is
			' copied element by element.
			arrEnumArray = CType(curObj("PowerManagementCapabilities"),System.Array)
			If arrEnumArray Is Nothing Then
				Return Nothing
			End If
			Dim arrRetEnums((arrEnumArray.Length) - 1) As PowerManagementCapabilitiesValues
			arrEnumCount = 0
			Do While (arrEnumCount < arrEnumArray.Length)
				' Convert.ToInt32 accepts whatever numeric type the elements arrive as.
				arrRetEnums(arrEnumCount) = CType(System.Convert.ToInt32(arrEnumArray.GetValue(arrEnumCount)),PowerManagementCapabilitiesValues)
				arrEnumCount = (arrEnumCount + 1)
			Loop

			Return arrRetEnums
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean 
		Get
			if IsNothing(curObj("PowerManagementSupported")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' Boolean indicating that the Device can be power managed - 
	' ie, put into a power save state. This boolean does not indicate that 
	' power management features are currently enabled, or if enabled, what 
	' features are supported. Refer to the PowerManagementCapabilities array 
	' for this information. If this boolean is false, the integer value 1, for
	' the string, "Not Supported", should be the only entry in the PowerManagementCapabilities array.
	'  Note: This property is inherited from CIM_LogicalDevice.
	<TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True), Description("Boolean indicating that the Device can be power managed - ie, put into a power save state. This boolean does not indicate that power management features are currently enabled, or if enabled, what features are supported. Refer to the PowerManagementCapabilities array for this information. If this boolean is false, the integer value 1, for the string, ""Not Supported"", should be the only entry in the PowerManagementCapabilities array.")>  _
	Public ReadOnly Property PowerManagementSupported() As Boolean 
		Get
			If IsNothing(curObj("PowerManagementSupported")) = True then
				Return CType(0,Boolean)
			Else
				Return CType(curObj("PowerManagementSupported"),Boolean)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsRange1InputFrequencyHighNull() As Boolean 
		Get
			if IsNothing(curObj("Range1InputFrequencyHigh")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' The frequency (in Hertz) at the high end of this powersupply's input 
	' frequency range 1. A value of zero implies DC.
	<Browsable(True), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The frequency (in Hertz) at the high end of this powersupply's input frequency range 1. A value of zero implies DC.")>  _
	Public ReadOnly Property Range1InputFrequencyHigh() As UInt32 
		Get
			If IsNothing(curObj("Range1InputFrequencyHigh")) = True then
				Return CType(0,UInt32)
			Else
				' In hertz, where 0 means DC. A null value also reads as 0, so
				' IsRange1InputFrequencyHighNull separates the two.
				Return DirectCast(curObj("Range1InputFrequencyHigh"), UInt32)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsRange1InputFrequencyLowNull() As Boolean 
		Get
			if IsNothing(curObj("Range1InputFrequencyLow")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' The frequency (in Hertz) at the low end of this powersupply's input 
	' frequency range 1. A value of zero implies DC.
	<Browsable(True), Description("The frequency (in Hertz) at the low end of this powersupply's input frequency range 1. A value of zero implies DC."), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Range1InputFrequencyLow() As UInt32 
		Get
			If IsNothing(curObj("Range1InputFrequencyLow")) = True then
				Return CType(0,UInt32)
			Else
				Return DirectCast(curObj("Range1InputFrequencyLow"), UInt32)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsRange1InputVoltageHighNull() As Boolean 
		Get
			if IsNothing(curObj("Range1InputVoltageHigh")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' If the voltage (in Millivolts) rises above the value specified by 
	' Range1InputVoltageHigh property, the UPS will compensate by trimming the 
	' voltage.  A value of 0 indicates that the voltage at which trimming 
	' occurs is 'unknown'.
	<Browsable(True), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("If the voltage (in Millivolts) rises above the value specified by Range1InputVoltageHigh property, the UPS will compensate by trimming the voltage.  A value of 0 indicates that the voltage at which trimming occurs is 'unknown'.")>  _
	Public ReadOnly Property Range1InputVoltageHigh() As UInt32 
		Get
			If IsNothing(curObj("Range1InputVoltageHigh")) = True then
				Return CType(0,UInt32)
			Else
				' In millivolts, so 120 V reads as 120,000. Both a reported 0, meaning
				' unknown, and null give 0 here.
				Return DirectCast(curObj("Range1InputVoltageHigh"), UInt32)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsRange1InputVoltageLowNull() As Boolean 
		Get
			if IsNothing(curObj("Range1InputVoltageLow")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' If the voltage (in Millivolts) drops below the value specified by 
	' Range1InputVoltageLow property, the UPS will compensate by boosting 
	' the voltage using its power source(s).  A value of 0 indicates 
	' that the voltage at which boosting occurs is 'unknown'.
	<Browsable(True), Description("If the voltage (in Millivolts) drops below the value specified by Range1InputVoltageLow property, the UPS will compensate by boosting the voltage using its power source(s).  A value of 0 indicates that the voltage at which boosting occurs is 'unknown'."), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Range1InputVoltageLow() As UInt32 
		Get
			If IsNothing(curObj("Range1InputVoltageLow")) = True then
				Return CType(0,UInt32)
			Else
				' In millivolts, so 90 V reads as 90,000. Null and unknown both read as 0.
				Return DirectCast(curObj("Range1InputVoltageLow"), UInt32)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsRange2InputFrequencyHighNull() As Boolean 
		Get
			if IsNothing(curObj("Range2InputFrequencyHigh")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' The frequency (in Hertz) at the high end of this powersupply's input 
	' frequency range 2. A value of zero implies DC.
	<Browsable(True), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The frequency (in Hertz) at the high end of this powersupply's input frequency range 2. A value of zero implies DC.")>  _
	Public ReadOnly Property Range2InputFrequencyHigh() As UInt32 
		Get
			If IsNothing(curObj("Range2InputFrequencyHigh")) = True then
				Return CType(0,UInt32)
			Else
				Return DirectCast(curObj("Range2InputFrequencyHigh"), UInt32)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsRange2InputFrequencyLowNull() As Boolean 
		Get
			if IsNothing(curObj("Range2InputFrequencyLow")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' The frequency (in Hertz) at the low end of this powersupply's input 
	' frequency range 2. A value of zero implies DC.
	<Browsable(True), Description("The frequency (in Hertz) at the low end of this powersupply's input frequency range 2. A value of zero implies DC."), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Range2InputFrequencyLow() As UInt32 
		Get
			If IsNothing(curObj("Range2InputFrequencyLow")) = True then
				Return CType(0,UInt32)
			Else
				Return DirectCast(curObj("Range2InputFrequencyLow"), UInt32)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsRange2InputVoltageHighNull() As Boolean 
		Get
			if IsNothing(curObj("Range2InputVoltageHigh")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' If the voltage (in Millivolts) rises above the value specified by 
	' Range2InputVoltageHigh property, the UPS will compensate by trimming the 
	' voltage.  A value of 0 indicates that the voltage at which trimming 
	' occurs is 'unknown'.
	<Browsable(True), Description("If the voltage (in Millivolts) rises above the value specified by Range2InputVoltageHigh property, the UPS will compensate by trimming the voltage.  A value of 0 indicates that the voltage at which trimming occurs is 'unknown'."), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Range2InputVoltageHigh() As UInt32 
		Get
			If IsNothing(curObj("Range2InputVoltageHigh")) = True then
				Return CType(0,UInt32)
			Else
				Return DirectCast(curObj("Range2InputVoltageHigh"), UInt32)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsRange2InputVoltageLowNull() As Boolean 
		Get
			if IsNothing(curObj("Range2InputVoltageLow")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' If the voltage (in Millivolts) drops below the value specified by 
	' Range2InputVoltageLow property, the UPS will compensate by boosting 
	' the voltage using its power source(s).  A value of 0 indicates 
	' that the voltage at which boosting occurs is 'unknown'.
	<Browsable(True), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("If the voltage (in Millivolts) drops below the value specified by Range2InputVoltageLow property, the UPS will compensate by boosting the voltage using its power source(s).  A value of 0 indicates that the voltage at which boosting occurs is 'unknown'.")>  _
	Public ReadOnly Property Range2InputVoltageLow() As UInt32 
		Get
			If IsNothing(curObj("Range2InputVoltageLow")) = True then
				Return CType(0,UInt32)
			Else
				Return DirectCast(curObj("Range2InputVoltageLow"), UInt32)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsRemainingCapacityStatusNull() As Boolean 
		Get
			if IsNothing(curObj("RemainingCapacityStatus")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' The indication of the capacity remaining in the UPS' 
	' batteries, generator, ...  A value of "Normal" (2) indicates that the 
	' remaining estimated minutes of run-time is greater than the UPS' 
	' defined 'low power' state (typically two minutes). A value of 
	' "Low" (3) indicates that the remaining estimated minutes of 
	' run-time is less than or equal to the UPS' defined 'low power' 
	' state.  A value of "Depleted" (4) indicates that the UPS will be 
	' unable to sustain the present load when and if the utility power 
	' is lost (including the possibility that the utility power is 
	' currently absent).
	<Browsable(True), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The indication of the capacity remaining in the UPS' batteries, generator, ...  A value of ""Normal"" (2) indicates that the remaining estimated minutes of run-time is greater than the UPS' defined 'low power' state (typically two minutes). A value of ""Low"" (3) indicates that the remaining estimated minutes of run-time is less than or equal to the UPS' defined 'low power' state.  A value of ""Depleted"" (4) indicates that the UPS will be unable to sustain the present load when and if the utility power is lost (including the possibility that the utility power is currently absent).")>  _
	Public ReadOnly Property RemainingCapacityStatus() As RemainingCapacityStatusValues 
		Get
			If IsNothing(curObj("RemainingCapacityStatus")) = True then
				Return CType(System.Convert.ToInt32(0),RemainingCapacityStatusValues)
			Else
				' Null reads as 0, INVALID_ENUM_VALUE, not Unknown (1).
				Return CType(System.Convert.ToInt32(curObj("RemainingCapacityStatus")),RemainingCapacityStatusValues)
			End If
		End Get
	End Property

	' The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are "OK", "Degraded" and "Pred Fail". "Pred Fail" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are "Error", "Starting", "Stopping" and "Service". The latter, "Service", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither "OK" nor in one of the other states.
	<Browsable(True), Description("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states."), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Status() As String 
		Get
			Return CStr(curObj("Status"))
		End Get		
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsStatusInfoNull() As Boolean 
		Get
			if IsNothing(curObj("StatusInfo")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' StatusInfo is a string indicating whether the logical device is in an 
	' enabled (value = 3), disabled (value = 4) or some other (1) or unknown 
	' (2) state. If this property does not apply to the logical device, the 
	' value, 5 ("Not Applicable"), should be used.
	<TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True), Description("StatusInfo is a string indicating whether the logical device is in an enabled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this property does not apply to the logical device, the value, 5 (""Not Applicable""), should be used.")>  _
	Public ReadOnly Property StatusInfo() As StatusInfoValues 
		Get
			If IsNothing(curObj("StatusInfo")) = True then
				Return CType(System.Convert.ToInt32(0),StatusInfoValues)
			Else
				Return CType(System.Convert.ToInt32(curObj("StatusInfo")),StatusInfoValues)
			End If
		End Get
	End Property

	' The scoping System's CreationClassName.
	<Browsable(True), Description("The scoping System's CreationClassName."), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemCreationClassName() As String 
		Get
			Return CStr(curObj("SystemCreationClassName"))
		End Get		
	End Property

	' The scoping System's Name.
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True), Description("The scoping System's Name.")>  _
	Public ReadOnly Property SystemName() As String 
		Get
			Return CStr(curObj("SystemName"))
		End Get		
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsTimeOnBackupNull() As Boolean 
		Get
			if IsNothing(curObj("TimeOnBackup")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' TimeOnBackup indicates the elapsed time in seconds since the UPS last 
	' switched to battery power, generator, ...  Or, the time since the 
	' UPS was last restarted, whichever is less. Zero shall be 
	' returned if the UPS is 'on line'.
	<Browsable(True), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("TimeOnBackup indicates the elapsed time in seconds since the UPS last switched to battery power, generator, ...  Or, the time since the UPS was last restarted, whichever is less. Zero shall be returned if the UPS is 'on line'.")>  _
	Public ReadOnly Property TimeOnBackup() As UInt32 
		Get
			If IsNothing(curObj("TimeOnBackup")) = True then
				Return CType(0,UInt32)
			Else
				' Zero means both "on line" and no value; only IsTimeOnBackupNull separates
				' them.
				Return DirectCast(curObj("TimeOnBackup"), UInt32)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsTotalOutputPowerNull() As Boolean 
		Get
			if IsNothing(curObj("TotalOutputPower")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' Represents the total output power of the power supply in Milliwatts. 0 
	' denotes 'unknown'.
	<Browsable(True), Description("Represents the total output power of the power supply in Milliwatts. 0 denotes 'unknown'."), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property TotalOutputPower() As UInt32 
		Get
			If IsNothing(curObj("TotalOutputPower")) = True then
				Return CType(0,UInt32)
			Else
				' In milliwatts, so 500 W reads as 500,000. 0 already means unknown and is
				' also returned for null.
				Return DirectCast(curObj("TotalOutputPower"), UInt32)
			End If
		End Get
	End Property

	' Property that indicates whether the value is null.
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsTypeOfRangeSwitchingNull() As Boolean 
		Get
			if IsNothing(curObj("TypeOfRangeSwitching")) = True then
				return True
			Else
				return False
			End If
		End Get
	End Property

	' TypeOfRangeSwitching describes the kind of input voltage range switching 
	' implemented in this power supply. For example, Autoswitch can be 
	' specified (value=4).
	<Browsable(True), Description("TypeOfRangeSwitching describes the kind of input voltage range switching implemented in this power supply. For example, Autoswitch can be specified (value=4)."), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property TypeOfRangeSwitching() As TypeOfRangeSwitchingValues 
		Get
			If IsNothing(curObj("TypeOfRangeSwitching")) = True then
				Return CType(System.Convert.ToInt32(0),TypeOfRangeSwitchingValues)
			Else
				Return CType(System.Convert.ToInt32(curObj("TypeOfRangeSwitching")),TypeOfRangeSwitchingValues)
			End If
		End Get
	End Property

	' The UPSPort property specifies the name of the serial port to which the UPS 
	' is connected.
	' Example: COM1:
	<Browsable(True), Description("The UPSPort property specifies the name of the serial port to which the UPS is connected." + vbLf +"Example: COM1:"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property UPSPort() As String 
		Get
			Return CStr(curObj("UPSPort"))
		End Get		
	End Property

	' Method to check whether the passed object is of the proper class type.
	Private Overloads Function CheckIfProperClass(mgmtScope As ManagementScope, path As ManagementPath, OptionsParam As ObjectGetOptions) As Boolean	
		' Fast path: a path whose class name matches, compared case-insensitively and
		' culture-invariant, is accepted without reading anything from WMI.
		If ((Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
			Return True
		Else
			' Otherwise the object at the path is read from WMI so that its class and its
			' ancestors can be checked. Validating a path that names a different or derived
			' class therefore costs a round trip.
			Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function

	' Method to check whether the passed object is of the proper class type.
	Private Overloads Function CheckIfProperClass(theObj As ManagementBaseObject) As Boolean 
		If ((Not (theObj) Is Nothing) AndAlso (String.Compare(CStr(theObj("__CLASS")), ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
			Return True
		Else
			' __DERIVATION lists the superclasses of the object's class. An instance of a
			' class derived from this one therefore also passes the check.
			Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
			If (Not (parentClasses) Is Nothing) Then
				Dim count As Integer = 0
				count = 0
				Do While (count < parentClasses.Length)
					' The same case-insensitive, invariant comparison as above, applied to
					' each ancestor in turn.
					If (String.Compare(CStr(parentClasses.GetValue(count)), ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
						Return True
					End If
					count = (count + 1)
				Loop
			End If
		End If
		' Reached when neither the class nor any listed ancestor matches; every constructor
		' turns this into an ArgumentException.
		Return False
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeActiveInputVoltage() As Boolean 
		' Found by name by the designer and PropertyGrid. WMIValueTypeConverter.ConvertTo
		' reaches it through ShouldSerializeValue, so a null property shows as an empty string
		' rather than its 0 or False default.
		if IsActiveInputVoltageNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeAvailability() As Boolean 
		if IsAvailabilityNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeBatteryInstalled() As Boolean 
		if IsBatteryInstalledNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeCanTurnOffRemotely() As Boolean 
		if IsCanTurnOffRemotelyNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeConfigManagerErrorCode() As Boolean 
		if IsConfigManagerErrorCodeNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeConfigManagerUserConfig() As Boolean 
		if IsConfigManagerUserConfigNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeErrorCleared() As Boolean 
		if IsErrorClearedNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeEstimatedChargeRemaining() As Boolean 
		if IsEstimatedChargeRemainingNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeEstimatedRunTime() As Boolean 
		if IsEstimatedRunTimeNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeFirstMessageDelay() As Boolean 
		if IsFirstMessageDelayNull = False 
			Return True
		Else
			Return False
		End If
	End Function

' Converts a DMTF datetime string to a DateTime.
Public Shared Function ToDateTime(dmtfDate As String) As DateTime
 Dim initializer As DateTime = DateTime.MinValue
 Dim year As Integer = initializer.Year
 Dim month As Integer = initializer.Month
 Dim day As Integer = initializer.Day
 Dim hour As Integer =initializer.Hour
 Dim minute As Integer = initializer.Minute
 Dim second As Integer =initializer.Second
 Dim ticks As Long = 0

 Dim dmtf As String = dmtfDate
 Dim parsedDate As DateTime = DateTime.MinValue
 Dim tempString As String =String.Empty
 If dmtf Is Nothing Then
  Throw (New ArgumentOutOfRangeException())
 End If
 If dmtf.Length = 0 Then
  Throw (New ArgumentOutOfRangeException())
 End If
 ' A DMTF datetime here is exactly 25 characters: 14 digits yyyyMMddHHmmss, a dot, 6 microsecond
 ' digits, a sign and 3 offset-minute digits. Nothing, an empty string and any other length all
 ' end in ArgumentOutOfRangeException, so callers see one exception type for every bad input.
 If dmtf.Length <> 25 Then
  Throw (New ArgumentOutOfRangeException())
 End If
 Try
  ' Each field may be all asterisks to mark it unspecified. Such a field keeps the
  ' DateTime.MinValue part set above: year 1, month 1, day 1, time 0.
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
  ' Characters 15 to 20 are microseconds. Character 14, the dot, is never read.
  tempString = dmtf.Substring(15, 6)
  If ("******" <> tempString) Then
   ' One microsecond is 10 ticks (10,000 ticks per millisecond / 1000). So "000250" adds 250 * 10
   ' = 2,500 ticks.
   ticks = (Int64.Parse(tempString) * (TimeSpan.TicksPerMillisecond / 1000))
  End If
  ' Int32.Parse accepts a leading minus sign, so negative fields such as "-1" have to be rejected
  ' here explicitly.
  If (((((((year < 0) OrElse (month < 0)) OrElse (day < 0)) OrElse (hour < 0)) OrElse (minute < 0)) OrElse (minute < 0)) OrElse (second < 0)) OrElse (ticks < 0) Then
   Throw (New ArgumentOutOfRangeException())
  End If
 Catch e As Exception
  ' Any failure in the block, including a FormatException from Int32.Parse, is rethrown as
  ' ArgumentOutOfRangeException without the original exception attached.
  Throw (New ArgumentOutOfRangeException())
 End Try
 ' Out-of-range parts such as month 13 or hour 25 pass the checks above. They are rejected here
 ' by the DateTime constructor, which also throws ArgumentOutOfRangeException.
 initializer = New DateTime(year, month, day, hour, minute, second, 0)
 parsedDate = initializer
 ' The fraction is added after construction because the constructor only takes whole milliseconds
 ' and would drop microseconds.
 parsedDate = parsedDate.AddTicks(ticks)
 Dim UTCOffset As Integer = 0
 ' This offset belongs to the machine running this code, taken at the parsed date. It is not the
 ' WMI server's offset, so the result is expressed in this machine's local time even when the
 ' string came from a remote scope.
 Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(parsedDate)
 ' Whole minutes of the local offset. For a local offset of two hours: 72,000,000,000 ticks /
 ' 600,000,000 ticks per minute = 120.
 Dim OffsetMins As Long = (tickOffset.Ticks / TimeSpan.TicksPerMinute)
 Dim OffsetToBeAdjusted As Long = 0
 ' Characters 22 to 24 hold the offset minutes. "***" means no offset was given, and then the
 ' date is returned as parsed with no shift.
 tempString = dmtf.Substring(22, 3)
 If (tempString <> "***") Then
  ' The sign at character 21 is parsed together with the three digits. So "-300" yields -300 and
  ' "+060" yields 60.
  tempString = dmtf.Substring(21, 4)
  Try
   UTCOffset = Int32.Parse(tempString)
  Catch e As Exception
   ' A malformed offset such as "+0x1" ends in the same exception type as every other bad field.
   Throw (New ArgumentOutOfRangeException())
  End Try
  ' Moves the value from the string's zone into local time. Example: a string offset of +060 and
  ' a local offset of +120 give 120 - 60 = 60, so 60 minutes are added.
  OffsetToBeAdjusted = (OffsetMins - UTCOffset)
  parsedDate = parsedDate.AddMinutes(CDbl(OffsetToBeAdjusted))
 End If
 Return parsedDate
End Function
	' Converts a DateTime to a DMTF datetime string.
	Public Shared Function ToDmtfDateTime([date] As DateTime) As String 
		DIM utcString As String = String.Empty
		' The offset of this machine's time zone at [date] is used, so the string describes
		' [date] as local time.
		Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
		Dim OffsetMins As Long = (tickOffset.Ticks / TimeSpan.TicksPerMinute)
		' The offset field holds only three digits, so more than 999 minutes cannot be
		' written. The date is then converted to UTC and tagged "+000" instead.
		If (Math.Abs(OffsetMins) > 999) Then
			[date] = [date].ToUniversalTime()
			utcString = "+000"
		Else
			If (tickOffset.Ticks >= 0) Then
				' Example: an offset of one hour gives 60, padded to "060" and written "+060".
				utcString = String.Concat("+",(tickOffset.Ticks / TimeSpan.TicksPerMinute).ToString().PadLeft(3, Char.Parse("0")))
			Else
				Dim strTemp As String = OffsetMins.ToString()
				' ToString of a negative count keeps its minus sign, so Substring(1) strips it
				' before padding. Thus -300 becomes "-300" and -60 becomes "-060".
				utcString = String.Concat("-",strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, Char.Parse("0")))
			End If
		End If
		' Every field is zero-padded to a fixed width, so the result keeps the 25-character
		' layout that ToDateTime requires; year 5 is written "0005".
		Dim dmtfDateTime As String = [date].Year.ToString().PadLeft(4, Char.Parse("0"))
		dmtfDateTime = String.Concat(dmtfDateTime,[date].Month.ToString().PadLeft(2, Char.Parse("0")))
		dmtfDateTime = String.Concat(dmtfDateTime,[date].Day.ToString().PadLeft(2, Char.Parse("0")))
		dmtfDateTime = String.Concat(dmtfDateTime,[date].Hour.ToString().PadLeft(2, Char.Parse("0")))
		dmtfDateTime = String.Concat(dmtfDateTime,[date].Minute.ToString().PadLeft(2, Char.Parse("0")))
		dmtfDateTime = String.Concat(dmtfDateTime,[date].Second.ToString().PadLeft(2, Char.Parse("0")))
		dmtfDateTime = (dmtfDateTime + ".")
		' This is the same instant cut to whole seconds; the tick difference to [date] is the
		' sub-second fraction.
		Dim dtTemp As New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
		' Ticks to microseconds: 2,500 ticks * 1000 / 10,000 = 250, later written "000250".
		Dim microsec As Long = (((([date].Ticks - dtTemp.Ticks) * 1000) \ TimeSpan.TicksPerMillisecond))
		Dim strMicrosec As String = microsec.ToString()
		' Keeps the microsecond field at six characters so the total length stays 25.
		If (strMicrosec.Length > 6) Then
			strMicrosec = strMicrosec.Substring(0, 6)
		End If
		dmtfDateTime = String.Concat(dmtfDateTime,strMicrosec.PadLeft(6, Char.Parse("0")))
		' The offset comes last, filling characters 21 to 24.
		dmtfDateTime = String.Concat(dmtfDateTime,utcString)
		Return dmtfDateTime
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeInstallDate() As Boolean 
		if IsInstallDateNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeIsSwitchingSupply() As Boolean 
		if IsIsSwitchingSupplyNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeLastErrorCode() As Boolean 
		if IsLastErrorCodeNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeLowBatterySignal() As Boolean 
		if IsLowBatterySignalNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeMessageInterval() As Boolean 
		if IsMessageIntervalNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializePowerFailSignal() As Boolean 
		if IsPowerFailSignalNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializePowerManagementSupported() As Boolean 
		if IsPowerManagementSupportedNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeRange1InputFrequencyHigh() As Boolean 
		if IsRange1InputFrequencyHighNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeRange1InputFrequencyLow() As Boolean 
		if IsRange1InputFrequencyLowNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeRange1InputVoltageHigh() As Boolean 
		if IsRange1InputVoltageHighNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeRange1InputVoltageLow() As Boolean 
		if IsRange1InputVoltageLowNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeRange2InputFrequencyHigh() As Boolean 
		if IsRange2InputFrequencyHighNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeRange2InputFrequencyLow() As Boolean 
		if IsRange2InputFrequencyLowNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeRange2InputVoltageHigh() As Boolean 
		if IsRange2InputVoltageHighNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeRange2InputVoltageLow() As Boolean 
		if IsRange2InputVoltageLowNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeRemainingCapacityStatus() As Boolean 
		if IsRemainingCapacityStatusNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeStatusInfo() As Boolean 
		if IsStatusInfoNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeTimeOnBackup() As Boolean 
		if IsTimeOnBackupNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeTotalOutputPower() As Boolean 
		if IsTotalOutputPowerNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Property that indicates if the value should be persisted.
	Private Function ShouldSerializeTypeOfRangeSwitching() As Boolean 
		if IsTypeOfRangeSwitchingNull = False 
			Return True
		Else
			Return False
		End If
	End Function

	' Public method to commit the changes if AutoCommit is false.
	<Browsable(True)> _
	Public Sub CommitObject ()
		If (isEmbedded = False) Then
			' Put writes the in-memory values back to WMI; for an object from CreateInstance
			' this is the step that stores it. Embedded objects are never written.
			PrivateLateBoundObject.Put ( )
		End If
	End Sub


	' Method to contruct the path.
	Private Shared Function ConstructPath(keyDeviceID As String) As String 
		Dim strPath As String
		strPath = "root\CimV2:Win32_UninterruptiblePowerSupply"
		' The key value is placed between double quotes, with its backslashes and quotes
		' escaped.
		strPath = String.Concat(strPath,".DeviceID=")
		strPath = String.Concat(strPath,"""")
		strPath = String.Concat(strPath,keyDeviceID.Replace("\", "\\").Replace("""", "\"""))
		strPath = String.Concat(strPath,"""")
		Return strPath
	End Function


	' Enumerates instances of the WMI class.
	Public Shared Function GetInstances() As UninterruptiblePowerSupplyCollection 
		Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function 

	' Enumerates instances of the WMI class.
	Public Shared Function GetInstances(condition As String) As UninterruptiblePowerSupplyCollection 
		Return GetInstances(Nothing, condition, Nothing)
	End Function

	' Enumerates instances of the WMI class.
	Public Shared Function GetInstances(selectedProperties As String()) As UninterruptiblePowerSupplyCollection 
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function 

	' Enumerates instances of the WMI class.
	Public Shared Function GetInstances(condition As String, selectedProperties As String()) As UninterruptiblePowerSupplyCollection 
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function 

	' Enumerates instances of the WMI class.
	Public Shared Function GetInstances(mgmtScope As ManagementScope, enumOptions As EnumerationOptions) As UninterruptiblePowerSupplyCollection 
		' Scope is resolved in this order: the argument, then StaticScope, then a new scope on
		' root\CimV2.
		If mgmtScope Is Nothing Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As New ManagementPath()
		pathObj.ClassName = "Win32_UninterruptiblePowerSupply"
		pathObj.NamespacePath = "root\CimV2"
		Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
		' Caller-supplied options are used unchanged. Only the default options set
		' EnsureLocatable, which keeps each result's system properties so it can be committed
		' or have methods called.
		If enumOptions Is Nothing Then
			enumOptions = New EnumerationOptions()
			enumOptions.EnsureLocatable = true
		End If
		Return New UninterruptiblePowerSupplyCollection(clsObject.GetInstances(enumOptions))
	End Function

	' Enumerates instances of the WMI class.
	Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String) As UninterruptiblePowerSupplyCollection 
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function

	' Enumerates instances of the WMI class.
	Public Shared Function GetInstances(mgmtScope As ManagementScope, selectedProperties As String()) As UninterruptiblePowerSupplyCollection 
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function

	' Enumerates instances of the WMI class.
	Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String, selectedProperties As String()) As UninterruptiblePowerSupplyCollection 
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' condition is the WHERE text without the keyword, and Nothing selects every instance.
		' selectedProperties Nothing returns all properties.
		Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_UninterruptiblePowerSupply", condition, selectedProperties))
		Dim enumOptions As EnumerationOptions = new EnumerationOptions()
		' Unlike the overload above, these options are always created here; callers cannot
		' supply their own.
		enumOptions.EnsureLocatable = true
		ObjectSearcher.Options = enumOptions
		Return New UninterruptiblePowerSupplyCollection(ObjectSearcher.Get)
	End Function 

	' Helper method to create an instance of the class.
	<Browsable(True)> _
	Public Shared Function CreateInstance() As UninterruptiblePowerSupply 
		Dim mgmtScope As ManagementScope = Nothing

		if (statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope()
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If

		Dim pathObj As New ManagementPath (CreatedClassName)
		Dim clsObject As New ManagementClass (mgmtScope,pathObj,Nothing)

		' CreateInstance yields an in-memory instance that exists in WMI only after
		' CommitObject. It is a ManagementObject, so the wrapper is not embedded.
		Return New UninterruptiblePowerSupply(clsObject.CreateInstance())

	End Function 

	' Explicit Delete method to delete the underlying object.
	<Browsable(True)>  _
	Public Sub Delete()
		' Removes the instance from WMI, not just this wrapper.
		PrivateLateBoundObject.Delete()
	End Sub	

	'Commands
	' Resets the UPS, compensating for any faults and turning on power.
	Public Function Reset() As UInt32
		' An embedded object has no path to call a method on. 0 is returned without contacting
		' WMI, the same value WMI uses for success, so a 0 here does not prove the reset ran.
		If isEmbedded Then
			Return System.Convert.ToUInt32(0)
		End If
	
		' Reset takes no input parameters, so Nothing is passed.
		Dim inParams As ManagementBaseObject  = Nothing 

		' Execute the method and obtain the return values.
		Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Reset", inParams, Nothing)

		' Return the status value.
		Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)

	End Function


	' Sets the Power State of a logical device, the way a system turns 
	' on or off the power to a keyboard.
	Public Function SetPowerState(PowerState As UInt16, Time As DateTime) As UInt32
		' Same as Reset: embedded objects return 0 without calling WMI.
		If isEmbedded Then
			Return System.Convert.ToUInt32(0)
		End If
	
		Dim inParams As ManagementBaseObject  = Nothing 
		inParams = PrivateLateBoundObject.GetMethodParameters("SetPowerState")
		inParams("PowerState") = PowerState
		' Time is always sent, written by ToDmtfDateTime in this machine's time zone.
		' PowerState takes the values listed under PowerManagementCapabilities, e.g. 5 for a
		' power cycle.
		inParams("Time") = UninterruptiblePowerSupply.ToDmtfDateTime(Time)

		' Execute the method and obtain the return values.
		Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)

		' Return the status value.
		Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)

	End Function


	' Enumerator implementation for enumerating instances of the class.
	Public Class UninterruptiblePowerSupplyCollection
		Implements ICollection

		Private ObjectCollection As ManagementObjectCollection	

		Public Sub New(objCollection As ManagementObjectCollection)
			ObjectCollection = objCollection
		End Sub			

		Public ReadOnly Property Count() As Integer Implements ICollection.Count
			Get
				Return ObjectCollection.Count
			End Get
		End Property
		
		Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
			Get
				Return ObjectCollection.IsSynchronized
			End Get
		End Property

		Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
			Get
				Return Me
			End Get
		End Property

		Public Sub CopyTo(array As System.Array,index As Integer) Implements ICollection.CopyTo
			' The array is first filled with raw ManagementObjects, then each slot is replaced
			' by a wrapper, so its element type must accept both, e.g. Object().
			ObjectCollection.CopyTo(array,index)
			Dim nCtr as Integer = index
			Dim nEnd as Integer = index + ObjectCollection.Count
			Do While (nCtr < nEnd)
				array.SetValue(New UninterruptiblePowerSupply(CType(array.GetValue(nCtr),ManagementObject)),nCtr)
				nCtr = (nCtr + 1)
			Loop
		End Sub 

		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			' Wrapping happens per element as enumeration proceeds, not up front.
			Return New UninterruptiblePowerSupplyEnumerator(ObjectCollection.GetEnumerator())
		End Function

		' Inner class to implement the IEnumerator interface.
		Public Class UninterruptiblePowerSupplyEnumerator
			Implements IEnumerator

			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

			Public Sub New (objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				ObjectEnumerator = objEnum
			End Sub	
				
			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' Each read of Current builds a new wrapper, so two reads give different
					' wrappers over the same ManagementObject.
					Return New UninterruptiblePowerSupply(CType(ObjectEnumerator.Current,ManagementObject))
				End Get
			End Property

			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				Return ObjectEnumerator.MoveNext()
			End Function

			Public Sub Reset() Implements IEnumerator.Reset
				ObjectEnumerator.Reset()
			End Sub
		End Class
	End Class

	' TypeConverter to handle null values for ValueType properties
	Public Class WMIValueTypeConverter 
	  Inherits TypeConverter
 
	 Private baseConverter As TypeConverter

	 ''' <summary>
	 ''' TypeConverterAttribute creates this converter with the property's own type, so each
	 ''' property is formatted by that type's usual converter.
	 ''' </summary>
	 Public Sub New(baseType As Type)
	  MyBase.New()
	  baseConverter = TypeDescriptor.GetConverter(baseType)
	 End Sub 

	 Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext,srcType As Type) As Boolean 
	  Return baseConverter.CanConvertFrom(context,srcType)
	 End Function 

	 Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean 
	  Return baseConverter.CanConvertTo(context, destinationType)
	 End Function 

	 Public Overrides Function ConvertFrom(context As ITypeDescriptorContext,culture As CultureInfo,value As Object) As Object 
	  Return baseConverter.ConvertFrom(context,culture,value)
	 End Function 

	 Public Overrides Function CreateInstance(context As ITypeDescriptorContext, dictionary As IDictionary) As Object 
	  Return baseConverter.CreateInstance(context, dictionary)
	 End Function 

	 Public Overrides Function GetCreateInstanceSupported(context As ITypeDescriptorContext) As Boolean 
	  Return baseConverter.GetCreateInstanceSupported(context)
	 End Function 

	 Public Overrides Function GetProperties(context As ITypeDescriptorContext,value As Object, attributeVar() As Attribute) As PropertyDescriptorCollection 
	  Return baseConverter.GetProperties(context, value, attributeVar)
	 End Function 

	 Public Overrides Function GetPropertiesSupported(context As ITypeDescriptorContext) As Boolean 
	  Return baseConverter.GetPropertiesSupported(context)
	 End Function 

	 Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As StandardValuesCollection 
	  Return baseConverter.GetStandardValues(context)
	 End Function 

	 Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean 
	  Return baseConverter.GetStandardValuesExclusive(context)
	 End Function 

	 Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean 
	  Return baseConverter.GetStandardValuesSupported(context)
	 End Function 

	 Public Overrides Function ConvertTo(context As ITypeDescriptorContext,culture As CultureInfo,value As Object, destinationType As Type) As Object 
	  ' Without a context, as in plain code calls, conversion always goes straight to the base
	  ' converter.
	  If (Not (context) Is Nothing) Then
	   ' A property with no WMI value is shown blank instead of the default its getter
	   ' returns.
	   If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance)=false) Then
	    Return ""
	   End If 
	  End If 
	  Return baseConverter.ConvertTo(context, culture, value, destinationType)
	 End Function 
	End Class

	' Embedded class to represent WMI system Properties.
	<TypeConverterAttribute(GetType(ExpandableObjectConverter))> _
	Public Class ManagementSystemProperties
		Private PrivateLateBoundObject As ManagementBaseObject

		''' <summary>
		''' Reads the same object as the owning wrapper, embedded or bound.
		''' ExpandableObjectConverter lets a PropertyGrid show these values as one expandable
		''' entry.
		''' </summary>
		Public Sub New(ManagedObject As ManagementBaseObject)
			PrivateLateBoundObject = ManagedObject
		End Sub

		<Browsable(True)>  _
		Public ReadOnly Property GENUS() As Integer
			Get
				' CInt of a null value gives 0.
				Return CInt(PrivateLateBoundObject("__GENUS"))
			End Get
		End Property

		<Browsable(True)>  _
		Public ReadOnly Property [CLASS]() As String
			Get
				Return CStr(PrivateLateBoundObject("__CLASS"))
			End Get
		End Property

		<Browsable(True)>  _
		Public ReadOnly Property SUPERCLASS() As String
			Get
				Return CStr(PrivateLateBoundObject("__SUPERCLASS"))
			End Get
		End Property

		<Browsable(True)>  _
		Public ReadOnly Property DYNASTY() As String
			Get
				Return CStr(PrivateLateBoundObject("__DYNASTY"))
			End Get
		End Property

		<Browsable(True)>  _
		Public ReadOnly Property RELPATH() As String
			Get
				Return CStr(PrivateLateBoundObject("__RELPATH"))
			End Get
		End Property

		<Browsable(True)>  _
		Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				Return CInt(PrivateLateBoundObject("__PROPERTY_COUNT"))
			End Get
		End Property

		<Browsable(True)>  _
		Public ReadOnly Property DERIVATION() As String()
			Get
				Return CType(PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property

		<Browsable(True)>  _
		Public ReadOnly Property SERVER() As String
			Get
				Return CStr(PrivateLateBoundObject("__SERVER"))
			End Get
		End Property

		<Browsable(True)>  _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CStr(PrivateLateBoundObject("__NAMESPACE"))
			End Get
		End Property

		<Browsable(True)>  _
		Public ReadOnly Property PATH() As String
			Get
				Return CStr(PrivateLateBoundObject("__PATH"))
			End Get
		End Property
	End Class

	' Enum type for property ActiveInputVoltage 
	Public Enum ActiveInputVoltageValues
		Other = 1
		Unknown = 2
		Range_1 = 3
		Range_2 = 4
		Both = 5
		Neither = 6
		''' <summary>
		''' 0 is not a WMI value for this property; it is what the getter returns when the value
		''' is null.
		''' </summary>
		INVALID_ENUM_VALUE = 0
	End Enum

	' Enum type for property Availability 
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

	' Enum type for property ConfigManagerErrorCode 
	' Indicates the Win32 Configuration Manager error code.  The following values 
	' may be returned: 
	' 0	This device is working properly. 
	' 1	This device is not configured correctly. 
	' 2	Windows cannot load the driver for this device. 
	' 3	The driver for this device might be corrupted, or your system may be running low on memory or other resources. 
	' 4	This device is not working properly. One of its drivers or your registry might be corrupted. 
	' 5	The driver for this device needs a resource that Windows cannot manage. 
	' 6	The boot configuration for this device conflicts with other devices. 
	' 7	Cannot filter. 
	' 8	The driver loader for the device is missing. 
	' 9	This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. 
	' 10	This device cannot start. 
	' 11	This device failed. 
	' 12	This device cannot find enough free resources that it can use. 
	' 13	Windows cannot verify this device's resources. 
	' 14	This device cannot work properly until you restart your computer. 
	' 15	This device is not working properly because there is probably a re-enumeration problem. 
	' 16	Windows cannot identify all the resources this device uses. 
	' 17	This device is asking for an unknown resource type. 
	' 18	Reinstall the drivers for this device. 
	' 19	Your registry might be corrupted. 
	' 20	Failure using the VxD loader. 
	' 21	System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. 
	' 22	This device is disabled. 
	' 23	System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. 
	' 24	This device is not present, is not working properly, or does not have all its drivers installed. 
	' 25	Windows is still setting up this device. 
	' 26	Windows is still setting up this device. 
	' 27	This device does not have valid log configuration. 
	' 28	The drivers for this device are not installed. 
	' 29	This device is disabled because the firmware of the device did not give it the required resources. 
	' 30	This device is using an Interrupt Request (IRQ) resource that another device is using. 
	' 31	This device is not working properly because Windows cannot load the drivers required for this device. 
	Public Enum ConfigManagerErrorCodeValues As Long
		[This_device_is_working_properly_] = 0
		[This_device_is_not_configured_correctly_] = 1
		[Windows_cannot_load_the_driver_for_this_device_] = 2
		[The_driver_for_this_device_might_be_corrupted_or_your_system_may_be_running_low_on_memory_or_other_resources_] = 3
		[This_device_is_not_working_properly_One_of_its_drivers_or_your_registry_might_be_corrupted_] = 4
		[The_driver_for_this_device_needs_a_resource_that_Windows_cannot_manage_] = 5
		[The_boot_configuration_for_this_device_conflicts_with_other_devices_] = 6
		[Cannot_filter_] = 7
		[The_driver_loader_for_the_device_is_missing_] = 8
		[This_device_is_not_working_properly_because_the_controlling_firmware_is_reporting_the_resources_for_the_device_incorrectly_] = 9
		[This_device_cannot_start_] = 10
		[This_device_failed_] = 11
		[This_device_cannot_find_enough_free_resources_that_it_can_use_] = 12
		[Windows_cannot_verify_this_device_s_resources_] = 13
		[This_device_cannot_work_properly_until_you_restart_your_computer_] = 14
		[This_device_is_not_working_properly_because_there_is_probably_a_re_enumeration_problem_] = 15
		[Windows_cannot_identify_all_the_resources_this_device_uses_] = 16
		[This_device_is_asking_for_an_unknown_resource_type_] = 17
		[Reinstall_the_drivers_for_this_device_] = 18
		[Failure_using_the_VxD_loader_] = 20
		[Your_registry_might_be_corrupted_] = 19
		[System_failure_Try_changing_the_driver_for_this_device_If_that_does_not_work_see_your_hardware_documentation_Windows_is_removing_this_device_] = 21
		[This_device_is_disabled_] = 22
		[System_failure_Try_changing_the_driver_for_this_device_If_that_doesn_t_work_see_your_hardware_documentation_] = 23
		[This_device_is_not_present_is_not_working_properly_or_does_not_have_all_its_drivers_installed_] = 24
		[Windows_is_still_setting_up_this_device_] = 25
		''' <summary>
		''' Codes 25 and 26 share the same text, so the suffix keeps the member names unique.
		''' </summary>
		[Windows_is_still_setting_up_this_device_0] = 26
		[This_device_does_not_have_valid_log_configuration_] = 27
		[The_drivers_for_this_device_are_not_installed_] = 28
		[This_device_is_disabled_because_the_firmware_of_the_device_did_not_give_it_the_required_resources_] = 29
		[This_device_is_using_an_Interrupt_Request_IRQ_resource_that_another_device_is_using_] = 30
		[This_device_is_not_working_properly_because_Windows_cannot_load_the_drivers_required_for_this_device_] = 31
	End Enum

	' Enum type for property PowerManagementCapabilities (note: this property is an array)
	' Indicates the specific power-related capabilities of the logical device. 
	' The array values, 0="Unknown", 1="Not Supported" and 2="Disabled" are self-explanatory. 
	' The value, 3="Enabled" indicates that the power management features are currently enabled but the exact feature set is
	' unknown or the information is unavailable. 
	' "Power Saving Modes Entered Automatically" (4) describes that a device can change its power state based on usage 
	' or other criteria. 
	' "Power State Settable" (5) indicates that the SetPowerState method is supported. 
	' "Power Cycling Supported" (6) indicates that the SetPowerState method can be invoked 
	' with the PowerState input variable set to 5 ("Power Cycle"). 
	' "Timed Power On Supported" (7) indicates that the SetPowerState method can be invoked 
	' with the PowerState input variable set to 5 ("Power Cycle") and the Time parameter set to a specific date and time, or interval, for power-on.
	Public Enum PowerManagementCapabilitiesValues
		''' <summary>
		''' No INVALID_ENUM_VALUE here because 0 is a real capability value, Unknown.
		''' </summary>
		Unknown = 0
		[Not_Supported] = 1
		Disabled = 2
		Enabled = 3
		[Power_Saving_Modes_Entered_Automatically] = 4
		[Power_State_Settable] = 5
		[Power_Cycling_Supported] = 6
		[Timed_Power_On_Supported] = 7
	End Enum

	' Enum type for property RemainingCapacityStatus 
	Public Enum RemainingCapacityStatusValues
		Unknown = 1
		Normal = 2
		Low = 3
		Depleted = 4
		''' <summary>
		''' Returned by the getter for a null value; Unknown is 1.
		''' </summary>
		INVALID_ENUM_VALUE = 0
	End Enum

	' Enum type for property StatusInfo 
	Public Enum StatusInfoValues
		Other = 1
		Unknown = 2
		Enabled = 3
		Disabled = 4
		[Not_Applicable] = 5
		INVALID_ENUM_VALUE = 0
	End Enum

	' Enum type for property TypeOfRangeSwitching 
	Public Enum TypeOfRangeSwitchingValues
		Other = 1
		Unknown = 2
		Manual = 3
		Autoswitch = 4
		[Wide_Range] = 5
		[Not_Applicable] = 6
		''' <summary>
		''' Returned by the getter for a null value; Not_Applicable is 6.
		''' </summary>
		INVALID_ENUM_VALUE = 0
	End Enum
End Class
