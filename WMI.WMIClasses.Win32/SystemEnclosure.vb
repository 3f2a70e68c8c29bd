' Wraps one Win32_SystemEnclosure object from the WMI root\CimV2 namespace in a Component and
' exposes its values as typed, read-only properties. Every getter reads the same private curObj
' field by property name. That field points either at a live ManagementObject bound by scope and
' path, or at an embedded ManagementBaseObject, in which case isEmbedded is true and the scope,
' path, commit and method members do nothing. Shared GetInstances and CreateInstance choose a
' scope from the argument, then StaticScope, then a fresh root\CimV2 scope, and return instances
' wrapped through the nested collection and enumerator. ToDateTime and ToDmtfDateTime convert
' between DMTF date strings and DateTime, and the ShouldSerialize functions with
' WMIValueTypeConverter blank out missing values in a property grid.
Option Strict Off
Option Explicit On

Imports System
Imports System.Management
Imports System.ComponentModel
Imports System.Collections
Imports System.Globalization

'''<summary>
''' class "SystemEnclosure"
''' </summary>	
Public Class SystemEnclosure
	Inherits System.ComponentModel.Component
	
	''' <summary>
	''' Members carry the raw integer codes of the ChassisTypes array. ChassisTypes casts each code
	''' without checking it, so a code outside 0 to 24 becomes an enum value that has no name.
	''' </summary>
	Public Enum ChassisTypesValues
		Other = 1
		Unknown = 2
		Desktop = 3
		Low_Profile_Desktop = 4
		Pizza_Box = 5
		Mini_Tower = 6
		Tower = 7
		Portable = 8
		Laptop = 9
		Notebook = 10
		Hand_Held = 11
		Docking_Station = 12
		All_in_One = 13
		Sub_Notebook = 14
		Space_Saving = 15
		Lunch_Box = 16
		Main_System_Chassis = 17
		Expansion_Chassis = 18
		SubChassis = 19
		Bus_Expansion_Chassis = 20
		Peripheral_Chassis = 21
		Storage_Chassis = 22
		Rack_Mount_Chassis = 23
		Sealed_Case_PC = 24
		INVALID_ENUM_VALUE = 0
	End Enum 
	
	''' <summary>
	''' SecurityStatus returns INVALID_ENUM_VALUE (0) when the property is missing, so 0 here means
	''' "no value" rather than a WMI code.
	''' </summary>
	Public Enum SecurityStatusValues
		Other = 1
		Unknown = 2
		None = 3
		External_interface_locked_out = 4
		External_interface_enabled = 5
		INVALID_ENUM_VALUE = 0
	End Enum 
	
	''' <summary>
	''' As with SecurityStatusValues, 0 (INVALID_ENUM_VALUE) is what SecurityBreach returns when the
	''' property is missing.
	''' </summary>
	Public Enum SecurityBreachValues
		Other = 1
		Unknown = 2
		No_Breach = 3
		Breach_Attempted = 4
		Breach_Successful = 5
		INVALID_ENUM_VALUE = 0
	End Enum 
	
	''' <summary>
	''' Unlike the other enums, 0 is a named member (Unknown) and there is no INVALID_ENUM_VALUE, so
	''' a raw 0 in ServicePhilosophy reads as Unknown.
	''' </summary>
	Public Enum ServicePhilosophyValues
		Unknown = 0
		Other = 1
		Service_From_Top = 2
		Service_From_Front = 3
		Service_From_Back = 4
		Service_From_Side = 5
		Sliding_Trays = 6
		Removable_Sides = 7
		Moveable = 8
	End Enum 
	
	''' <summary>
	''' Set in every constructor over the same object that curObj holds, so its values always
	''' describe the wrapped instance.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	
	' Property to hold the WMI namespace of the class.
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			' The same namespace literal appears in CreatedWmiNamespace, ConstructPath and both
			' scope-building GetInstances overloads. These are separate copies, so a change must
			' be made in each of them.
			Return "root\CimV2"
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Starts from the fixed class name and replaces it with the object's own __CLASS only
			' when an object with a class path exists. An empty or missing __CLASS falls back to
			' the fixed name, so the result is never empty.
			Dim strRet As String = CreatedClassName
			If (Not (curObj) Is Nothing) Then
				If (Not (curObj.ClassPath) Is Nothing) Then
					strRet = CStr(curObj("__CLASS"))
					If ((strRet Is Nothing) _
								OrElse (strRet = String.Empty)) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			' Returns the helper built in the constructor, which reads the double-underscore
			' system properties of the wrapped object.
			Return PrivateSystemProperties
		End Get
	End Property
	
	''' <summary>
	''' Stays Nothing for an embedded instance. Scope, Path, IsCompatible and CommitObject test
	''' isEmbedded before they touch it.
	''' </summary>
	Private PrivateLateBoundObject As System.Management.ManagementObject
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
		Get
			' Returns curObj, so callers get the live ManagementObject or the embedded object,
			' whichever this wrapper was built over.
			Return curObj
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() As System.Management.ManagementScope
		Get
			' An embedded object has no scope of its own, so the getter returns Nothing instead of
			' reading PrivateLateBoundObject.
			If (isEmbedded = False) Then
				Return PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set
			' For an embedded object the assigned value is dropped without an error.
			If (isEmbedded = False) Then
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	''' <summary>
	''' Defaults to True and only stores what AutoCommit is given.
	''' </summary>
	Private AutoCommitProp As Boolean = true
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
	<Browsable(true)>  _
	Public Property Path() As System.Management.ManagementPath
		Get
			' Like Scope, returns Nothing for an embedded object.
			If (isEmbedded = False) Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			If (isEmbedded = False) Then
				' A path that names another class is rejected before it is assigned, so the live
				' object never points at a foreign class. If the path's class name does not match
				' directly, the check builds a temporary ManagementObject and reads its __CLASS
				' and __DERIVATION values.
				If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
					Throw New System.ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	''' <summary>
	''' Shared by every instance in the process. GetInstances and CreateInstance use it when no
	''' scope is passed in, but the constructors do not read it.
	''' </summary>
	Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() As System.Management.ManagementScope
		Get
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property
	
	''' <summary>
	''' Every typed property getter reads this field. It holds the same reference as
	''' PrivateLateBoundObject for live objects and as embeddedObj for embedded ones.
	''' </summary>
	Private curObj As System.Management.ManagementBaseObject
	
	''' <summary>
	''' Set only by the ManagementBaseObject constructor, alongside isEmbedded.
	''' </summary>
	Private embeddedObj As System.Management.ManagementBaseObject
	
	''' <summary>
	''' Becomes True only in the ManagementBaseObject constructor, and it decides whether the
	''' live-object members act or do nothing.
	''' </summary>
	Private isEmbedded As Boolean = false
	
	''' <summary>
	''' Namespace used by CreateInstance when it has to build its own scope.
	''' </summary>
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	''' <summary>
	''' Fallback for ManagementClassName and the class path used by CreateInstance.
	''' CheckIfProperClass compares against it case-insensitively.
	''' </summary>
	Private Shared CreatedClassName As String = "Win32_SystemEnclosure"
	
	' Constructor
	Public Sub New()
		' With no path the class check is skipped, so the wrapped ManagementObject starts unbound
		' until Path is set.
		Me.New(Nothing, Nothing, Nothing)
	End Sub
	
	Public Sub New(ByVal keyTag As String)
		' ConstructPath calls Replace on keyTag, so a Nothing tag throws NullReferenceException
		' before any WMI object is created.
		Me.New(Nothing, New System.Management.ManagementPath(ConstructPath(keyTag)), Nothing)
	End Sub
	
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyTag As String)
		' Same key-to-path conversion as the single-argument form, with the given scope.
		Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyTag)), Nothing)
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
	
	''' <summary>
	''' All path-based constructors end here. The class check runs before the ManagementObject is
	''' created and only when a path is given, so a wrong class fails with ArgumentException and
	''' leaves no half-built object.
	''' </summary>
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		MyBase.New
		If ((Not (path) Is Nothing) _
					AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
			Throw New System.ArgumentException("Class name does not match.")
		End If
		' Scope and options may be Nothing. The path, scope and options given here decide which
		' instance the getters later read from.
		PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
		' The system-properties helper and curObj both point at this same object, so both report
		' on the one instance.
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub
	
	''' <summary>
	''' Accepts the object when its __CLASS or any class in its __DERIVATION list matches, so
	''' instances of derived classes are wrapped as live objects too.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementObject)
		MyBase.New
		If (CheckIfProperClass(theObject) = True) Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	''' <summary>
	''' VB chooses the ManagementObject overload for ManagementObject arguments, so only other
	''' ManagementBaseObject values take this embedded path. PrivateLateBoundObject stays Nothing
	''' here.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
		MyBase.New
		If (CheckIfProperClass(theObject) = True) Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = true
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	' Helper function to ensure an object of the correct class is being set.
	Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
		' Fast path: the class name inside the path is compared case-insensitively with the
		' invariant culture, so "win32_systemenclosure" passes without contacting WMI.
		If ((Not (path) Is Nothing) _
					AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' When the path has no usable class name, for example a relative key path, a temporary
			' ManagementObject is built and its class data is checked through the object-based
			' overload.
			Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
		' A direct __CLASS match wins first. Otherwise __DERIVATION, the ordered list of ancestor
		' class names, is searched, so an instance of a subclass of Win32_SystemEnclosure is
		' accepted.
		If ((Not (theObj) Is Nothing) _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
			Return True
		Else
			' A missing derivation list ends in False rather than an exception.
			Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
			If (Not (parentClasses) Is Nothing) Then
				Dim count As Integer = 0
				' Linear scan; it returns True at the first ancestor that matches, so duplicates
				' in the list make no difference.
				While (count < parentClasses.Length)
					If (String.Compare(CType(parentClasses.GetValue(count),String), ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
						Return True
					End If
					count = (count + 1)
				End While
			End If
		End If
		Return false
	End Function
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The Tag property is a string that uniquely identifies the system enclosure." & vbLf & "Example: System Enclosure 1")>  _
	Public ReadOnly Property Tag() As String
		Get
			' String getters such as this one return Nothing when WMI holds no value; they have no
			' paired IsNull property.
			Return CType(curObj("Tag"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("Boolean indicating whether the frame is equipped with an audible alarm."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property AudibleAlarm() As Boolean
		Get
			' A missing value reads as False, just like a real False. IsAudibleAlarmNull is the
			' only way to tell the two apart, and ShouldSerializeAudibleAlarm relies on it.
			If (curObj("AudibleAlarm") Is Nothing) Then
				Return false
			Else
				Return CType(curObj("AudibleAlarm"),Boolean)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsAudibleAlarmNull() As Boolean
		Get
			' Tests the same property name the getter reads. All the IsXxxNull properties follow
			' this pattern and feed the matching ShouldSerialize function.
			If (curObj("AudibleAlarm") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("BreachDescription is a free-form string providing more information if the SecurityBreach property indicates that a breach or some other security-related event occurred.")>  _
	Public ReadOnly Property BreachDescription() As String
		Get
			Return CType(curObj("BreachDescription"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("CableManagementStrategy is a free-form string that contains information on how the various cables are connected and bundled for the frame. With many networking, storage-related and power cables, cable management can be a complex and challenging endeavor. This string property contains information to aid in assembly and service of the frame.")>  _
	Public ReadOnly Property CableManagementStrategy() As String
		Get
			Return CType(curObj("CableManagementStrategy"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The Caption property is a short textual description (one-line string) of the object.")>  _
	Public ReadOnly Property Caption() As String
		Get
			Return CType(curObj("Caption"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("An enumerated, integer-valued array indicating the type of chassis.")>  _
	Public ReadOnly Property ChassisTypes() As ChassisTypesValues()
		Get
			' A missing array returns Nothing. An empty array gives a zero-length result, because
			' the declared upper bound is then -1.
			Dim arrEnumVals As System.Array = CType(curObj("ChassisTypes"),System.Array)
			If (arrEnumVals Is Nothing) Then
				Return Nothing
			End If
			' VB array bounds are upper indexes, so length - 1 gives exactly Length slots; for
			' example 3 raw codes give indexes 0 to 2.
			Dim arrEnumNames(arrEnumVals.Length - 1) As ChassisTypesValues
			Dim i As Integer
			i = 0
			While (i < arrEnumVals.Length)
				' Convert.ToInt32 accepts whatever integer type WMI boxes the code as. For
				' example, raw codes 3 and 10 become Desktop and Notebook.
				arrEnumNames(i) = CType(Convert.ToInt32(arrEnumVals.GetValue(i)),ChassisTypesValues)
				i = (i + 1)
			End While
			Return arrEnumNames
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified.")>  _
	Public ReadOnly Property CreationClassName() As String
		Get
			Return CType(curObj("CreationClassName"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("Current required by the chassis at 120V. If power is provided by the chassis (as in the case of a UPS), this property may indicate the amperage produced, as a negative number."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property CurrentRequiredOrProduced() As Short
		Get
			' A missing value reads as 0, which also stands for a real zero current, so check
			' IsCurrentRequiredOrProducedNull.
			If (curObj("CurrentRequiredOrProduced") Is Nothing) Then
				Return CShort(0)
			Else
				' Negative values are kept as they are; with Option Strict Off, CType converts the
				' boxed number to Short at run time.
				Return CType(curObj("CurrentRequiredOrProduced"),Short)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsCurrentRequiredOrProducedNull() As Boolean
		Get
			If (curObj("CurrentRequiredOrProduced") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The depth of the physical package in inches."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property Depth() As Single
		Get
			' Missing dimensions read as 0, the same as a real zero; IsDepthNull tells the cases
			' apart. Height, Width and Weight follow the same pattern.
			If (curObj("Depth") Is Nothing) Then
				Return CSng(0)
			Else
				Return CType(curObj("Depth"),Single)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsDepthNull() As Boolean
		Get
			If (curObj("Depth") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The Description property provides a textual description of the object. ")>  _
	Public ReadOnly Property Description() As String
		Get
			Return CType(curObj("Description"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("Amount of heat generated by the chassis in BTU/hour."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property HeatGeneration() As UShort
		Get
			' DirectCast needs the boxed value to be exactly a UShort; any other boxed type throws
			' InvalidCastException instead of being converted.
			If (curObj("HeatGeneration") Is Nothing) Then
				Return CUShort(0)
			Else
				Return DirectCast(curObj("HeatGeneration"),UShort)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsHeatGenerationNull() As Boolean
		Get
			If (curObj("HeatGeneration") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The height of the physical package in inches."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property Height() As Single
		Get
			' Same missing-means-0 rule as Depth; check IsHeightNull.
			If (curObj("Height") Is Nothing) Then
				Return CSng(0)
			Else
				Return CType(curObj("Height"),Single)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsHeightNull() As Boolean
		Get
			If (curObj("Height") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("A physical package can be hot swapped if it is possible to replace the element with a physically different but equivalent one while the containing package has power applied to it (i.e., is 'on').  For example, a disk drive package inserted using SCA connectors is removable and can be hot swapped. All packages that can be hot swapped are inherently removable and replaceable."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property HotSwappable() As Boolean
		Get
			' Missing reads as False; IsHotSwappableNull separates that case from a stored False.
			If (curObj("HotSwappable") Is Nothing) Then
				Return false
			Else
				Return CType(curObj("HotSwappable"),Boolean)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsHotSwappableNull() As Boolean
		Get
			If (curObj("HotSwappable") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	'''<summary>
	'''Utility method to convert a DMTF datetime string to a System.DateTime.
	'''</summary>
	'''<param name="dmtfDate">The DMTF datetime string to convert</param>
	'''<returns>System.DateTime instance</returns>
	Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
		' Every field starts at its DateTime.MinValue component: year 1, month 1, day 1, 00:00:00.
		' A field written as asterisks keeps that default.
		Dim initializer As DateTime = DateTime.MinValue
		Dim year As Integer = initializer.Year
		initializer = DateTime.MinValue
		Dim month As Integer = initializer.Month
		initializer = DateTime.MinValue
		Dim day As Integer = initializer.Day
		initializer = DateTime.MinValue
		Dim hour As Integer = initializer.Hour
		initializer = DateTime.MinValue
		Dim minute As Integer = initializer.Minute
		initializer = DateTime.MinValue
		Dim second As Integer = initializer.Second
		Dim ticks As Long = 0
		Dim strDateTime As String = dmtfDate
		Dim tempDateTime As DateTime = DateTime.MinValue
		Dim strTargetString As String = String.Empty
		' Nothing, an empty string and any length other than 25 all fail with the same
		' message-less exception. The layout is 14 digits of yyyymmddHHMMSS, a separator, 6
		' microsecond digits, a sign, and 3 offset digits.
		If (strDateTime Is Nothing) Then
			Throw New ArgumentOutOfRangeException
		End If
		If (strDateTime.Length = 0) Then
			Throw New ArgumentOutOfRangeException
		End If
		If (strDateTime.Length <> 25) Then
			Throw New ArgumentOutOfRangeException
		End If
		Try 
			' Fixed offsets: year at 0, month at 4, day at 6, hour at 8, minute at 10, second at
			' 12. Index 14 is the separator and is not checked.
			strTargetString = strDateTime.Substring(0, 4)
			If ("****" <> strTargetString) Then
				year = Int32.Parse(strTargetString)
			End If
			strTargetString = strDateTime.Substring(4, 2)
			If ("**" <> strTargetString) Then
				month = Int32.Parse(strTargetString)
			End If
			strTargetString = strDateTime.Substring(6, 2)
			If ("**" <> strTargetString) Then
				day = Int32.Parse(strTargetString)
			End If
			strTargetString = strDateTime.Substring(8, 2)
			If ("**" <> strTargetString) Then
				hour = Int32.Parse(strTargetString)
			End If
			strTargetString = strDateTime.Substring(10, 2)
			If ("**" <> strTargetString) Then
				minute = Int32.Parse(strTargetString)
			End If
			strTargetString = strDateTime.Substring(12, 2)
			If ("**" <> strTargetString) Then
				second = Int32.Parse(strTargetString)
			End If
			' Microseconds sit at index 15. Multiplying by 10 turns them into ticks, so "500000"
			' gives 5,000,000 ticks, which is half a second.
			strTargetString = strDateTime.Substring(15, 6)
			If ("******" <> strTargetString) Then
				ticks = (Int64.Parse(strTargetString)*10)
			End If
			' Int32.Parse accepts a leading sign, so this check is what rejects a field such as
			' "-1".
			If ((year < 0) _
						OrElse ((month < 0) _
						OrElse ((day < 0) _
						OrElse ((hour < 0) _
						OrElse ((minute < 0) _
						OrElse ((minute < 0) _
						OrElse ((second < 0) OrElse (ticks < 0)))))))) Then
				Throw New ArgumentOutOfRangeException
			End If
		Catch Exception As Exception
			Throw New ArgumentOutOfRangeException
		End Try
		' This runs outside the Try. An impossible date such as month 13 or hour 25 throws from
		' the DateTime constructor itself.
		tempDateTime = New DateTime(year, month, day, hour, minute, second, 0)
		tempDateTime = tempDateTime.AddTicks(ticks)
		' The local offset is taken for the parsed date itself, so daylight saving at that date is
		' included.
		Dim tempTimeSpan As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(tempDateTime)
		Dim UTC As Integer = 0
		Dim UTCInMinutes As Long = 0
		' With Option Strict Off, the Double from "/" is rounded into the Long. Whole-minute
		' offsets such as 60 or -300 come through exactly.
		Dim tickOffsetInMinutes As Long = (tempTimeSpan.Ticks/TimeSpan.TicksPerMinute)
		' When the offset digits are "***" the time zone is unknown, and the parsed clock time is
		' returned without any shift.
		strTargetString = strDateTime.Substring(22, 3)
		If (strTargetString <> "***") Then
			' Takes the sign together with the three digits, so "-300" parses as -300 minutes.
			strTargetString = strDateTime.Substring(21, 4)
			Try 
				UTC = Int32.Parse(strTargetString)
			Catch Exception As Exception
				Throw New ArgumentOutOfRangeException
			End Try
			' Shifts from the string's offset to the local one. With a local offset of +60 and a
			' string offset of +000, a parsed 12:00 becomes 13:00. The result's Kind stays
			' Unspecified.
			UTCInMinutes = (tickOffsetInMinutes - UTC)
			tempDateTime = tempDateTime.AddMinutes(UTCInMinutes)
		End If
		Return tempDateTime
	End Function
	
	'''<summary>
	'''Utility method to convert a System.DateTime to a DMTF formatted string.
	'''</summary>
	'''<param name="date">System.DateTime instance.</param>
	'''<returns>DMTF datetime formatted string.</returns>
	Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
		Dim utcString As String = String.Empty
		' The local zone's offset for this particular date is what goes into the three-digit
		' suffix.
		Dim tempTimeSpan As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
		Dim tickOffsetInMinutes As Long = (tempTimeSpan.Ticks/TimeSpan.TicksPerMinute)
		' Three digits hold at most 999 minutes. A larger offset makes the method write the time
		' as UTC with "+000" instead.
		If (Math.Abs(tickOffsetInMinutes) > 999) Then
			[date] = [date].ToUniversalTime
			utcString = "+000"
		Else
			' A positive offset is padded to three digits: 60 gives "+060" and 330 gives "+330".
			If (tempTimeSpan.Ticks >= 0) Then
				utcString = ("+" _
							+ (tempTimeSpan.Ticks/TimeSpan.TicksPerMinute).ToString.PadLeft(3, Convert.ToChar("0")))
			Else
				' A negative number's text starts with "-", so Substring(1) removes it before
				' padding: -60 becomes "060", which is then written as "-060".
				utcString = tickOffsetInMinutes.ToString
				utcString = ("-" _
							+ (utcString.Substring(1, (utcString.Length - 1)).PadLeft(3, Convert.ToChar("0"))))
			End If
		End If
		' Date and time fields are zero-padded to fixed widths of 4 and 2, which keeps the
		' 14-character prefix that ToDateTime slices by position.
		Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, Convert.ToChar("0"))
		dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, Convert.ToChar("0")))
		dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, Convert.ToChar("0")))
		dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, Convert.ToChar("0")))
		dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, Convert.ToChar("0")))
		dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, Convert.ToChar("0")))
		dmtfDateTime = (dmtfDateTime + ".")
		' The same instant cut to the whole second, so subtracting its ticks leaves only the
		' fractional part.
		Dim initializer As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
		' Ticks past the whole second, times 1000, divided by 10,000 ticks per millisecond, gives
		' microseconds: 5,000,000 ticks give 500000. Integer division drops any fraction.
		Dim microsec As Long = ((([date].Ticks - initializer.Ticks)*1000)\TimeSpan.TicksPerMillisecond)
		Dim strMicrosec As String = microsec.ToString
		' A fraction below one second is at most 9,999,999 ticks, which gives 999999. This cap
		' keeps the field at six characters.
		If (strMicrosec.Length > 6) Then
			strMicrosec = strMicrosec.Substring(0, 6)
		End If
		' Left padding keeps place value: 1234 microseconds become "001234".
		dmtfDateTime = (dmtfDateTime + strMicrosec.PadLeft(6, Convert.ToChar("0")))
		' Total length is 14 + 1 + 6 + 4 = 25, the exact length ToDateTime requires.
		dmtfDateTime = (dmtfDateTime + utcString)
		Return dmtfDateTime
	End Function
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property InstallDate() As DateTime
		Get
			' A present but malformed value makes this getter throw ArgumentOutOfRangeException
			' from ToDateTime. A missing value reads as DateTime.MinValue, so check
			' IsInstallDateNull.
			If (Not (curObj("InstallDate")) Is Nothing) Then
				Return ToDateTime(CType(curObj("InstallDate"),String))
			Else
				Return DateTime.MinValue
			End If
		End Get
	End Property
	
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
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("Boolean indicating whether the frame is protected with a lock."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property LockPresent() As Boolean
		Get
			' Missing reads as False; IsLockPresentNull separates that case from a stored False.
			If (curObj("LockPresent") Is Nothing) Then
				Return false
			Else
				Return CType(curObj("LockPresent"),Boolean)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsLockPresentNull() As Boolean
		Get
			If (curObj("LockPresent") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The name of the organization responsible for producing the physical element. This may be the entity from whom the element is purchased, but this is not necessarily true. The latter information is contained in the Vendor property of CIM_Product.")>  _
	Public ReadOnly Property Manufacturer() As String
		Get
			Return CType(curObj("Manufacturer"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The name by which the physical element is generally known.")>  _
	Public ReadOnly Property Model() As String
		Get
			Return CType(curObj("Model"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.")>  _
	Public ReadOnly Property Name() As String
		Get
			Return CType(curObj("Name"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("Integer indicating the number of power cords which must be connected to the chassis, for all the components to operate."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property NumberOfPowerCords() As UShort
		Get
			' Same DirectCast rule as HeatGeneration: the boxed value must be a UShort. A missing
			' value reads as 0.
			If (curObj("NumberOfPowerCords") Is Nothing) Then
				Return CUShort(0)
			Else
				Return DirectCast(curObj("NumberOfPowerCords"),UShort)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsNumberOfPowerCordsNull() As Boolean
		Get
			If (curObj("NumberOfPowerCords") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("OtherIdentifyingInfo captures additional data, beyond asset tag information, that could be used to identify a physical element. One example is bar code data associated with an element that also has an asset tag. Note that if only bar code data is available and is unique/able to be used as an element key, this property would be NULL and the bar code data used as the class key, in the tag property.")>  _
	Public ReadOnly Property OtherIdentifyingInfo() As String
		Get
			Return CType(curObj("OtherIdentifyingInfo"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The part number assigned by the organization responsible for producing or manufacturing the physical element.")>  _
	Public ReadOnly Property PartNumber() As String
		Get
			Return CType(curObj("PartNumber"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("Boolean indicating that the physical element is powered on (TRUE), or is currently off (FALSE)."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property PoweredOn() As Boolean
		Get
			' PoweredOn, Removable, Replaceable and VisibleAlarm all turn a missing value into
			' False, so their IsNull partners are needed to tell the cases apart.
			If (curObj("PoweredOn") Is Nothing) Then
				Return false
			Else
				Return CType(curObj("PoweredOn"),Boolean)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsPoweredOnNull() As Boolean
		Get
			If (curObj("PoweredOn") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("A physical package is removable if it is designed to be taken in and out of the physical container in which it is normally found, without impairing the function of the overall packaging. A package can still be removable if power must be 'off' in order to perform the removal. If power can be 'on' and the package removed, then the element is removable and can be hot swapped. For example, an extra battery in a laptop is removable, as is a disk drive package inserted using SCA connectors. However, the latter can be hot swapped.  A laptop's display is not removable, nor is a non-redundant power supply.  Removing these components would impact the function of the overall packaging or is impossible due to the tight integration of the package."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property Removable() As Boolean
		Get
			If (curObj("Removable") Is Nothing) Then
				Return false
			Else
				Return CType(curObj("Removable"),Boolean)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsRemovableNull() As Boolean
		Get
			If (curObj("Removable") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("A physical package is replaceable  if it is possible to replace (FRU or upgrade) the element with a physically different one.  For example, some computer systems allow the main processor chip to be upgraded to one of a higher clock rating. In this case, the processor is said to be replaceable . Another example is a power supply package mounted on sliding rails. All removable packages are inherently replaceable ."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property Replaceable() As Boolean
		Get
			If (curObj("Replaceable") Is Nothing) Then
				Return false
			Else
				Return CType(curObj("Replaceable"),Boolean)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsReplaceableNull() As Boolean
		Get
			If (curObj("Replaceable") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("SecurityBreach is an enumerated, integer-valued property indicating whether a physical breach of the frame was attempted but unsuccessful (value=4) or attempted and successful (5). Also, the values, ""Unknown"", ""Other"" or ""No Breach"", can be specified."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property SecurityBreach() As SecurityBreachValues
		Get
			' A missing value becomes 0, which is INVALID_ENUM_VALUE, not one of the WMI codes 1
			' to 5.
			If (curObj("SecurityBreach") Is Nothing) Then
				Return CType(Convert.ToInt32(0),SecurityBreachValues)
			Else
				' The code is cast without a range check, so an unlisted number gives an unnamed
				' enum value.
				Return CType(Convert.ToInt32(curObj("SecurityBreach")),SecurityBreachValues)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSecurityBreachNull() As Boolean
		Get
			If (curObj("SecurityBreach") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The SecurityStatus property indicates the security setting for external input (such as a keyboard) to this computer."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property SecurityStatus() As SecurityStatusValues
		Get
			If (curObj("SecurityStatus") Is Nothing) Then
				' As with SecurityBreach, a missing value reads as INVALID_ENUM_VALUE.
				Return CType(Convert.ToInt32(0),SecurityStatusValues)
			Else
				Return CType(Convert.ToInt32(curObj("SecurityStatus")),SecurityStatusValues)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSecurityStatusNull() As Boolean
		Get
			If (curObj("SecurityStatus") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("A manufacturer-allocated number used to identify the PhysicalElement.")>  _
	Public ReadOnly Property SerialNumber() As String
		Get
			Return CType(curObj("SerialNumber"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("An array of free-form strings providing more detailed explanations for any of the entries in the ServicePhilosophy array. Note, each entry of this array is related to the entry in ServicePhilosophy that is located at the same index.")>  _
	Public ReadOnly Property ServiceDescriptions() As String()
		Get
			' CType to String() needs the stored value to be a string array. A missing value gives
			' Nothing. Entries line up by index with ServicePhilosophy.
			Return CType(curObj("ServiceDescriptions"),String())
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("ServicePhilosophy is an enumerated, integer-valued array that indicates whether the frame is serviced from the top (value=2), front (3), back (4) or side (5), whether it has sliding trays (6) or removable sides (7), and/or whether the frame is moveable (8), for example, having rollers.")>  _
	Public ReadOnly Property ServicePhilosophy() As ServicePhilosophyValues()
		Get
			' Same conversion as ChassisTypes. Here a raw 0 maps to the named member Unknown.
			Dim arrEnumVals As System.Array = CType(curObj("ServicePhilosophy"),System.Array)
			If (arrEnumVals Is Nothing) Then
				Return Nothing
			End If
			Dim arrEnumNames(arrEnumVals.Length - 1) As ServicePhilosophyValues
			Dim i As Integer
			i = 0
			While (i < arrEnumVals.Length)
				arrEnumNames(i) = CType(Convert.ToInt32(arrEnumVals.GetValue(i)),ServicePhilosophyValues)
				i = (i + 1)
			End While
			Return arrEnumNames
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The stock keeping unit number for this physical element.")>  _
	Public ReadOnly Property SKU() As String
		Get
			Return CType(curObj("SKU"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The SMBIOSAssetTag property indicates the asset tag number of the system enclosure.")>  _
	Public ReadOnly Property SMBIOSAssetTag() As String
		Get
			Return CType(curObj("SMBIOSAssetTag"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states.")>  _
	Public ReadOnly Property Status() As String
		Get
			Return CType(curObj("Status"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("An array of free-form strings providing more information on the ChassisTypes array entries. Note, each entry of this array is related to the entry in ChassisTypes that is located at the same index.")>  _
	Public ReadOnly Property TypeDescriptions() As String()
		Get
			' Entries correspond by index to ChassisTypes. The two arrays are read separately, so
			' their lengths are not checked against each other.
			Return CType(curObj("TypeDescriptions"),String())
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("A string indicating the version of the physical element.")>  _
	Public ReadOnly Property Version() As String
		Get
			Return CType(curObj("Version"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("Boolean indicating that the equipment includes a visible alarm."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property VisibleAlarm() As Boolean
		Get
			If (curObj("VisibleAlarm") Is Nothing) Then
				Return false
			Else
				Return CType(curObj("VisibleAlarm"),Boolean)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsVisibleAlarmNull() As Boolean
		Get
			If (curObj("VisibleAlarm") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The weight of the physical package in pounds."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property Weight() As Single
		Get
			' Missing reads as 0, the same as a real zero weight; check IsWeightNull.
			If (curObj("Weight") Is Nothing) Then
				Return CSng(0)
			Else
				Return CType(curObj("Weight"),Single)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsWeightNull() As Boolean
		Get
			If (curObj("Weight") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The width of the physical package in inches."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property Width() As Single
		Get
			' Missing reads as 0; IsWidthNull separates that case from a real zero width.
			If (curObj("Width") Is Nothing) Then
				Return CSng(0)
			Else
				Return CType(curObj("Width"),Single)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsWidthNull() As Boolean
		Get
			If (curObj("Width") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	''' <summary>
	''' ComponentModel finds ShouldSerialize&lt;Property&gt; methods by name through reflection,
	''' even private ones. Returning False for a missing value makes ShouldSerializeValue false, and
	''' WMIValueTypeConverter.ConvertTo then shows an empty string instead of the False default.
	''' </summary>
	Private Function ShouldSerializeAudibleAlarm() As Boolean
		If (Me.IsAudibleAlarmNull = False) Then
			Return True
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeCurrentRequiredOrProduced() As Boolean
		If (Me.IsCurrentRequiredOrProducedNull = False) Then
			Return True
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeDepth() As Boolean
		If (Me.IsDepthNull = False) Then
			Return True
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeHeatGeneration() As Boolean
		If (Me.IsHeatGenerationNull = False) Then
			Return True
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeHeight() As Boolean
		If (Me.IsHeightNull = False) Then
			Return True
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeHotSwappable() As Boolean
		If (Me.IsHotSwappableNull = False) Then
			Return True
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeInstallDate() As Boolean
		' For InstallDate this keeps the DateTime.MinValue default from being shown as a real
		' date.
		If (Me.IsInstallDateNull = False) Then
			Return True
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeLockPresent() As Boolean
		If (Me.IsLockPresentNull = False) Then
			Return True
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeNumberOfPowerCords() As Boolean
		If (Me.IsNumberOfPowerCordsNull = False) Then
			Return True
		End If
		Return false
	End Function
	
	Private Function ShouldSerializePoweredOn() As Boolean
		If (Me.IsPoweredOnNull = False) Then
			Return True
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeRemovable() As Boolean
		If (Me.IsRemovableNull = False) Then
			Return True
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeReplaceable() As Boolean
		If (Me.IsReplaceableNull = False) Then
			Return True
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSecurityBreach() As Boolean
		' Hides the INVALID_ENUM_VALUE default when SecurityBreach has no stored value.
		If (Me.IsSecurityBreachNull = False) Then
			Return True
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSecurityStatus() As Boolean
		If (Me.IsSecurityStatusNull = False) Then
			Return True
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeVisibleAlarm() As Boolean
		If (Me.IsVisibleAlarmNull = False) Then
			Return True
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeWeight() As Boolean
		If (Me.IsWeightNull = False) Then
			Return True
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeWidth() As Boolean
		' The last of the pairs; each ShouldSerialize function is simply the inverse of its
		' IsXxxNull property.
		If (Me.IsWidthNull = False) Then
			Return True
		End If
		Return false
	End Function
	
	Private Shared Function ConstructPath(ByVal keyTag As String) As String
		' The key goes inside double quotes, with backslashes and quotes escaped. Example:
		' "System Enclosure 0" gives root\CimV2:Win32_SystemEnclosure.Tag="System Enclosure 0".
		Dim strPath As String = "root\CimV2:Win32_SystemEnclosure"
		' Backslashes must be doubled before quotes are escaped. In the reverse order, a"b would
		' become a\\"b instead of a\"b, because the backslash added for the quote would be doubled
		' too.
		strPath = String.Concat(strPath, String.Concat(".Tag=", String.Concat("""", String.Concat(keyTag.Replace("\", "\\").Replace("""", "\"""), """"))))
		Return strPath
	End Function
	
	' Enumerator implementation for enumerating instances of the class.
	Public Class SystemEnclosureCollection
		Implements ICollection
		
		''' <summary>
		''' The wrapped collection is the only state; every member forwards to it.
		''' </summary>
		Private ObjectCollection As System.Management.ManagementObjectCollection
		
		Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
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
				' Returns this wrapper itself, so code that locks on SyncRoot locks on the wrapper
				' object.
				Return Me
			End Get
		End Property
		
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
			' The raw objects are copied first, then each copied slot is replaced by a wrapper over
			' the object in it.
			ObjectCollection.CopyTo(array, index)
			Dim i As Integer
			' Covers exactly the slots the inner CopyTo filled: with index 2 and three objects,
			' slots 2, 3 and 4. The target array must accept SystemEnclosure values, such as an
			' Object array; otherwise SetValue throws InvalidCastException.
			For i = index To (index + ObjectCollection.Count - 1)
				array.SetValue(New SystemEnclosure(CType(array.GetValue(i),System.Management.ManagementObject)), i)
			Next i
		End Sub
		
		Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			' Each call wraps a fresh enumerator from the inner collection, so enumerations do not
			' share position.
			Return New SystemEnclosureCollection.SystemEnclosureEnumerator(ObjectCollection.GetEnumerator)
		End Function
		
		Public Class SystemEnclosureEnumerator
			Implements IEnumerator
			
			Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
				ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' Builds a new wrapper on every read, so two reads at one position give two
					' distinct SystemEnclosure objects over the same ManagementObject. The class
					' check in that constructor runs each time.
					Return New SystemEnclosure(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
				End Get
			End Property
			
			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				' Position and end-of-results come straight from the inner enumerator; the wrapper
				' keeps no position of its own.
				Return ObjectEnumerator.MoveNext
			End Function
			
			Public Sub Reset() Implements IEnumerator.Reset
				ObjectEnumerator.Reset
			End Sub
		End Class
	End Class
	
	Public Shared Function GetInstances() As SystemEnclosureCollection
		' The cast picks the (scope, EnumerationOptions) overload. A bare Nothing would match
		' several two-parameter overloads.
		Return GetInstances(Nothing, CType(Nothing, System.Management.EnumerationOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String) As SystemEnclosureCollection
		' A condition alone goes through the query-based overload, not the ManagementClass one.
		Return GetInstances(Nothing, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal selectedProperties() As String) As SystemEnclosureCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SystemEnclosureCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As SystemEnclosureCollection
		' Scope priority: the argument, then StaticScope, then a new scope on root\CimV2.
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As New System.Management.ManagementPath
		pathObj.ClassName = "Win32_SystemEnclosure"
		pathObj.NamespacePath = "root\CimV2"
		' Lists every instance of the class through ManagementClass.GetInstances, with no filter.
		Dim clsObject As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
		If (enumOptions Is Nothing) Then
			enumOptions = New System.Management.EnumerationOptions
			' Only default options are changed; caller-supplied options are used exactly as given.
			enumOptions.EnsureLocatable = true
		End If
		' The result is wrapped, so enumerating it yields SystemEnclosure objects rather than raw
		' ManagementObjects.
		Return New SystemEnclosureCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As SystemEnclosureCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As SystemEnclosureCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SystemEnclosureCollection
		' Same scope priority as the enumeration-options overload.
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' SelectQuery turns the class, the optional WHERE condition and the optional property list
		' into one query. A Nothing condition applies no filter and a Nothing list selects all
		' properties.
		Dim ObjectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_SystemEnclosure", condition, selectedProperties))
		Dim enumOptions As New System.Management.EnumerationOptions
		' Unlike the other overload, callers cannot supply their own options here; EnsureLocatable
		' is always set.
		enumOptions.EnsureLocatable = true
		ObjectSearcher.Options = enumOptions
		Return New SystemEnclosureCollection(ObjectSearcher.Get)
	End Function
	
	<Browsable(true)>  _
	Public Shared Function CreateInstance() As SystemEnclosure
		Dim mgmtScope As System.Management.ManagementScope = Nothing
		' No scope parameter here: StaticScope is used when set, otherwise a new scope on
		' CreatedWmiNamespace.
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New System.Management.ManagementScope
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		' The path names only the class; the namespace comes from the scope.
		Dim mgmtPath As New System.Management.ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
		' ManagementClass.CreateInstance gives an unsaved in-memory instance. CommitObject must
		' call Put before it exists in WMI.
		Return New SystemEnclosure(tmpMgmtClass.CreateInstance)
	End Function
	
	<Browsable(true)>  _
	Public Sub Delete()
		' Removes the bound instance from WMI through the live ManagementObject.
		PrivateLateBoundObject.Delete
	End Sub
	
	Public Function IsCompatible(ByVal ElementToCheck As System.Management.ManagementPath) As UInteger
		If (isEmbedded = False) Then
			Dim inParams As System.Management.ManagementBaseObject = Nothing
			' Method arguments are filled into the parameter object WMI describes for
			' IsCompatible, then sent in a single InvokeMethod call.
			inParams = PrivateLateBoundObject.GetMethodParameters("IsCompatible")
			' The argument is sent as the path string, not as the ManagementPath object.
			inParams("ElementToCheck") = ElementToCheck.Path
			Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("IsCompatible", inParams, Nothing)
			' The method's ReturnValue is converted to UInteger.
			Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
		Else
			' For embedded objects no call is made and 0 is returned.
			Return Convert.ToUInt32(0)
		End If
	End Function
	
	''' <summary>
	''' Property grids create this converter with the property's type, so each instance wraps that
	''' type's standard converter and changes only ConvertTo.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		Private baseConverter As TypeConverter
		
		Public Sub New(ByVal baseType As System.Type)
			' The base converter is looked up once per property type and reused for every call.
			Me.baseConverter = TypeDescriptor.GetConverter(baseType)
		End Sub
		
		Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
			Return Me.baseConverter.CanConvertFrom(context, srcType)
		End Function
		
		Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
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
		
		Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As System.ComponentModel.PropertyDescriptorCollection
			Return Me.baseConverter.GetProperties(context, value, attributeVar)
		End Function
		
		Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetPropertiesSupported(context)
		End Function
		
		Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
			Return Me.baseConverter.GetStandardValues(context)
		End Function
		
		Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetStandardValuesExclusive(context)
		End Function
		
		Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetStandardValuesSupported(context)
		End Function
		
		Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
			' Without a context there is no property descriptor to ask, so the value goes straight
			' to the base converter.
			If (Not (context) Is Nothing) Then
				' This calls the matching ShouldSerialize function. For a missing WMI value the
				' grid shows an empty string rather than the 0, False or MinValue default.
				If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
					Return ""
				End If
			End If
			Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	' Helper class
	<TypeConverter(GetType(ExpandableObjectConverter))>  _
	Public Class ManagementSystemProperties
		
		''' <summary>
		''' Holds whichever object the outer wrapper was built over, live or embedded.
		''' </summary>
		Private PrivateLateBoundObject As System.Management.ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
			MyBase.New
			PrivateLateBoundObject = ManagedObject
		End Sub
		
		<Browsable(true)>  _
		Public ReadOnly Property GENUS() As Integer
			Get
				' Each property here reads one WMI system property, named with a double
				' underscore, from the wrapped object.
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
				' Ancestor class names, in the order CheckIfProperClass scans them.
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
				' Full object path, including server and namespace.
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
	
	<Browsable(true)>  _
	Public Sub CommitObject()
		' Put writes the live object's current state to WMI. For an embedded object the call does
		' nothing.
		If (isEmbedded = False) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
End Class
