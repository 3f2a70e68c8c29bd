' Presents one Win32_CurrentProbe instance from the root\CimV2 WMI namespace as a
' designer-friendly component with typed, read-only properties. A wrapper is bound either to a
' live ManagementObject, reached through a path or a scope, or to a detached ManagementBaseObject.
' curObj points at whichever one it holds, and the getters for WMI values read through it.
' isEmbedded makes Scope, Path, CommitObject, Reset and SetPowerState do nothing for the detached
' kind. Missing WMI values come back as zero, False or DateTime.MinValue, so the IsXNull
' properties and the private ShouldSerializeX functions carry the real null state to
' WMIValueTypeConverter, which blanks such values in a property grid. The shared GetInstances and
' CreateInstance members take a scope from their argument, then StaticScope, then a new root\CimV2
' scope, and CurrentProbeCollection wraps each enumerated ManagementObject on demand.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization


''' <summary>
''' Deriving from Component lets the Browsable, DesignerSerializationVisibility, Description and
''' TypeConverter attributes on the members below decide how a property grid or designer shows each
''' value.
''' </summary>
Public Class CurrentProbe
	Inherits System.ComponentModel.Component
	
	''' <summary>
	''' Built in every successful constructor over the same object that curObj points at, so the
	''' double-underscore system properties it exposes describe the wrapped instance rather than a
	''' copy made later.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	
	''' <summary>
	''' Set by the constructors that take a path or a ManagementObject and left Nothing by the
	''' ManagementBaseObject constructor; Scope, Path, CommitObject, Reset and SetPowerState test
	''' isEmbedded before touching it.
	''' </summary>
	Private PrivateLateBoundObject As System.Management.ManagementObject
	
	''' <summary>
	''' Starts as true in the three constructors that do the real setup and is exposed through
	''' AutoCommit; CommitObject is the only member here that calls Put, and it does not consult
	''' this flag.
	''' </summary>
	Private AutoCommitProp As Boolean
	
	''' <summary>
	''' Holds the object passed to the ManagementBaseObject constructor, which makes the wrapper
	''' detached: it has no scope or path of its own here.
	''' </summary>
	Private embeddedObj As System.Management.ManagementBaseObject
	
	''' <summary>
	''' The single object that all WMI-valued getters index by property name; it is assigned last in
	''' each constructor, after the class check, so it stays Nothing while CheckIfProperClass runs.
	''' </summary>
	Private curObj As System.Management.ManagementBaseObject
	
	''' <summary>
	''' True only after the ManagementBaseObject constructor accepts its argument; every other
	''' construction path leaves it false.
	''' </summary>
	Private isEmbedded As Boolean
	
	''' <summary>
	''' Namespace used to build default scopes and the class path in GetInstances and
	''' CreateInstance; OriginatingNamespace returns the same text as a literal rather than reading
	''' this field.
	''' </summary>
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	''' <summary>
	''' Class name used as the fallback for ManagementClassName, as the class for enumeration and
	''' queries, and as the name CheckIfProperClass compares against while curObj is still Nothing.
	''' </summary>
	Private Shared CreatedClassName As String = "Win32_CurrentProbe"
	
	''' <summary>
	''' Shared by every wrapper in the process; whatever StaticScope stores here is used by later
	''' GetInstances and CreateInstance calls that pass no scope, and Nothing makes each such call
	''' build its own root\CimV2 scope.
	''' </summary>
	Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
	
	''' <summary>
	''' With a Nothing path the class check in the main constructor is skipped, so this gives a
	''' ManagementObject that names no instance until Path is set.
	''' </summary>
	Public Sub New()
		Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	''' <summary>
	''' The path is built from the key by ConstructPath, which places the key between double
	''' quotes, with backslashes and quotes escaped.
	''' </summary>
	Public Sub New(ByVal keyDeviceID As String)
		' A Nothing key fails inside ConstructPath when Replace is called on it, before any WMI
		' object is created.
		Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(CurrentProbe.ConstructPath(keyDeviceID)), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyDeviceID As String)
		' Same path building as the key-only constructor, but the ManagementObject is created
		' against the given scope instead of the default one.
		Me.New(mgmtScope, New System.Management.ManagementPath(CurrentProbe.ConstructPath(keyDeviceID)), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	''' <summary>
	''' This and the next two overloads only fill the missing scope, path or options with Nothing
	''' and defer to the three-argument constructor, so the class check and field setup live in one
	''' place.
	''' </summary>
	Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
	End Sub
	
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
		Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal path As System.Management.ManagementPath)
		Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	''' <summary>
	''' Main constructor for bound wrappers: it validates the path's class first and only then
	''' creates the ManagementObject, so a mismatch throws before any field besides the two flags is
	''' set.
	''' </summary>
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		MyBase.New
		AutoCommitProp = true
		isEmbedded = false
		' The check runs while curObj is still Nothing, so ManagementClassName falls back to
		' Win32_CurrentProbe and the path is compared against that name.
		If ((Not (path) Is Nothing)  _
					AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
			Throw New System.ArgumentException("Class name does not match.")
		End If
		' The options object is passed through as given; Nothing leaves the ManagementObject with
		' its default get options.
		PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		' curObj is pointed at the bound object last, so getters read from the ManagementObject
		' that Path, Scope and CommitObject also act on.
		curObj = PrivateLateBoundObject
	End Sub
	
	''' <summary>
	''' A ManagementObject argument picks this overload over the ManagementBaseObject one because it
	''' is the more specific type, so objects from GetInstances, CreateInstance and the enumerator
	''' produce bound, non-embedded wrappers.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementObject)
		MyBase.New
		AutoCommitProp = true
		isEmbedded = false
		' The check accepts the object when its __CLASS or any entry of its __DERIVATION equals
		' Win32_CurrentProbe ignoring case, so instances of derived classes are accepted too.
		If (CheckIfProperClass(theObject) = true) Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	''' <summary>
	''' Wraps an object that has no path of its own here; afterwards Scope and Path read as Nothing,
	''' their setters are ignored, CommitObject writes nothing, and Reset and SetPowerState return 0
	''' without calling WMI.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
		MyBase.New
		AutoCommitProp = true
		isEmbedded = false
		If (CheckIfProperClass(theObject) = true) Then
			embeddedObj = theObject
			' System properties are read from the passed object itself, since
			' PrivateLateBoundObject stays Nothing on this path.
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			' The flag is raised only after the class check passes, so a rejected argument leaves
			' no half-built embedded state behind the thrown exception.
			isEmbedded = true
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	''' <summary>
	''' Returns the fixed namespace text, not the namespace of the bound object, so it still reads
	''' root\CimV2 after Scope is pointed at a different namespace.
	''' </summary>
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			Return "root\CimV2"
		End Get
	End Property
	
	''' <summary>
	''' Reports the wrapped object's actual class when one is available, so for an instance of a
	''' derived class it returns that class's name, and that name is what the Path setter later
	''' compares new paths against.
	''' </summary>
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Win32_CurrentProbe is the answer whenever curObj is Nothing, as during the
			' constructor checks, when the object has no class path, or when __CLASS reads as
			' Nothing or empty.
			Dim strRet As String = CreatedClassName
			If (Not (curObj) Is Nothing) Then
				If (Not (curObj.ClassPath) Is Nothing) Then
					strRet = CType(curObj("__CLASS"),String)
					If ((strRet Is Nothing)  _
								OrElse (strRet Is System.String.Empty)) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property
	
	''' <summary>
	''' Returns the wrapper made in the constructor; it reads the object's double-underscore
	''' properties live each time a member is read.
	''' </summary>
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property
	
	''' <summary>
	''' Exposes the same object the typed getters read, which is the way to reach WMI properties
	''' with no typed getter here or to set values before CommitObject puts them.
	''' </summary>
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property
	
	''' <summary>
	''' Detached wrappers have no ManagementObject, so the getter reports Nothing and the setter
	''' silently drops the value instead of failing.
	''' </summary>
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() As System.Management.ManagementScope
		Get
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
	
	''' <summary>
	''' A plain stored flag; changing it does not make any getter or setter here write to WMI, and
	''' CommitObject still has to be called for Put to happen.
	''' </summary>
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
	''' <summary>
	''' Reading and writing go straight to the bound ManagementObject; detached wrappers report
	''' Nothing and ignore assignments, as Scope does.
	''' </summary>
	<System.ComponentModel.BrowsableAttribute(true)>  _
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
				' The scope argument is Nothing here, so when the new path's class name differs
				' from ManagementClassName the check creates a ManagementObject on the default
				' scope to read its __CLASS and __DERIVATION.
				If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
					Throw New System.ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	''' <summary>
	''' Unlike Scope, this is shared, so setting it changes the default for every later GetInstances
	''' and CreateInstance call in the process that does not pass its own scope.
	''' </summary>
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() As System.Management.ManagementScope
		Get
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsAccuracyNull() As Boolean
		Get
			If (curObj("Accuracy") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("Indicates the accuracy of the sensor for the measured property. Its value is record"& _ 
		"ed as plus/minus hundredths of a percent. Accuracy, along with resolution and to"& _ 
		"lerance, is used to calculate the actual value of the measured physical property"& _ 
		". Accuracy may vary depending on whether the device is linear over its dynamic ra"& _ 
		"nge.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property Accuracy() As Integer
		Get
			If (curObj("Accuracy") Is Nothing) Then
				Return Convert.ToInt32(0)
			End If
			Return CType(curObj("Accuracy"),Integer)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsAvailabilityNull() As Boolean
		Get
			If (curObj("Availability") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("The availability and status of the device.  For example, the Availability property "& _ 
		"indicates that the device is running and has full power (value=3), or is in a wa"& _ 
		"rning (4), test (5), degraded (10) or power save state (values 13-15 and 17). Re"& _ 
		"garding the power saving states, these are defined as follows: Value 13 (""Power "& _ 
		"Save - Unknown"") indicates that the device is known to be in a power save mode, "& _ 
		"but its exact status in this mode is unknown; 14 (""Power Save - Low Power Mode"") "& _ 
		"indicates that the device is in a power save state but still functioning, and may"& _ 
		" exhibit degraded performance; 15 (""Power Save - Standby"") describes that the de"& _ 
		"vice is not functioning but could be brought to full power 'quickly'; and value 1"& _ 
		"7 (""Power Save - Warning"") indicates that the device is in a warning state, thou"& _ 
		"gh also in a power save mode.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property Availability() As AvailabilityValues
		Get
			If (curObj("Availability") Is Nothing) Then
				Return CType(Convert.ToInt32(0),AvailabilityValues)
			End If
			Return CType(Convert.ToInt32(curObj("Availability")),AvailabilityValues)
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("The Caption property is a short textual description (one-line string) of the object"& _ 
		".")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Caption() As String
		Get
			Return CType(curObj("Caption"),String)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
		Get
			If (curObj("ConfigManagerErrorCode") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("Indicates the Win32 Configuration Manager error code.  The following values may be re"& _ 
		"turned: " & vbLf & "0" & vbTab & "This device is working properly. " & vbLf & _
		"1" & vbTab & "This device is not configured correctly. " & vbLf & _
		"2" & vbTab & "Windows cannot load the driver for this device. " & vbLf & _
		"3" & vbTab & "The driver for this device might be corrupted, or your system may be running low on memory or other resources. " & vbLf & _
		"4" & vbTab & "This device is not working properly. One of its drivers or your registry might be corrupted. " & vbLf & _
		"5" & vbTab & "The driver for this device needs a resource that Windows cannot manage. " & vbLf & _
		"6" & vbTab & "The boot configuration for this device conflicts with other devices. " & vbLf & _
		"7" & vbTab & "Cannot filter. " & vbLf & _
		"8" & vbTab & "The driver loader for the device is missing. " & vbLf & _
		"9" & vbTab & "This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. " & vbLf & _
		"10" & vbTab & "This device cannot start. " & vbLf & _
		"11" & vbTab & "This device failed. " & vbLf & _
		"12" & vbTab & "This device cannot find enough free resources that it can use. " & vbLf & _
		"13" & vbTab & "Windows cannot verify this device's resources. " & vbLf & _
		"14" & vbTab & "This device cannot work properly until you restart your computer. " & vbLf & _
		"15" & vbTab & "This device is not working properly because there is probably a re-enumeration problem. " & vbLf & _
		"16" & vbTab & "Windows cannot identify all the resources this device uses. " & vbLf & _
		"17" & vbTab & "This device is asking for an unknown resource type. " & vbLf & _
		"18" & vbTab & "Reinstall the drivers for this device. " & vbLf & _
		"19" & vbTab & "Your registry might be corrupted. " & vbLf & _
		"20" & vbTab & "Failure using the VxD loader. " & vbLf & _
		"21" & vbTab & "System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. " & vbLf & _
		"22" & vbTab & "This device is disabled. " & vbLf & _
		"23" & vbTab & "System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. " & vbLf & _
		"24" & vbTab & "This device is not present, is not working properly, or does not have all its drivers installed. " & vbLf & _
		"25" & vbTab & "Windows is still setting up this device. " & vbLf & _
		"26" & vbTab & "Windows is still setting up this device. " & vbLf & _
		"27" & vbTab & "This device does not have valid log configuration. " & vbLf & _
		"28" & vbTab & "The drivers for this device are not installed. " & vbLf & _
		"29" & vbTab & "This device is disabled because the firmware of the device did not give it the required resources. " & vbLf & _
		"30" & vbTab & "This device is using an Interrupt Request (IRQ) resource that another device is using. " & vbLf & _
		"31" & vbTab & "This device is not working properly because Windows cannot load the drivers required for this device.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
		Get
			If (curObj("ConfigManagerErrorCode") Is Nothing) Then
				Return CType(Convert.ToInt64(0),ConfigManagerErrorCodeValues)
			End If
			Return CType(Convert.ToInt64(curObj("ConfigManagerErrorCode")),ConfigManagerErrorCodeValues)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
		Get
			If (curObj("ConfigManagerUserConfig") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("Indicates whether the device is using a user-defined configuration.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property ConfigManagerUserConfig() As Boolean
		Get
			If (curObj("ConfigManagerUserConfig") Is Nothing) Then
				Return Convert.ToBoolean(0)
			End If
			Return CType(curObj("ConfigManagerUserConfig"),Boolean)
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("CreationClassName indicates the name of the class or the subclass used in the creation"& _ 
		" of an instance. When used with the other key properties of this class, this prop"& _ 
		"erty allows all instances of this class and its subclasses to be uniquely identif"& _ 
		"ied.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property CreationClassName() As String
		Get
			Return CType(curObj("CreationClassName"),String)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsCurrentReadingNull() As Boolean
		Get
			If (curObj("CurrentReading") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("The current value indicated by the sensor.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property CurrentReading() As Integer
		Get
			If (curObj("CurrentReading") Is Nothing) Then
				Return Convert.ToInt32(0)
			End If
			Return CType(curObj("CurrentReading"),Integer)
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("The Description property provides a textual description of the object. ")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Description() As String
		Get
			Return CType(curObj("Description"),String)
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("The DeviceID property contains a string identifying the current probe.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property DeviceID() As String
		Get
			Return CType(curObj("DeviceID"),String)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsErrorClearedNull() As Boolean
		Get
			If (curObj("ErrorCleared") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("ErrorCleared is a boolean property indicating that the error reported in LastErrorC"& _ 
		"ode property is now cleared.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property ErrorCleared() As Boolean
		Get
			If (curObj("ErrorCleared") Is Nothing) Then
				Return Convert.ToBoolean(0)
			End If
			Return CType(curObj("ErrorCleared"),Boolean)
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("ErrorDescription is a free-form string supplying more information about the error rec"& _ 
		"orded in LastErrorCode property, and information on any corrective actions that m"& _ 
		"ay be taken.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ErrorDescription() As String
		Get
			Return CType(curObj("ErrorDescription"),String)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsInstallDateNull() As Boolean
		Get
			If (curObj("InstallDate") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("The InstallDate property is datetime value indicating when the object was installed."& _ 
		" A lack of a value does not indicate that the object is not installed.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property InstallDate() As Date
		Get
			If (Not (curObj("InstallDate")) Is Nothing) Then
				Return ToDateTime(CType(curObj("InstallDate"),String))
			Else
				Return System.DateTime.MinValue
			End If
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsIsLinearNull() As Boolean
		Get
			If (curObj("IsLinear") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("Indicates that the sensor is linear over its dynamic range.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property IsLinear() As Boolean
		Get
			If (curObj("IsLinear") Is Nothing) Then
				Return Convert.ToBoolean(0)
			End If
			Return CType(curObj("IsLinear"),Boolean)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsLastErrorCodeNull() As Boolean
		Get
			If (curObj("LastErrorCode") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("LastErrorCode captures the last error code reported by the logical device.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property LastErrorCode() As UInt32
		Get
			If (curObj("LastErrorCode") Is Nothing) Then
				Return Convert.ToUInt32(0)
			End If
			Return DirectCast(curObj("LastErrorCode"),UInt32)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsLowerThresholdCriticalNull() As Boolean
		Get
			If (curObj("LowerThresholdCritical") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("The Sensor's threshold values specify the ranges (min and max values) for determining"& _ 
		" whether the Sensor is operating under Normal, NonCritical, Critical or Fatal con"& _ 
		"ditions. If the CurrentReading is between LowerThresholdCritical and LowerThreshol"& _ 
		"dFatal, then the CurrentState is Critical.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property LowerThresholdCritical() As Integer
		Get
			If (curObj("LowerThresholdCritical") Is Nothing) Then
				Return Convert.ToInt32(0)
			End If
			Return CType(curObj("LowerThresholdCritical"),Integer)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsLowerThresholdFatalNull() As Boolean
		Get
			If (curObj("LowerThresholdFatal") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("The sensor's threshold values specify the ranges (min and max values) for determining "& _ 
		"whether the Sensor is operating under Normal, NonCritical, Critical or Fatal cond"& _ 
		"itions. If the CurrentReading is below LowerThresholdFatal, then the CurrentState"& _ 
		" is Fatal.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property LowerThresholdFatal() As Integer
		Get
			If (curObj("LowerThresholdFatal") Is Nothing) Then
				Return Convert.ToInt32(0)
			End If
			Return CType(curObj("LowerThresholdFatal"),Integer)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsLowerThresholdNonCriticalNull() As Boolean
		Get
			If (curObj("LowerThresholdNonCritical") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("The sensor's threshold values specify the ranges (min and max values) for determining "& _ 
		"whether the Sensor is operating under Normal, NonCritical, Critical or Fatal cond"& _ 
		"itions. If CurrentReading is between LowerThresholdNonCritical and UpperThreshold"& _ 
		"NonCritical, then the Sensor is reporting a normal value. If CurrentReading is be"& _ 
		"tween LowerThresholdNonCritical and LowerThresholdCritical, then the CurrentState"& _ 
		" is NonCritical.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property LowerThresholdNonCritical() As Integer
		Get
			If (curObj("LowerThresholdNonCritical") Is Nothing) Then
				Return Convert.ToInt32(0)
			End If
			Return CType(curObj("LowerThresholdNonCritical"),Integer)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsMaxReadableNull() As Boolean
		Get
			If (curObj("MaxReadable") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("MaxReadable indicates the largest value of the measured property that can be read by t"& _ 
		"he numeric sensor.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property MaxReadable() As Integer
		Get
			If (curObj("MaxReadable") Is Nothing) Then
				Return Convert.ToInt32(0)
			End If
			Return CType(curObj("MaxReadable"),Integer)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsMinReadableNull() As Boolean
		Get
			If (curObj("MinReadable") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("MinReadable indicates the smallest value of the measured property that can be read by "& _ 
		"the numeric sensor.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property MinReadable() As Integer
		Get
			If (curObj("MinReadable") Is Nothing) Then
				Return Convert.ToInt32(0)
			End If
			Return CType(curObj("MinReadable"),Integer)
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("The Name property defines the label by which the object is known. When subclassed, the"& _ 
		" Name property can be overridden to be a Key property.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Name() As String
		Get
			Return CType(curObj("Name"),String)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsNominalReadingNull() As Boolean
		Get
			If (curObj("NominalReading") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("NominalReading indicates the 'normal' or expected value for the numeric sensor.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property NominalReading() As Integer
		Get
			If (curObj("NominalReading") Is Nothing) Then
				Return Convert.ToInt32(0)
			End If
			Return CType(curObj("NominalReading"),Integer)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsNormalMaxNull() As Boolean
		Get
			If (curObj("NormalMax") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("NormalMax provides guidance for the user as to the normal maximum range for the numer"& _ 
		"ic sensor.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property NormalMax() As Integer
		Get
			If (curObj("NormalMax") Is Nothing) Then
				Return Convert.ToInt32(0)
			End If
			Return CType(curObj("NormalMax"),Integer)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsNormalMinNull() As Boolean
		Get
			If (curObj("NormalMin") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("NormalMin provides guidance for the user as to the normal minimum range for the numer"& _ 
		"ic sensor.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property NormalMin() As Integer
		Get
			If (curObj("NormalMin") Is Nothing) Then
				Return Convert.ToInt32(0)
			End If
			Return CType(curObj("NormalMin"),Integer)
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("Indicates the Win32 Plug and Play device ID of the logical device.  Example: *PNP030b")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property PNPDeviceID() As String
		Get
			Return CType(curObj("PNPDeviceID"),String)
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("Indicates the specific power-related capabilities of the logical device. The array valu"& _ 
		"es, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-explanatory. The value, "& _ 
		"3=""Enabled"" indicates that the power management features are currently enabled but"& _ 
		" the exact feature set is unknown or the information is unavailable. ""Power Savin"& _ 
		"g Modes Entered Automatically"" (4) describes that a device can change its power "& _ 
		"state based on usage or other criteria. ""Power State Settable"" (5) indicates that"& _ 
		" the SetPowerState method is supported. ""Power Cycling Supported"" (6) indicates t"& _ 
		"hat the SetPowerState method can be invoked with the PowerState input variable se"& _ 
		"t to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indicates that the SetPower"& _ 
		"State method can be invoked with the PowerState input variable set to 5 (""Power C"& _ 
		"ycle"") and the Time parameter set to a specific date and time, or interval, for p"& _ 
		"ower-on.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
		Get
			Dim arrEnumVals As System.Array = CType(curObj("PowerManagementCapabilities"),System.Array)
			If (arrEnumVals Is Nothing) Then
				Return Nothing
			End If
			' The bound Length - 1 gives exactly Length slots, and an empty WMI array gives a
			' bound of -1, which makes a zero-length result rather than an error.
			Dim arrRetEnumVals(arrEnumVals.Length - 1) As PowerManagementCapabilitiesValues
			Dim i As Integer = 0
			i = 0
			Do While (i < arrEnumVals.Length)
				' Convert.ToInt32 copes with the element's boxed numeric type, and values without
				' a named member are kept as unnamed enum values.
				arrRetEnumVals(i) = CType(Convert.ToInt32(arrEnumVals.GetValue(i)),PowerManagementCapabilitiesValues)
				i = (i + 1)
			Loop
			Return arrRetEnumVals
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
		Get
			If (curObj("PowerManagementSupported") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("Boolean indicating that the Device can be power managed - ie, put into a power save sta"& _ 
		"te. This boolean does not indicate that power management features are currently e"& _ 
		"nabled, or if enabled, what features are supported. Refer to the PowerManagementC"& _ 
		"apabilities array for this information. If this boolean is false, the integer val"& _ 
		"ue 1, for the string, ""Not Supported"", should be the only entry in the PowerManag"& _ 
		"ementCapabilities array.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property PowerManagementSupported() As Boolean
		Get
			If (curObj("PowerManagementSupported") Is Nothing) Then
				' A null reads as False, the same as a device that states it cannot be power
				' managed.
				Return Convert.ToBoolean(0)
			End If
			Return CType(curObj("PowerManagementSupported"),Boolean)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsResolutionNull() As Boolean
		Get
			If (curObj("Resolution") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("Resolution indicates the ability of the sensor to resolve differences in the measured "& _ 
		"property.  This value may vary depending on whether the device is linear over its"& _ 
		" dynamic range.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property Resolution() As UInt32
		Get
			If (curObj("Resolution") Is Nothing) Then
				Return Convert.ToUInt32(0)
			End If
			' Same DirectCast rule as LastErrorCode: the boxed value must already be UInt32.
			Return DirectCast(curObj("Resolution"),UInt32)
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("The Status property is a string indicating the current status of the object. Various o"& _ 
		"perational and non-operational statuses can be defined. Operational statuses are "& _ 
		"""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be "& _ 
		"functioning properly but predicting a failure in the near future. An example is a"& _ 
		" SMART-enabled hard drive. Non-operational statuses can also be specified. These "& _ 
		"are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could "& _ 
		"apply during mirror-resilvering of a disk, reload of a user permissions list, or "& _ 
		"other administrative work. Not all such work is on-line, yet the managed element "& _ 
		"is neither ""OK"" nor in one of the other states.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property [Status]() As String
		Get
			Return CType(curObj("Status"),String)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsStatusInfoNull() As Boolean
		Get
			If (curObj("StatusInfo") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("StatusInfo is a string indicating whether the logical device is in an enabled (value ="& _ 
		" 3), disabled (value = 4) or some other (1) or unknown (2) state. If this propert"& _ 
		"y does not apply to the logical device, the value, 5 (""Not Applicable""), should "& _ 
		"be used.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property StatusInfo() As StatusInfoValues
		Get
			If (curObj("StatusInfo") Is Nothing) Then
				Return CType(Convert.ToInt32(0),StatusInfoValues)
			End If
			Return CType(Convert.ToInt32(curObj("StatusInfo")),StatusInfoValues)
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("The scoping System's CreationClassName.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemCreationClassName() As String
		Get
			' This and SystemName are plain string reads; a null comes back as Nothing.
			Return CType(curObj("SystemCreationClassName"),String)
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("The scoping System's Name.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemName() As String
		Get
			Return CType(curObj("SystemName"),String)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsToleranceNull() As Boolean
		Get
			If (curObj("Tolerance") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("Indicates the tolerance of the sensor for the measured property. Tolerance, along with "& _ 
		"resolution and accuracy, is used to calculate the actual value of the measured ph"& _ 
		"ysical property.  Tolerance may vary depending on whether the device is linear o"& _ 
		"ver its dynamic range.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property Tolerance() As Integer
		Get
			' Null reads as 0, so a tolerance of 0 needs IsToleranceNull to be trusted.
			If (curObj("Tolerance") Is Nothing) Then
				Return Convert.ToInt32(0)
			End If
			Return CType(curObj("Tolerance"),Integer)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsUpperThresholdCriticalNull() As Boolean
		Get
			If (curObj("UpperThresholdCritical") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("The sensor's threshold values specify the ranges (min and max values) for determining "& _ 
		"whether the Sensor is operating under Normal, NonCritical, Critical or Fatal cond"& _ 
		"itions. If the CurrentReading is between UpperThresholdCritical and UpperThreshol"& _ 
		"dFatal, then the CurrentState is Critical.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property UpperThresholdCritical() As Integer
		Get
			' Null reads as 0, like the lower thresholds; IsUpperThresholdCriticalNull tells
			' whether the limit is really set.
			If (curObj("UpperThresholdCritical") Is Nothing) Then
				Return Convert.ToInt32(0)
			End If
			Return CType(curObj("UpperThresholdCritical"),Integer)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsUpperThresholdFatalNull() As Boolean
		Get
			If (curObj("UpperThresholdFatal") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("The sensor's threshold values specify the ranges (min and max values) for determining "& _ 
		"whether the Sensor is operating under Normal, NonCritical, Critical or Fatal cond"& _ 
		"itions. If the CurrentReading is above UpperThresholdFatal, then the CurrentState"& _ 
		" is Fatal.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property UpperThresholdFatal() As Integer
		Get
			If (curObj("UpperThresholdFatal") Is Nothing) Then
				Return Convert.ToInt32(0)
			End If
			Return CType(curObj("UpperThresholdFatal"),Integer)
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(false)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsUpperThresholdNonCriticalNull() As Boolean
		Get
			If (curObj("UpperThresholdNonCritical") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<System.ComponentModel.DescriptionAttribute("The sensor's threshold values specify the ranges (min and max values) for determining "& _ 
		"whether the Sensor is operating under Normal, NonCritical, Critical or Fatal cond"& _ 
		"itions. If the CurrentReading is between LowerThresholdNonCritical and UpperThres"& _ 
		"holdNonCritical, then the Sensor is reporting a normal value. If the CurrentReadi"& _ 
		"ng is between UpperThresholdNonCritical and UpperThresholdCritical, then the Curr"& _ 
		"entState is NonCritical.")>  _
	<System.ComponentModel.BrowsableAttribute(true)  _
	, System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)  _
	, System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property UpperThresholdNonCritical() As Integer
		Get
			If (curObj("UpperThresholdNonCritical") Is Nothing) Then
				Return Convert.ToInt32(0)
			End If
			Return CType(curObj("UpperThresholdNonCritical"),Integer)
		End Get
	End Property
	
	''' <summary>
	''' Decides by name alone when it can: a path whose ClassName matches, ignoring case under the
	''' invariant culture, is accepted without contacting WMI; otherwise the object at the path is
	''' created and its class data read, which binds it and can fail if the instance cannot be
	''' fetched.
	''' </summary>
	Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
		If ((Not (path) Is Nothing)  _
					AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' For a path naming a derived class, say a subclass of Win32_CurrentProbe, the names
			' differ, so acceptance rests on the fetched object's __DERIVATION containing
			' Win32_CurrentProbe.
			Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	''' <summary>
	''' Accepts the object if its own __CLASS matches ManagementClassName or if any ancestor listed
	''' in __DERIVATION does, comparing case-insensitively, so win32_currentprobe and
	''' Win32_CurrentProbe are treated alike.
	''' </summary>
	Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
		If ((Not (theObj) Is Nothing)  _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' __DERIVATION lists the ancestor class names of the object's class; a Nothing result
			' skips the loop and the function returns false.
			Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
			If (Not (parentClasses) Is Nothing) Then
				Dim count As Integer = 0
				count = 0
				Do While (count < parentClasses.Length)
					If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
					count = (count + 1)
				Loop
			End If
		End If
		Return false
	End Function
	
	''' <summary>
	''' ComponentModel finds methods named ShouldSerialize followed by a property name even when
	''' they are private; the property descriptor's ShouldSerializeValue calls them, and
	''' WMIValueTypeConverter.ConvertTo returns an empty string when they return false, so a null
	''' Accuracy shows blank instead of 0.
	''' </summary>
	Private Function ShouldSerializeAccuracy() As Boolean
		If (Me.IsAccuracyNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Same rule as ShouldSerializeAccuracy, so a null Availability is shown blank rather than as
	''' INVALID_ENUM_VALUE.
	''' </summary>
	Private Function ShouldSerializeAvailability() As Boolean
		If (Me.IsAvailabilityNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Lets the grid show a blank for a null error code instead of the working-properly member that
	''' the getter returns for 0.
	''' </summary>
	Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
		If (Me.IsConfigManagerErrorCodeNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Same rule as the other ShouldSerialize functions: false only when
	''' IsConfigManagerUserConfigNull is true.
	''' </summary>
	Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
		If (Me.IsConfigManagerUserConfigNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Keeps a missing reading from being shown as a reading of 0.
	''' </summary>
	Private Function ShouldSerializeCurrentReading() As Boolean
		If (Me.IsCurrentReadingNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Shows a blank rather than False when ErrorCleared has no value.
	''' </summary>
	Private Function ShouldSerializeErrorCleared() As Boolean
		If (Me.IsErrorClearedNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Parses a fixed-layout DMTF datetime into a local DateTime; fields written as asterisks keep
	''' the DateTime.MinValue defaults set up below, and every malformed input ends as
	''' ArgumentOutOfRangeException.
	''' </summary>
	Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
		' The defaults come from DateTime.MinValue, so an asterisk field yields year 1, month 1,
		' day 1 or a zero time part.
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
		Dim millisec As Long = 0
		Dim tempString As String = dmtfDate
		Dim returnValue As New DateTime
		Dim tempDateTime As DateTime
		Dim stringValue As String = String.Empty
		'  The DMTF datetime string format is "YYYYMMDDHHMMSS.MMMMMM(+-)OOO"
		If (tempString Is Nothing) Then
			Throw New System.ArgumentOutOfRangeException
		End If
		If (tempString.Length = 0) Then
			Throw New System.ArgumentOutOfRangeException
		End If
		' The layout is 14 digits for date and time, a dot, six fractional digits, a sign and
		' three offset digits, which adds up to exactly 25 characters.
		If (tempString.Length <> 25) Then
			Throw New System.ArgumentOutOfRangeException
		End If
		Try 
			stringValue = tempString.Substring(0, 4)
			' Four asterisks mark the year as unspecified, leaving the default in place; the same
			' test with two or six asterisks guards each later field.
			If (String.CompareOrdinal("****", stringValue) <> 0) Then
				year = Int32.Parse(stringValue)
			End If
			stringValue = tempString.Substring(4, 2)
			If (String.CompareOrdinal("**", stringValue) <> 0) Then
				month = Int32.Parse(stringValue)
			End If
			stringValue = tempString.Substring(6, 2)
			If (String.CompareOrdinal("**", stringValue) <> 0) Then
				day = Int32.Parse(stringValue)
			End If
			stringValue = tempString.Substring(8, 2)
			If (String.CompareOrdinal("**", stringValue) <> 0) Then
				hour = Int32.Parse(stringValue)
			End If
			stringValue = tempString.Substring(10, 2)
			If (String.CompareOrdinal("**", stringValue) <> 0) Then
				minute = Int32.Parse(stringValue)
			End If
			stringValue = tempString.Substring(12, 2)
			If (String.CompareOrdinal("**", stringValue) <> 0) Then
				second = Int32.Parse(stringValue)
			End If
			' Starting at 15 skips the dot at position 14, taking the six fractional digits.
			stringValue = tempString.Substring(15, 6)
			If (String.CompareOrdinal("******", stringValue) <> 0) Then
				' One microsecond is ten ticks, so 123456 becomes 1,234,560 ticks, which is
				' 0.123456 of a second.
				millisec = (Int64.Parse(stringValue) * 10)
			End If
			' Int32.Parse accepts a leading minus, so a field such as -1 parses; this test turns
			' any negative field into the same ArgumentOutOfRangeException as a parse failure.
			If (year < 0)  _
						OrElse ((month < 0)  _
						OrElse ((day < 0)  _
						OrElse ((hour < 0)  _
						OrElse ((minute < 0)  _
						OrElse ((minute < 0)  _
						OrElse ((second < 0)  _
						OrElse (millisec < 0))))))) Then
				Throw New System.ArgumentOutOfRangeException
			End If
		Catch e As Exception
			e = e
			' Callers see ArgumentOutOfRangeException whatever the underlying parse error was.
			Throw New System.ArgumentOutOfRangeException
		End Try
		' Built outside the try, so an impossible field such as month 13 or day 32 raises the
		' DateTime constructor's own ArgumentOutOfRangeException.
		returnValue = New DateTime(year, month, day, hour, minute, second, 0)
		' The whole-second time is kept aside so the local offset is looked up for the clock time
		' before the fraction is added.
		tempDateTime = returnValue
		returnValue = returnValue.AddTicks(millisec)
		' The machine's current time zone supplies the offset for that clock time, so the same
		' string can give different results on machines in different zones.
		Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(tempDateTime)
		Dim UTCOffset As Integer = 0
		Dim OffsetToBeAdjusted As Long = 0
		' Offsets are whole minutes in practice, so dividing ticks by ticks per minute gives, for
		' example, 60 for a zone one hour ahead of UTC.
		Dim OrgOffset As Long = (tickOffset.Ticks / TimeSpan.TicksPerMinute)
		stringValue = tempString.Substring(22, 3)
		' Three asterisks mean no offset was given, and the clock time is returned unchanged as if
		' it were local.
		If (String.CompareOrdinal(stringValue, "***") <> 0) Then
			' Taking four characters from 21 includes the sign, so +060 parses to 60 and -300 to
			' -300.
			stringValue = tempString.Substring(21, 4)
			Try 
				UTCOffset = Int32.Parse(stringValue)
			Catch e As Exception
				e = e
				Throw New System.ArgumentOutOfRangeException
			End Try
			' Moves the time from the string's offset to the local one: with a local offset of 60
			' and a string offset of 0, the difference of 60 adds one hour.
			OffsetToBeAdjusted = (OrgOffset - UTCOffset)
			returnValue = returnValue.AddMinutes(CType(OffsetToBeAdjusted,Double))
		End If
		Return returnValue
	End Function
	
	''' <summary>
	''' Writes a DateTime as a 25-character DMTF string using the local zone's offset for that
	''' moment; the DateTime's Kind is not consulted, so the value is treated as local time.
	''' </summary>
	Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
		Dim initializer As System.DateTime = [date]
		Dim year As Integer = initializer.Year
		' Each field is zero-padded to its fixed width, so year 1 becomes 0001 and month 3 becomes
		' 03, keeping the layout that ToDateTime expects.
		Dim ret As String = year.ToString.PadLeft(4, "0"c)
		initializer = [date]
		Dim month As Integer = initializer.Month
		ret = (ret + month.ToString.PadLeft(2, "0"c))
		initializer = [date]
		Dim day As Integer = initializer.Day
		ret = (ret + day.ToString.PadLeft(2, "0"c))
		initializer = [date]
		Dim hour As Integer = initializer.Hour
		ret = (ret + hour.ToString.PadLeft(2, "0"c))
		initializer = [date]
		Dim minute As Integer = initializer.Minute
		ret = (ret + minute.ToString.PadLeft(2, "0"c))
		initializer = [date]
		Dim second As Integer = initializer.Second
		ret = (ret + second.ToString.PadLeft(2, "0"c))
		ret = (ret + ".")
		' The same moment cut to whole seconds, so subtracting its ticks leaves only the fraction
		' of a second.
		Dim initialValue As New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
		' Sub-second ticks times 1000, divided by 10,000 ticks per millisecond, equals ticks
		' divided by ten, which is microseconds. The integer division drops the remainder, so
		' a remainder of 1,234,567 ticks is written as 123456.
		Dim microsec As Long = ((([date].Ticks - initialValue.Ticks) _
						* 1000)  _
						\ TimeSpan.TicksPerMillisecond)
		Dim strMicrosec As String = microsec.ToString
		If (strMicrosec.Length > 6) Then
			strMicrosec = strMicrosec.Substring(0, 6)
		End If
		' Left padding keeps six digits: a fraction of 123 microseconds is written as 000123, and
		' no fraction as 000000.
		ret = (ret + strMicrosec.PadLeft(6, "0"c))
		Dim UTCString As String = String.Empty
		' The offset is looked up for the given date in the current zone, so dates on either side
		' of a daylight-saving change can carry different offsets.
		Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
		Dim OrgUtcOffset As Long = (tickOffset.Ticks / TimeSpan.TicksPerMinute)
		Dim tempString As String
		' The offset field has room for three digits, so an offset beyond 999 minutes either way
		' cannot be written; the value is then rewritten in UTC with an offset of +000.
		If (System.Math.Abs(OrgUtcOffset) > 999) Then
			' Every field is rebuilt from the UTC value because converting can change the hour and
			' even the day, month or year.
			Dim DateTmp As DateTime = [date].ToUniversalTime
			initializer = DateTmp
			year = initializer.Year
			ret = year.ToString.PadLeft(4, "0"c)
			initializer = DateTmp
			month = initializer.Month
			ret = (ret + month.ToString.PadLeft(2, "0"c))
			initializer = DateTmp
			day = initializer.Day
			ret = (ret + day.ToString.PadLeft(2, "0"c))
			initializer = DateTmp
			hour = initializer.Hour
			ret = (ret + hour.ToString.PadLeft(2, "0"c))
			initializer = DateTmp
			minute = initializer.Minute
			ret = (ret + minute.ToString.PadLeft(2, "0"c))
			initializer = DateTmp
			second = initializer.Second
			ret = (ret + second.ToString.PadLeft(2, "0"c))
			ret = (ret + ".")
			initialValue = New DateTime(DateTmp.Year, DateTmp.Month, DateTmp.Day, DateTmp.Hour, DateTmp.Minute, DateTmp.Second, 0)
			microsec = (((DateTmp.Ticks - initialValue.Ticks) _
							* 1000)  _
							\ TimeSpan.TicksPerMillisecond)
			strMicrosec = microsec.ToString
			If (strMicrosec.Length > 6) Then
				strMicrosec = strMicrosec.Substring(0, 6)
			End If
			ret = (ret + strMicrosec.PadLeft(6, "0"c))
			UTCString = "+000"
		Else
			' Non-negative offsets get a plus sign and are padded to three digits, so 60 becomes
			' +060 and 0 becomes +000.
			If (tickOffset.Ticks >= 0) Then
				tempString = (tickOffset.Ticks / TimeSpan.TicksPerMinute).ToString
				UTCString = ("+"  _
							+ tempString.PadLeft(3, "0"c))
			Else
				' The number's own minus sign is stripped before padding and then put back in
				' front, so -30 becomes -030 and -300 stays -300.
				tempString = OrgUtcOffset.ToString
				UTCString = ("-"  _
							+ tempString.Substring(1, (tempString.Length - 1)).PadLeft(3, "0"c))
			End If
		End If
		ret = (ret + UTCString)
		Return ret
	End Function
	
	''' <summary>
	''' Shows a blank rather than DateTime.MinValue when no install date is stored.
	''' </summary>
	Private Function ShouldSerializeInstallDate() As Boolean
		If (Me.IsInstallDateNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Same null rule as the other Boolean properties, here for IsLinear.
	''' </summary>
	Private Function ShouldSerializeIsLinear() As Boolean
		If (Me.IsIsLinearNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Blank for a null LastErrorCode instead of 0.
	''' </summary>
	Private Function ShouldSerializeLastErrorCode() As Boolean
		If (Me.IsLastErrorCodeNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' This and the next two functions do the same for the lower thresholds, each reading its own
	''' IsXNull property.
	''' </summary>
	Private Function ShouldSerializeLowerThresholdCritical() As Boolean
		If (Me.IsLowerThresholdCriticalNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeLowerThresholdFatal() As Boolean
		If (Me.IsLowerThresholdFatalNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeLowerThresholdNonCritical() As Boolean
		If (Me.IsLowerThresholdNonCriticalNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Keeps a missing MaxReadable, and through the next function a missing MinReadable, from
	''' showing as 0.
	''' </summary>
	Private Function ShouldSerializeMaxReadable() As Boolean
		If (Me.IsMaxReadableNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeMinReadable() As Boolean
		If (Me.IsMinReadableNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Same rule for NominalReading, and below for NormalMax and NormalMin.
	''' </summary>
	Private Function ShouldSerializeNominalReading() As Boolean
		If (Me.IsNominalReadingNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeNormalMax() As Boolean
		If (Me.IsNormalMaxNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeNormalMin() As Boolean
		If (Me.IsNormalMinNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Blank rather than False when PowerManagementSupported is null.
	''' </summary>
	Private Function ShouldSerializePowerManagementSupported() As Boolean
		If (Me.IsPowerManagementSupportedNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Blank rather than 0 when Resolution is null.
	''' </summary>
	Private Function ShouldSerializeResolution() As Boolean
		If (Me.IsResolutionNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Blank rather than INVALID_ENUM_VALUE when StatusInfo is null.
	''' </summary>
	Private Function ShouldSerializeStatusInfo() As Boolean
		If (Me.IsStatusInfoNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Blank rather than 0 when Tolerance is null.
	''' </summary>
	Private Function ShouldSerializeTolerance() As Boolean
		If (Me.IsToleranceNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' This and the next two functions cover the upper thresholds in the same way as the lower
	''' ones.
	''' </summary>
	Private Function ShouldSerializeUpperThresholdCritical() As Boolean
		If (Me.IsUpperThresholdCriticalNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeUpperThresholdFatal() As Boolean
		If (Me.IsUpperThresholdFatalNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeUpperThresholdNonCritical() As Boolean
		If (Me.IsUpperThresholdNonCriticalNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	<System.ComponentModel.BrowsableAttribute(true)>  _
	Public Sub CommitObject()
		If (isEmbedded = false) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	''' <summary>
	''' Builds an object path keyed on DeviceID: a key of ABC gives
	''' root\CimV2:Win32_CurrentProbe.DeviceID="ABC". The key is inserted between the quotes,
	''' with backslashes and quotes escaped.
	''' </summary>
	Private Shared Function ConstructPath(ByVal keyDeviceID As String) As String
		Dim strPath As String = "root\CimV2:Win32_CurrentProbe"
		' Backslashes are doubled before quotes are escaped so the backslashes added for quotes
		' are not doubled again: the key A"B\C becomes DeviceID="A\"B\\C".
		strPath = (strPath + ".DeviceID=""" _
					 + (keyDeviceID.Replace("\", "\\").Replace("""", "\""") + """"))
		Return strPath
	End Function
	
	'Different overloads of GetInstances() help in enumerating instances of the WMI class
	Public Overloads Shared Function GetInstances() As CurrentProbeCollection
		' With no arguments this goes to the scope-and-options overload, so it enumerates the
		' class directly rather than running a query.
		Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
	End Function
	
	Public Overloads Shared Function GetInstances(ByVal condition As String) As CurrentProbeCollection
		' Goes to the query overload; a condition becomes the WHERE part of a SELECT against
		' Win32_CurrentProbe.
		Return GetInstances(Nothing, condition, Nothing)
	End Function
	
	Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As CurrentProbeCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As CurrentProbeCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	''' <summary>
	''' Resolves the scope in a fixed order: the argument, then the shared StaticScope, then a new
	''' scope on root\CimV2; a caller's own options are used exactly as given.
	''' </summary>
	Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As CurrentProbeCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				' A new ManagementScope starts with a default path, so only the namespace part
				' needs setting for it to reach root\CimV2.
				mgmtScope.Path.NamespacePath = CurrentProbe.CreatedWmiNamespace
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As New System.Management.ManagementPath
		pathObj.ClassName = CurrentProbe.CreatedClassName
		pathObj.NamespacePath = CurrentProbe.CreatedWmiNamespace
		Dim clsObject As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
		If (enumOptions Is Nothing) Then
			enumOptions = New System.Management.EnumerationOptions
			' EnsureLocatable asks WMI to return objects with their path system properties filled
			' in, which the returned wrappers need for Path, CommitObject and Delete to find their
			' instance.
			enumOptions.EnsureLocatable = true
		End If
		' The raw collection is wrapped as it is; CurrentProbe objects are only made as items are
		' enumerated or copied out.
		Return New CurrentProbeCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As CurrentProbeCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As CurrentProbeCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	''' <summary>
	''' Builds a SELECT query from the class name, the optional condition and the optional property
	''' list; with both Nothing it asks for every property of every instance.
	''' </summary>
	Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As CurrentProbeCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = CurrentProbe.CreatedWmiNamespace
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim ObjectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery(CurrentProbe.CreatedClassName, condition, selectedProperties))
		Dim enumOptions As New System.Management.EnumerationOptions
		' Unlike the class-enumeration overload, this one takes no options argument, so locatable
		' results are requested every time.
		enumOptions.EnsureLocatable = true
		ObjectSearcher.Options = enumOptions
		Return New CurrentProbeCollection(ObjectSearcher.Get)
	End Function
	
	<System.ComponentModel.BrowsableAttribute(true)>  _
	Public Shared Function CreateInstance() As CurrentProbe
		Dim mgmtScope As System.Management.ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope
			mgmtScope.Path.NamespacePath = CurrentProbe.CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		' Only the class name goes into the path; the namespace comes from the scope chosen above.
		Dim mgmtPath As New System.Management.ManagementPath(CurrentProbe.CreatedClassName)
		Dim tmpMgmtClass As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
		' The typed properties are read-only, so key and other values for the new instance have to
		' be set through LateBoundObject before CommitObject.
		Return New CurrentProbe(tmpMgmtClass.CreateInstance)
	End Function
	
	<System.ComponentModel.BrowsableAttribute(true)>  _
	Public Sub Delete()
		' Removes the WMI instance that the bound object's path names.
		PrivateLateBoundObject.Delete
	End Sub
	
	'Method for invoking the Reset method
	Public Function Reset() As UInt32
		' Reset takes no input parameters, so inParams stays Nothing; the method's ReturnValue
		' output is converted to UInt32.
		If (isEmbedded = false) Then
			Dim inParams As System.Management.ManagementBaseObject = Nothing
			Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Reset", inParams, CType(Nothing, System.Management.InvokeMethodOptions))
			Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
		Else
			' A detached wrapper returns 0 without calling WMI, so a 0 result does not by itself
			' show that the reset ran.
			Return System.Convert.ToUInt32(0)
		End If
	End Function
	
	'Method for invoking the SetPowerState method
	Public Function SetPowerState(ByVal PowerState As UInt16, ByVal Time As Date) As UInt32
		If (isEmbedded = false) Then
			Dim inParams As System.Management.ManagementBaseObject = Nothing
			inParams = PrivateLateBoundObject.GetMethodParameters("SetPowerState")
			' The state is passed as a UInt16, and the time goes through ToDmtfDateTime, so it is
			' sent with the local zone's offset or, for offsets beyond three digits, as UTC with
			' +000.
			inParams("PowerState") = PowerState
			inParams("Time") = ToDmtfDateTime(Time)
			Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, CType(Nothing, System.Management.InvokeMethodOptions))
			Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
		Else
			' As with Reset, a detached wrapper gets 0 back and no call is made.
			Return System.Convert.ToUInt32(0)
		End If
	End Function
	
	'Enums definitions for properties which have fixed set of value hence defined as Enums
	Public Enum AvailabilityValues
		
		'Enumeration value
		Other = 1
		
		'Enumeration value
		Unknown = 2
		
		'Enumeration value
		Running_Full_Power = 3
		
		'Enumeration value
		Warning = 4
		
		'Enumeration value
		In_Test = 5
		
		'Enumeration value
		Not_Applicable = 6
		
		'Enumeration value
		Power_Off = 7
		
		'Enumeration value
		Off_Line = 8
		
		'Enumeration value
		Off_Duty = 9
		
		'Enumeration value
		Degraded = 10
		
		'Enumeration value
		Not_Installed = 11
		
		'Enumeration value
		Install_Error = 12
		
		'Enumeration value
		Power_Save_Unknown = 13
		
		'Enumeration value
		Power_Save_Low_Power_Mode = 14
		
		'Enumeration value
		Power_Save_Standby = 15
		
		'Enumeration value
		Power_Cycle = 16
		
		'Enumeration value
		Power_Save_Warning = 17
		
		'Enumeration value
		Paused = 18
		
		'Enumeration value
		Not_Ready = 19
		
		'Enumeration value
		Not_Configured = 20
		
		'Enumeration value
		Quiesced = 21
		
		'Enumeration value
		INVALID_ENUM_VALUE = 0
	End Enum
	
	''' <summary>
	''' Declared As Long to match the Int64 conversion in ConfigManagerErrorCode; each member has an
	''' explicit value, so the order of the 19 and 20 members does not affect them, and the 0 suffix
	''' keeps the second setting-up message's name distinct.
	''' </summary>
	Public Enum ConfigManagerErrorCodeValues As Long
		
		'Enumeration value
		This_device_is_working_properly_ = 0
		
		'Enumeration value
		This_device_is_not_configured_correctly_ = 1
		
		'Enumeration value
		Windows_cannot_load_the_driver_for_this_device_ = 2
		
		'Enumeration value
		The_driver_for_this_device_might_be_corrupted_or_your_system_may_be_running_low_on_memory_or_other_resources_ = 3
		
		'Enumeration value
		This_device_is_not_working_properly_One_of_its_drivers_or_your_registry_might_be_corrupted_ = 4
		
		'Enumeration value
		The_driver_for_this_device_needs_a_resource_that_Windows_cannot_manage_ = 5
		
		'Enumeration value
		The_boot_configuration_for_this_device_conflicts_with_other_devices_ = 6
		
		'Enumeration value
		Cannot_filter_ = 7
		
		'Enumeration value
		The_driver_loader_for_the_device_is_missing_ = 8
		
		'Enumeration value
		This_device_is_not_working_properly_because_the_controlling_firmware_is_reporting_the_resources_for_the_device_incorrectly_ = 9
		
		'Enumeration value
		This_device_cannot_start_ = 10
		
		'Enumeration value
		This_device_failed_ = 11
		
		'Enumeration value
		This_device_cannot_find_enough_free_resources_that_it_can_use_ = 12
		
		'Enumeration value
		Windows_cannot_verify_this_device_s_resources_ = 13
		
		'Enumeration value
		This_device_cannot_work_properly_until_you_restart_your_computer_ = 14
		
		'Enumeration value
		This_device_is_not_working_properly_because_there_is_probably_a_re_enumeration_problem_ = 15
		
		'Enumeration value
		Windows_cannot_identify_all_the_resources_this_device_uses_ = 16
		
		'Enumeration value
		This_device_is_asking_for_an_unknown_resource_type_ = 17
		
		'Enumeration value
		Reinstall_the_drivers_for_this_device_ = 18
		
		'Enumeration value
		Failure_using_the_VxD_loader_ = 20
		
		'Enumeration value
		Your_registry_might_be_corrupted_ = 19
		
		'Enumeration value
		System_failure_Try_changing_the_driver_for_this_device_If_that_does_not_work_see_your_hardware_documentation_Windows_is_removing_this_device_ = 21
		
		'Enumeration value
		This_device_is_disabled_ = 22
		
		'Enumeration value
		System_failure_Try_changing_the_driver_for_this_device_If_that_doesn_t_work_see_your_hardware_documentation_ = 23
		
		'Enumeration value
		This_device_is_not_present_is_not_working_properly_or_does_not_have_all_its_drivers_installed_ = 24
		
		'Enumeration value
		Windows_is_still_setting_up_this_device_ = 25
		
		'Enumeration value
		Windows_is_still_setting_up_this_device_0 = 26
		
		'Enumeration value
		This_device_does_not_have_valid_log_configuration_ = 27
		
		'Enumeration value
		The_drivers_for_this_device_are_not_installed_ = 28
		
		'Enumeration value
		This_device_is_disabled_because_the_firmware_of_the_device_did_not_give_it_the_required_resources_ = 29
		
		'Enumeration value
		This_device_is_using_an_Interrupt_Request_IRQ_resource_that_another_device_is_using_ = 30
		
		'Enumeration value
		This_device_is_not_working_properly_because_Windows_cannot_load_the_drivers_required_for_this_device_ = 31
	End Enum
	
	''' <summary>
	''' Has no INVALID member: 0 is Unknown, the value the PowerManagementCapabilities getter gives
	''' a stored 0.
	''' </summary>
	Public Enum PowerManagementCapabilitiesValues
		
		'Enumeration value
		Unknown = 0
		
		'Enumeration value
		Not_Supported = 1
		
		'Enumeration value
		Disabled = 2
		
		'Enumeration value
		Enabled = 3
		
		'Enumeration value
		Power_Saving_Modes_Entered_Automatically = 4
		
		'Enumeration value
		Power_State_Settable = 5
		
		'Enumeration value
		Power_Cycling_Supported = 6
		
		'Enumeration value
		Timed_Power_On_Supported = 7
	End Enum
	
	''' <summary>
	''' 0 is INVALID_ENUM_VALUE, the value the StatusInfo getter returns for a null.
	''' </summary>
	Public Enum StatusInfoValues
		
		'Enumeration value
		Other = 1
		
		'Enumeration value
		Unknown = 2
		
		'Enumeration value
		Enabled = 3
		
		'Enumeration value
		Disabled = 4
		
		'Enumeration value
		Not_Applicable = 5
		
		'Enumeration value
		INVALID_ENUM_VALUE = 0
	End Enum
	
	'ValueTypeInspector 
	Public Class WMIValueTypeConverter
		Inherits System.ComponentModel.TypeConverter
		
		''' <summary>
		''' Converter for the property's own type, which receives every request this class does not
		''' handle itself.
		''' </summary>
		Private baseConverter As System.ComponentModel.TypeConverter
		
		''' <summary>
		''' TypeDescriptor builds a converter named in TypeConverterAttribute by passing the
		''' property's type when the converter has a constructor that takes a Type, which is how the
		''' Integer, Boolean, UInt32, Date or enum type reaches here.
		''' </summary>
		Public Sub New(ByVal baseType As System.Type)
			MyBase.New()
			
			baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
		End Sub
		
		''' <summary>
		''' This and the following overrides forward to the base converter unchanged, so parsing,
		''' standard values and expansion behave as for the plain property type; only ConvertTo
		''' differs.
		''' </summary>
		Public Overloads Overrides Function CanConvertFrom( _
													ByVal context As System.ComponentModel.ITypeDescriptorContext, _
													ByVal srcType As System.Type) As Boolean
			
			Return baseConverter.CanConvertFrom(context, srcType)
		End Function
		
		Public Overloads Overrides Function CanConvertTo( _
													ByVal context As System.ComponentModel.ITypeDescriptorContext, _
													ByVal destinationType As System.Type) As Boolean
			
			Return baseConverter.CanConvertTo(context, destinationType)
		End Function
		
		Public Overloads Overrides Function ConvertFrom( _
													ByVal context As System.ComponentModel.ITypeDescriptorContext, _
													ByVal culture As System.Globalization.CultureInfo, _
													ByVal value As Object) As Object
			
			Return baseConverter.ConvertFrom(context, culture, value)
		End Function
		
		Public Overloads Overrides Function CreateInstance( _
													ByVal context As System.ComponentModel.ITypeDescriptorContext, _
													ByVal dictionary As System.Collections.IDictionary) As Object
			
			Return baseConverter.CreateInstance(context, dictionary)
		End Function
		
		Public Overloads Overrides Function GetCreateInstanceSupported( _
													ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			
			Return baseConverter.GetCreateInstanceSupported(context)
		End Function
		
		Public Overloads Overrides Function GetProperties( _
													ByVal context As System.ComponentModel.ITypeDescriptorContext, _
													ByVal value As Object, _
													ByVal attributeVar() As Attribute) As System.ComponentModel.PropertyDescriptorCollection
			
			Return baseConverter.GetProperties(context, value, attributeVar)
		End Function
		
		Public Overloads Overrides Function GetPropertiesSupported( _
													ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			
			Return baseConverter.GetPropertiesSupported(context)
		End Function
		
		Public Overloads Overrides Function GetStandardValues( _
													ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
			
			Return baseConverter.GetStandardValues(context)
		End Function
		
		Public Overloads Overrides Function GetStandardValuesExclusive( _
													ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			
			Return baseConverter.GetStandardValuesExclusive(context)
		End Function
		
		Public Overloads Overrides Function GetStandardValuesSupported( _
													ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			
			Return baseConverter.GetStandardValuesSupported(context)
		End Function
		
		Public Overloads Overrides Function ConvertTo( _
													ByVal context As System.ComponentModel.ITypeDescriptorContext, _
													ByVal culture As System.Globalization.CultureInfo, _
													ByVal value As Object, _
													ByVal destinationType As System.Type) As Object
			
			' Without a context, as in a direct call outside a property grid, the null check is
			' skipped and the value is converted normally.
			If (Not (context) Is Nothing) Then
				' ShouldSerializeValue ends in the matching private ShouldSerialize function,
				' which returns false for a WMI null, so the display becomes an empty string
				' instead of the 0, False or MinValue the getter produced.
				If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False) Then
					Return ""
				End If
			End If
			
			Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	'Summary of the class
	<System.ComponentModel.TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
	Public Class ManagementSystemProperties
		
		''' <summary>
		''' Refers to the same base object the outer wrapper reads, so these values always match the
		''' wrapped instance.
		''' </summary>
		Private PrivateLateBoundObject As System.Management.ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
			MyBase.New()
			PrivateLateBoundObject = ManagedObject
		End Sub
		
		<System.ComponentModel.BrowsableAttribute(true)>  _
		Public ReadOnly Property GENUS() As Integer
			Get
				' Each getter indexes the object by a double-underscore system property name and
				' converts the result; nothing is cached.
				Return CType(PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property
		
		<System.ComponentModel.BrowsableAttribute(true)>  _
		Public ReadOnly Property [CLASS]() As String
			Get
				Return CType(PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		<System.ComponentModel.BrowsableAttribute(true)>  _
		Public ReadOnly Property SUPERCLASS() As String
			Get
				' A null superclass comes back as Nothing through the string conversion rather
				' than raising an error.
				Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		<System.ComponentModel.BrowsableAttribute(true)>  _
		Public ReadOnly Property DYNASTY() As String
			Get
				Return CType(PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		<System.ComponentModel.BrowsableAttribute(true)>  _
		Public ReadOnly Property RELPATH() As String
			Get
				' The relative path is the class name with its key values, in the same form that
				' ConstructPath builds after the namespace and colon.
				Return CType(PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		<System.ComponentModel.BrowsableAttribute(true)>  _
		Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		<System.ComponentModel.BrowsableAttribute(true)>  _
		Public ReadOnly Property DERIVATION() As String()
			Get
				' The ancestor list that CheckIfProperClass also searches when an object's own
				' class name does not match.
				Return CType(PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property
		
		<System.ComponentModel.BrowsableAttribute(true)>  _
		Public ReadOnly Property SERVER() As String
			Get
				Return CType(PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property
		
		<System.ComponentModel.BrowsableAttribute(true)>  _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property
		
		<System.ComponentModel.BrowsableAttribute(true)>  _
		Public ReadOnly Property PATH() As String
			Get
				' The full path including server and namespace.
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
	
	'Collection class for the WMI class
	Public Class CurrentProbeCollection
		Implements ICollection
		
		''' <summary>
		''' Keeps the raw WMI collection; wrapping into CurrentProbe objects happens in CopyTo and
		''' in the enumerator, not here.
		''' </summary>
		Private ObjectCollection As System.Management.ManagementObjectCollection
		
		Public Sub New(ByVal objCollection As ManagementObjectCollection)
			MyBase.New()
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
				' The collection itself serves as the lock object rather than the inner WMI
				' collection.
				Return Me
			End Get
		End Property
		
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
			' Copies the raw ManagementObjects first and then replaces each copied slot in place
			' with a wrapper, so the target array's element type must accept both ManagementObject
			' and CurrentProbe, such as Object.
			ObjectCollection.CopyTo(array, index)
			Dim i As Integer
			' Only the slots just filled are touched: with index 2 and three items, slots 2, 3 and
			' 4 are replaced.
			For i = index To (index + ObjectCollection.Count) - 1
				array.SetValue(New CurrentProbe(CType(array.GetValue(i), System.Management.ManagementObject)), i)
			Next i
		End Sub
		
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
			' Wraps the inner enumerator so callers iterating with For Each receive CurrentProbe
			' objects.
			Return New CurrentProbeEnumerator(ObjectCollection.GetEnumerator)
		End Function
		
		Public Class CurrentProbeEnumerator
			Implements IEnumerator
			
			''' <summary>
			''' The underlying WMI enumerator whose position MoveNext and Reset drive.
			''' </summary>
			Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New()
				ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' Builds a new wrapper on every read, so two reads of Current at the same
					' position give two different CurrentProbe objects over the same
					' ManagementObject; the cast picks the bound constructor.
					Return New CurrentProbe(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
				End Get
			End Property
			
			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				' Advancing is left entirely to the WMI enumerator.
				Return ObjectEnumerator.MoveNext
			End Function
			
			Public Sub Reset() Implements IEnumerator.Reset
				' Restarting is also passed through to the WMI enumerator.
				ObjectEnumerator.Reset()
			End Sub
		End Class
	End Class
End Class
