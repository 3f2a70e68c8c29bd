Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

''' <summary>
''' Deriving from Component lets the class sit on a designer surface; the Browsable and
''' DesignerSerializationVisibility attributes on the members decide what a property grid shows and
''' what the designer writes as code.
''' </summary>
Public Class BaseBoard
	Inherits System.ComponentModel.Component
	
	'Private variable to hold the embedded property representing the instance.
	Private PrivateSystemProperties As ManagementSystemProperties
	
	'Private variable to hold the COM object.
	Private PrivateLateBoundObject As System.Management.ManagementObject
	
	'Private variable to hold the value of the "AutoCommit" property.
	Private AutoCommitProp As Boolean
	
	'Private variable to hold the embedded WMI object
	Private embeddedObj As System.Management.ManagementBaseObject
	
	'The current WMI object used
	Private curObj As System.Management.ManagementBaseObject
	
	'Flag indicating if the object is an embedded object.
	Private isEmbedded As Boolean
	
	'Namespace path where the class is created.
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	'Name of the class.
	Private Shared CreatedClassName As String = "Win32_BaseBoard"
	
	''' <summary>
	''' Shared scope that GetInstances and CreateInstance use when no scope is passed; it is one
	''' value for the whole process, so setting StaticScope changes the target of every later call
	''' that omits a scope.
	''' </summary>
	Private Shared statMgmtScope as System.Management.ManagementScope = Nothing
	
	'Below are different overloads of constructors to initialize an instance of the class
	'with a WMI object.
	
	'The parameterless constructor. It just initializes the WMI path to the default.
	'Applications can use this constructor to bind to any instance of Win32_BaseBoard
	'class.
	Public Sub New()
		' The typed Nothing casts pick the three-argument scope/path/options overload; a null path
		' skips the class check, so this instance holds a ManagementObject with no path until Path
		' is set.
		Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	'This constructor lets you specify the path of the managed object. 
	'It can be used to bind to a managed object based on the keys of the class.
	Public Sub New(ByVal keyTag as String)
		' ConstructPath turns the key value into a full object path on the Tag key, e.g. Base
		' Board becomes root\CimV2:Win32_BaseBoard.Tag="Base Board"; a null keyTag fails inside
		' ConstructPath at its Replace call before any WMI call.
		Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keyTag)), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	'This constructor lets you specify the path of the managed object.
	Public Sub New(ByVal mgmtScope as System.Management.ManagementScope, ByVal keyTag as String)
		' Same path building as the key-only overload, but the given scope is handed on to the
		' bound ManagementObject.
		Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyTag)), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	'This constructor lets you specify the path of the managed object.
	Public Sub New(ByVal path as System.Management.ManagementPath, ByVal getOptions as System.Management.ObjectGetOptions)
		' Forwards with no scope, so only the path and the get options describe the object.
		Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
	End Sub
	
	'This constructor lets you specify the path of the managed object.
	Public Sub New(ByVal mgmtScope as System.Management.ManagementScope, ByVal path as System.Management.ManagementPath)
		' Forwards with null get options, leaving the retrieval options to ManagementObject's
		' defaults.
		Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	'This constructor lets you specify the path of the managed object.
	Public Sub New(ByVal path as System.Management.ManagementPath)
		' Forwards with neither scope nor options; only the path is checked and bound.
		Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	'This constructor lets you specify the path of the managed object.
	Public Sub New(ByVal mgmtScope as System.Management.ManagementScope, ByVal path as System.Management.ManagementPath, ByVal getOptions as System.Management.ObjectGetOptions)
		MyBase.New()
		' Each constructor sets these two flags first; only the ManagementBaseObject overload
		' later turns isEmbedded on.
		AutoCommitProp = True
		isEmbedded = false
		' The class check runs before curObj is set, so ManagementClassName still yields
		' Win32_BaseBoard here and the path must name that class or one derived from it; when the
		' names differ, the check builds a temporary object and reads its class data from WMI.
		If ((Not (path) Is Nothing) _
					AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
			' A rejected path leaves no object bound, since the exception stops construction
			' before any field below is set.
			Throw New System.ArgumentException("Class name does not match.")
		End If
		' ManagementObject binds lazily, so this line alone does not fetch the instance; the first
		' property read does.
		PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
		' The system-property wrapper reads the same object, so __CLASS, __PATH and the rest
		' follow the bound instance.
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		' curObj is what every typed property reads, so it must point at the bound object before
		' any property is used.
		curObj = PrivateLateBoundObject
	End Sub
	
	'This constructor lets you specify the path of the managed object.
	Public Sub New(ByVal theObject as System.Management.ManagementObject)
		MyBase.New()
		AutoCommitProp = True
		isEmbedded = false
		' A ManagementObject argument, including the new instance made in CreateInstance, resolves
		' to this overload rather than the ManagementBaseObject one because it is the more
		' specific type, so the object is kept as a bound, non-embedded instance.
		If (CheckIfProperClass(theObject) = True) Then
			' The caller's object is stored as is, so changes made through this wrapper and
			' through the caller's reference act on one object.
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			' Raised when neither __CLASS nor any entry of __DERIVATION matches the expected class
			' name.
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	'This constructor lets you specify the path of the managed object.
	Public Sub New(ByVal theObject as System.Management.ManagementBaseObject)
		MyBase.New()
		AutoCommitProp = True
		isEmbedded = false
		' An embedded object has no path of its own to bind to, so it is held as is and
		' PrivateLateBoundObject stays Nothing.
		If (CheckIfProperClass(theObject) = True) Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			' This flag is the single switch that Scope, Path, CommitObject and IsCompatible test
			' before touching the bound object.
			isEmbedded = true
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	''' <summary>
	''' Hidden serialization keeps the designer from writing code for these read-only values while
	''' Browsable(true) still shows them in a property grid.
	''' </summary>
	<Browsable(true), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property OriginatingNamespace() as String
		Get
			' Fixed string, independent of the namespace the wrapped object came from.
			return "root\CimV2"
		End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Before curObj is assigned, or for an object without a class path, the expected name
			' is the class constant.
			Dim strRet As String = CreatedClassName
			If ((Not (curObj) Is Nothing) _
						AndAlso (Not (curObj.ClassPath) Is Nothing)) Then
				' Reading __CLASS makes the result follow the wrapped object, so a derived
				' instance reports its own class name and later class checks, such as the Path
				' setter's, compare against that name.
				strRet = CStr(curObj("__CLASS"))
				If ((strRet Is Nothing) _
							OrElse (strRet Is System.String.Empty)) Then
					' An empty or missing __CLASS falls back to the constant so the class checks
					' always have a name to compare.
					strRet = CreatedClassName
				End If
			End If
			Return strRet
		End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property SystemProperties() as ManagementSystemProperties
		Get
			return PrivateSystemProperties
		End Get
	End Property
	
	''' <summary>
	''' Browsable(false) keeps the raw WMI object out of property grids while code can still reach
	''' it.
	''' </summary>
	<Browsable(false), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property LateBoundObject() as System.Management.ManagementBaseObject
		Get
			' Returns whichever object the typed properties read: the bound ManagementObject or
			' the embedded base object.
			return curObj
		End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property Scope() as System.Management.ManagementScope
		Get
			' Embedded instances have no scope; reads give Nothing and writes are ignored.
			If (isEmbedded = False) Then
				return PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set
			If (isEmbedded = False) Then
				' Writes straight through to the bound ManagementObject; the class is not checked
				' again here.
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	<Browsable(false), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property AutoCommit() as Boolean
		Get
			return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
	'The Path property provides the WMI path of the object. It contains
	'the namespace address and the object's key properties. 
	<Browsable(true)> _
	Public Property Path() as System.Management.ManagementPath
		Get
			If (isEmbedded = False) Then
				' Embedded instances return Nothing because they were never bound to a path.
				return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			If (isEmbedded = False) Then
				' Unlike the constructor check, curObj is already set, so the new path is compared
				' with the current object's __CLASS; on a mismatch a temporary ManagementObject is
				' built from the new path with no scope and its class data is read from WMI.
				If (CheckIfProperClass(Nothing, Value, Nothing) <> True) Then
					Throw New System.ArgumentException("Class name does not match.")
				End If
				' Only reached after the class check passes, so a rejected path leaves the object
				' bound as before.
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	'The Scope property provides the namespace and server information for WMI data.
	<Browsable(true), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Shared Property StaticScope() as System.Management.ManagementScope
		Get
			' Shared across every BaseBoard and thread; GetInstances and CreateInstance read it on
			' each call rather than caching it.
			return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("The Caption property is a short textual description (one-line string) of the object."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Caption() as String
		Get
			' Plain string properties convert the raw WMI value with CStr and substitute no
			' default for a missing value.
			return CStr(curObj("Caption"))
		End Get
	End Property
	
	''' <summary>
	''' The Description attribute text is what a property grid shows as help for the selected
	''' property.
	''' </summary>
	<Browsable(true), _
	 System.ComponentModel.Description("The ConfigOptions property contains strings that describe the configuration of the jumpers and switches located on the base board." & Microsoft.VisualBasic.ChrW(10) & "Examples: JP2: 1-2 Cache Size is 256K, 2-3 Cache Size is 512K, SW1-1: Close to Disable On Board Video"), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ConfigOptions() as String()
		Get
			' The boxed WMI array is cast directly to String(), so a missing value comes back as
			' Nothing rather than an empty array.
			return CType(curObj("ConfigOptions"),String())
		End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property CreationClassName() as String
		Get
			return CStr(curObj("CreationClassName"))
		End Get
	End Property
	
	<Browsable(false), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsDepthNull() as Boolean
           Get
               ' The only way to tell a missing Depth from a real 0, because the Depth getter
               ' substitutes 0 for a null value.
               If (curObj("Depth") Is Nothing) Then
                   Return true
               Else
                   Return false
               End If
           End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("The depth of the physical package in inches."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 System.ComponentModel.TypeConverter(GetType(WMIValueTypeConverter))> _
	Public ReadOnly Property Depth() as Single
		Get
			' Null reads as 0; callers that must distinguish check IsDepthNull first, and
			' ShouldSerializeDepth uses the same test.
			If (curObj("Depth") Is Nothing) Then
				Return CType( 0, Single)
			Else
				' The boxed WMI value is converted to Single by CType at run time.
				Return CType(curObj("Depth"),Single)
			End If
		End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("The Description property provides a textual description of the object. "), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Description() as String
		Get
			return CStr(curObj("Description"))
		End Get
	End Property
	
	<Browsable(false), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsHeightNull() as Boolean
           Get
               ' Distinguishes a missing Height from a stored 0.
               If (curObj("Height") Is Nothing) Then
                   Return true
               Else
                   Return false
               End If
           End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("The height of the physical package in inches."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 System.ComponentModel.TypeConverter(GetType(WMIValueTypeConverter))> _
	Public ReadOnly Property Height() as Single
		Get
			' Null reads as 0, so a missing height and a height of zero look alike without
			' IsHeightNull.
			If (curObj("Height") Is Nothing) Then
				Return CType( 0, Single)
			Else
				Return CType(curObj("Height"),Single)
			End If
		End Get
	End Property
	
	<Browsable(false), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsHostingBoardNull() as Boolean
           Get
               ' Needed alongside HostingBoard because that getter returns False for a missing
               ' value.
               If (curObj("HostingBoard") Is Nothing) Then
                   Return true
               Else
                   Return false
               End If
           End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("Boolean indicating that this card is a motherboard or, more generically, a baseboard in a chassis."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 System.ComponentModel.TypeConverter(GetType(WMIValueTypeConverter))> _
	Public ReadOnly Property HostingBoard() as Boolean
		Get
			' CType(0, Boolean) is False, so a null HostingBoard is indistinguishable from False
			' without IsHostingBoardNull.
			If (curObj("HostingBoard") Is Nothing) Then
				Return CType( 0, Boolean)
			Else
				Return CType(curObj("HostingBoard"),Boolean)
			End If
		End Get
	End Property
	
	<Browsable(false), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsHotSwappableNull() as Boolean
           Get
               ' Separates a missing HotSwappable value from an explicit False.
               If (curObj("HotSwappable") Is Nothing) Then
                   Return true
               Else
                   Return false
               End If
           End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("A physical package can be hot swapped if it is possible to replace the element with a physically different but equivalent one while the containing package has power applied to it (i.e., is 'on').  For example, a disk drive package inserted using SCA connectors is removable and can be hot swapped. All packages that can be hot swapped are inherently removable and replaceable."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 System.ComponentModel.TypeConverter(GetType(WMIValueTypeConverter))> _
	Public ReadOnly Property HotSwappable() as Boolean
		Get
			' Missing values become False here; IsHotSwappableNull keeps the difference.
			If (curObj("HotSwappable") Is Nothing) Then
				Return CType( 0, Boolean)
			Else
				Return CType(curObj("HotSwappable"),Boolean)
			End If
		End Get
	End Property
	
	<Browsable(false), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsInstallDateNull() as Boolean
           Get
               ' InstallDate needs this test because its getter returns the default DateTime for a
               ' missing value.
               If (curObj("InstallDate") Is Nothing) Then
                   Return true
               Else
                   Return false
               End If
           End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 System.ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)), _
	 System.ComponentModel.Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.")> _
	Public ReadOnly Property InstallDate() as DateTime
		Get
			' Non-null values are DMTF datetime strings, decoded and shifted to this machine's
			' local time by ToDateTime; a malformed value raises ArgumentOutOfRangeException from
			' there.
			If (Not (curObj("InstallDate")) Is Nothing) Then
				Return ToDateTime(CStr(curObj("InstallDate")))
			Else
				' Nothing for a DateTime is its default value, the same as DateTime.MinValue, so a
				' missing install date cannot be told from that value without IsInstallDateNull.
				Return Nothing
			End If
		End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("The name of the organization responsible for producing the physical element. This may be the entity from whom the element is purchased, but this is not necessarily true. The latter information is contained in the Vendor property of CIM_Product."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Manufacturer() as String
		Get
			return CStr(curObj("Manufacturer"))
		End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("The name by which the physical element is generally known."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Model() as String
		Get
			return CStr(curObj("Model"))
		End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Name() as String
		Get
			return CStr(curObj("Name"))
		End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("OtherIdentifyingInfo captures additional data, beyond asset tag information, that could be used to identify a physical element. One example is bar code data associated with an element that also has an asset tag. Note that if only bar code data is available and is unique/able to be used as an element key, this property would be NULL and the bar code data used as the class key, in the tag property."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property OtherIdentifyingInfo() as String
		Get
			return CStr(curObj("OtherIdentifyingInfo"))
		End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("The part number assigned by the organization responsible for producing or manufacturing the physical element."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property PartNumber() as String
		Get
			return CStr(curObj("PartNumber"))
		End Get
	End Property
	
	<Browsable(false), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsPoweredOnNull() as Boolean
           Get
               ' Separates a missing PoweredOn value from an explicit False.
               If (curObj("PoweredOn") Is Nothing) Then
                   Return true
               Else
                   Return false
               End If
           End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("Boolean indicating that the physical element is powered on (TRUE), or is currently off (FALSE)."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 System.ComponentModel.TypeConverter(GetType(WMIValueTypeConverter))> _
	Public ReadOnly Property PoweredOn() as Boolean
		Get
			' A null value reads as False, the same as a board reported off.
			If (curObj("PoweredOn") Is Nothing) Then
				Return CType( 0, Boolean)
			Else
				Return CType(curObj("PoweredOn"),Boolean)
			End If
		End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("The Product property indicates the base board part number defined by the manufacturer."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Product() as String
		Get
			return CStr(curObj("Product"))
		End Get
	End Property
	
	<Browsable(false), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsRemovableNull() as Boolean
           Get
               ' Separates a missing Removable value from an explicit False.
               If (curObj("Removable") Is Nothing) Then
                   Return true
               Else
                   Return false
               End If
           End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("A physical package is removable if it is designed to be taken in and out of the physical container in which it is normally found, without impairing the function of the overall packaging. A package can still be removable if power must be 'off' in order to perform the removal. If power can be 'on' and the package removed, then the element is removable and can be hot swapped. For example, an extra battery in a laptop is removable, as is a disk drive package inserted using SCA connectors. However, the latter can be hot swapped.  A laptop's display is not removable, nor is a non-redundant power supply.  Removing these components would impact the function of the overall packaging or is impossible due to the tight integration of the package."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 System.ComponentModel.TypeConverter(GetType(WMIValueTypeConverter))> _
	Public ReadOnly Property Removable() as Boolean
		Get
			' Null becomes False; use IsRemovableNull to tell the cases apart.
			If (curObj("Removable") Is Nothing) Then
				Return CType( 0, Boolean)
			Else
				Return CType(curObj("Removable"),Boolean)
			End If
		End Get
	End Property
	
	<Browsable(false), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsReplaceableNull() as Boolean
           Get
               ' Separates a missing Replaceable value from an explicit False.
               If (curObj("Replaceable") Is Nothing) Then
                   Return true
               Else
                   Return false
               End If
           End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("A physical package is replaceable  if it is possible to replace (FRU or upgrade) the element with a physically different one.  For example, some computer systems allow the main processor chip to be upgraded to one of a higher clock rating. In this case, the processor is said to be replaceable . Another example is a power supply package mounted on sliding rails. All removable packages are inherently replaceable ."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 System.ComponentModel.TypeConverter(GetType(WMIValueTypeConverter))> _
	Public ReadOnly Property Replaceable() as Boolean
		Get
			' Null becomes False; IsReplaceableNull tells the cases apart.
			If (curObj("Replaceable") Is Nothing) Then
				Return CType( 0, Boolean)
			Else
				Return CType(curObj("Replaceable"),Boolean)
			End If
		End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("A free-form string describing the way(s) in which this card is physically unique from other cards. This property only has meaning when the corresponding boolean property, SpecialRequirements, is set to TRUE."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property RequirementsDescription() as String
		Get
			return CStr(curObj("RequirementsDescription"))
		End Get
	End Property
	
	<Browsable(false), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsRequiresDaughterBoardNull() as Boolean
           Get
               ' Separates a missing RequiresDaughterBoard value from an explicit False.
               If (curObj("RequiresDaughterBoard") Is Nothing) Then
                   Return true
               Else
                   Return false
               End If
           End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("Boolean indicating that at least one daughterboard or auxiliary card is required in order to function properly."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 System.ComponentModel.TypeConverter(GetType(WMIValueTypeConverter))> _
	Public ReadOnly Property RequiresDaughterBoard() as Boolean
		Get
			' Null becomes False; IsRequiresDaughterBoardNull tells the cases apart.
			If (curObj("RequiresDaughterBoard") Is Nothing) Then
				Return CType( 0, Boolean)
			Else
				Return CType(curObj("RequiresDaughterBoard"),Boolean)
			End If
		End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("A manufacturer-allocated number used to identify the PhysicalElement."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property SerialNumber() as String
		Get
			return CStr(curObj("SerialNumber"))
		End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("The stock keeping unit number for this physical element."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property SKU() as String
		Get
			return CStr(curObj("SKU"))
		End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 System.ComponentModel.Description("SlotLayout is a free-form string that describes the slot positioning, typical usage, restrictions, individual slot spacings or any other pertinent information for the slots on a card.")> _
	Public ReadOnly Property SlotLayout() as String
		Get
			return CStr(curObj("SlotLayout"))
		End Get
	End Property
	
	<Browsable(false), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsSpecialRequirementsNull() as Boolean
           Get
               ' Separates a missing SpecialRequirements value from an explicit False.
               If (curObj("SpecialRequirements") Is Nothing) Then
                   Return true
               Else
                   Return false
               End If
           End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("Boolean indicating that this card is physically unique from other cards of the same type and therefore requires a special slot. For example, a double-wide card requires two slots. Another example is where a certain card may be used for the same general function as other cards but requires a special slot (e.g., extra long), whereas the other cards can be placed in any available slot. If set to TRUE, then the corresponding property, RequirementsDescription, should specify the nature of the uniqueness or purpose of the card."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 System.ComponentModel.TypeConverter(GetType(WMIValueTypeConverter))> _
	Public ReadOnly Property SpecialRequirements() as Boolean
		Get
			' Null becomes False; IsSpecialRequirementsNull tells the cases apart.
			If (curObj("SpecialRequirements") Is Nothing) Then
				Return CType( 0, Boolean)
			Else
				Return CType(curObj("SpecialRequirements"),Boolean)
			End If
		End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Status() as String
		Get
			return CStr(curObj("Status"))
		End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("The Tag property uniquely identifies the base board of the system." & Microsoft.VisualBasic.ChrW(10) & "Example: Base Board"), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Tag() as String
		Get
			' Tag is the key that ConstructPath puts into the object path, so this value can
			' rebuild a path for the keyTag constructors.
			return CStr(curObj("Tag"))
		End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("A string indicating the version of the physical element."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Version() as String
		Get
			return CStr(curObj("Version"))
		End Get
	End Property
	
	<Browsable(false), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsWeightNull() as Boolean
           Get
               ' Separates a missing Weight from a stored 0.
               If (curObj("Weight") Is Nothing) Then
                   Return true
               Else
                   Return false
               End If
           End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("The weight of the physical package in pounds."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 System.ComponentModel.TypeConverter(GetType(WMIValueTypeConverter))> _
	Public ReadOnly Property Weight() as Single
		Get
			' Null reads as 0; IsWeightNull tells the cases apart.
			If (curObj("Weight") Is Nothing) Then
		   		Return CType( 0, Single)
			Else
		   		Return CType(curObj("Weight"),Single)
			End If
		End Get
	End Property
	
	<Browsable(false), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsWidthNull() as Boolean
           Get
               ' Separates a missing Width from a stored 0.
               If (curObj("Width") Is Nothing) Then
                   Return true
               Else
                   Return false
               End If
           End Get
	End Property
	
	<Browsable(true), _
	 System.ComponentModel.Description("The width of the physical package in inches."), _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 System.ComponentModel.TypeConverter(GetType(WMIValueTypeConverter))> _
	Public ReadOnly Property Width() as Single
		Get
			' Null reads as 0; IsWidthNull tells the cases apart.
			If (curObj("Width") Is Nothing) Then
				Return CType( 0, Single)
			Else
				Return CType(curObj("Width"),Single)
			End If
		End Get
	End Property
	
	'Helper method to compare a string value to the ManagementClassName property.
	Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
		'If the path (or class name) is not a match, then likely it is a derived class.
           'In any case, to determine that we can test if an instance of the path actually exists or not.
           If Not (path Is Nothing) Then
               ' Case-insensitive, culture-invariant comparison, so a path naming win32_baseboard
               ' passes here without any WMI call; only a mismatch or a null path falls through to
               ' building a temporary object.
               If String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0 Then
				'The class name strings match exactly
				return True
			End If
		End If
		
		'The class name does not match. Check if the specified path is a derived class
		return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
	End Function
	
	'Helper method to compare the passed-in parameter through the ManagementBaseObject class.
	Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
           ' Accepts the object when its __CLASS equals the expected name, otherwise when any
           ' entry of its __DERIVATION array of ancestor class names does, so instances of classes
           ' derived from the expected one also pass.
           Dim count As Integer
           If ((Not (theObj) Is Nothing) _
                       AndAlso (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
               Return True 'both the strings matched, good to go.
           Else
               ' A missing __DERIVATION value leaves ancestors as Nothing, and the method falls
               ' through to False.
               Dim ancestors As System.Array = CType(theObj("__DERIVATION"), System.Array)
               If Not (ancestors Is Nothing) Then
                   count = 0
                   ' Linear scan that returns at the first matching ancestor, so the order of the
                   ' array does not change the result.
                   Do While count < ancestors.Length
                       If (String.Compare(CStr(ancestors.GetValue(count)), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                           Return True
                       End If
                       count = (count + 1)
                   Loop
               End If
           End If

		Return false
	End Function
	
	Private Function ShouldSerializeDepth() As Boolean
		' Found by name through the ComponentModel ShouldSerialize convention; the property
		' descriptor calls it, and WMIValueTypeConverter.ConvertTo uses its answer to show a blank
		' instead of 0 for a null Depth.
		If (IsDepthNull = false) Then
			return true
		End If
		return false
	End Function
	
	Private Function ShouldSerializeHeight() As Boolean
		' Same convention for Height: False only when WMI returned no value.
		If (IsHeightNull = false) Then
			return true
		End If
		return false
	End Function
	
	Private Function ShouldSerializeHostingBoard() As Boolean
		' Lets the converter blank HostingBoard when it is null instead of showing False.
		If (IsHostingBoardNull = false) Then
			return true
		End If
		return false
	End Function
	
	Private Function ShouldSerializeHotSwappable() As Boolean
		' Lets the converter blank HotSwappable when it is null instead of showing False.
		If (IsHotSwappableNull = false) Then
			return true
		End If
		return false
	End Function
	
	Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
		' Fields left as asterisks in the DMTF string keep these defaults taken from
		' DateTime.MinValue: year 1, month 1, day 1 and midnight.
		Dim initializer As DateTime = DateTime.MinValue
		Dim year As Integer = initializer.Year
		Dim month As Integer = initializer.Month
		Dim day As Integer = initializer.Day
		Dim hour As Integer = initializer.Hour
		Dim minute As Integer = initializer.Minute
		Dim second As Integer = initializer.Second
		Dim ticks As Long = 0
		Dim dmtf As String = dmtfDate
		Dim parsedDate As DateTime = DateTime.MinValue
		Dim tempString As String = String.Empty
		'Validate the date string.
		If (dmtf Is Nothing) Then
			Throw New ArgumentOutOfRangeException
		End If
		' Null and empty strings are rejected separately, both with ArgumentOutOfRangeException.
		If (dmtf.Length = 0) Then
			Throw New ArgumentOutOfRangeException
		End If
		' A DMTF datetime is exactly 25 characters: yyyymmddHHMMSS, a dot, six microsecond digits,
		' a sign and three offset-minute digits.
		If (dmtf.Length <> 25) Then
			Throw New ArgumentOutOfRangeException
		End If
		' Any parse failure inside this block, including the explicit throw for negatives, is
		' caught and rethrown as a new ArgumentOutOfRangeException.
		Try
			tempString = dmtf.Substring(0, 4)
			' A field made entirely of asterisks means unspecified and is skipped; otherwise it
			' must parse as an integer.
			If (String.Compare("****", tempString, false) <> 0) Then
				year = Int32.Parse(tempString)
			End If
			tempString = dmtf.Substring(4, 2)
			If (String.Compare("**", tempString, false) <> 0) Then
				month = Int32.Parse(tempString)
			End If
			tempString = dmtf.Substring(6, 2)
			If (String.Compare("**", tempString, false) <> 0) Then
				day = Int32.Parse(tempString)
			End If
			' Characters 8-9 are hours, 10-11 minutes and 12-13 seconds; character 14 is the dot
			' and is never read.
			tempString = dmtf.Substring(8, 2)
			If (String.Compare("**", tempString, false) <> 0) Then
				hour = Int32.Parse(tempString)
			End If
			tempString = dmtf.Substring(10, 2)
			If (String.Compare("**", tempString, false) <> 0) Then
				minute = Int32.Parse(tempString)
			End If
			tempString = dmtf.Substring(12, 2)
			If (String.Compare("**", tempString, false) <> 0) Then
				second = Int32.Parse(tempString)
			End If
			' Characters 15-20 are microseconds; one microsecond is ten 100-nanosecond ticks, so
			' 000250 becomes 2500 ticks.
			tempString = dmtf.Substring(15, 6)
			If (String.Compare("******", tempString, false) <> 0) Then
				ticks = (Long.Parse(tempString) * 10)
			End If
			' Int32.Parse accepts a leading minus sign, so a two-character field such as -1
			' parses; negative values are rejected here.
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
		' Construction sits outside the Try, so a field that parses but is out of range, such as
		' month 13, fails here with DateTime's own ArgumentOutOfRangeException.
		parsedDate = New DateTime(year, month, day, hour, minute, second, 0)
		' Adding the microsecond ticks after construction keeps sub-millisecond precision that the
		' millisecond argument cannot carry.
		parsedDate = parsedDate.AddTicks(ticks)
		' Offset of this machine's time zone at the parsed moment, including any daylight saving
		' in effect then.
		Dim tspan As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(parsedDate)
		Dim UTCOffset As Integer = 0
		Dim OffsetToBeAdjusted As Long = 0
		' With Option Strict Off the Double result of / is converted implicitly to Long, giving
		' whole minutes; a one-hour offset gives 60.
		Dim OffsetMins As Long = (tspan.Ticks / System.TimeSpan.TicksPerMinute)
		tempString = dmtf.Substring(22, 3)
		' An offset of *** means none was given, and the value is then returned as read, with no
		' shift.
		If (String.Compare(tempString, "***", false) <> 0) Then
			' The four characters include the sign, so +060 parses to 60 and -300 to -300.
			tempString = dmtf.Substring(21, 4)
			Try
				UTCOffset = Int32.Parse(tempString)
			Catch e As Exception
				Throw New ArgumentOutOfRangeException
			End Try
			' Shifts from the string's offset to the machine's: with a local offset of +60 and a
			' string offset of -300, the date moves forward by 60 - (-300) = 360 minutes.
			OffsetToBeAdjusted = (OffsetMins - UTCOffset)
			parsedDate = parsedDate.AddMinutes(OffsetToBeAdjusted)
		End If
		' The result holds local wall-clock time in a DateTime of unspecified kind.
		Return parsedDate
	End Function
	
	Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
		Dim dmtfDateTime As String
		Dim utcString As String = String.Empty
		Dim tempString As String = String.Empty
		Dim strMicrosec As String = String.Empty
		Dim OffsetMins As Long = 0
		' Offset of this machine's time zone at the given date, used for the three-digit offset
		' field.
		Dim tspan As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
		OffsetMins = (tspan.Ticks / System.TimeSpan.TicksPerMinute)
		' Three digits hold at most 999 minutes; beyond that the date is converted to UTC and
		' written with +000 so the string keeps its 25-character layout.
		If (System.Math.Abs(OffsetMins) > 999) Then
			[date] = [date].ToUniversalTime
			utcString = "+000"
		Else
			If (tspan.Ticks >= 0) Then
				' Positive offsets are written as whole minutes padded with leading zeros to three
				' digits, so 60 becomes +060.
				utcString = String.Concat("+", CStr((tspan.Ticks / System.TimeSpan.TicksPerMinute)).PadLeft(3, Microsoft.VisualBasic.ChrW(48)))
			Else
				' For negative offsets the minus sign is cut from the text and put back in front
				' after padding: -300 gives 300 and then -300, while -60 gives -060.
				tempString = OffsetMins.ToString
				utcString = String.Concat("-", tempString.Substring(1, (tempString.Length - 1)).PadLeft(3, Microsoft.VisualBasic.ChrW(48)))
			End If
		End If
		' Each date part is zero-padded to its fixed width so the field positions match what
		' ToDateTime reads back.
		tempString = [date].Year.ToString
		dmtfDateTime = tempString.PadLeft(4, Microsoft.VisualBasic.ChrW(48))
		tempString = [date].Month.ToString
		dmtfDateTime = (dmtfDateTime + tempString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
		tempString = [date].Day.ToString
		dmtfDateTime = (dmtfDateTime + tempString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
		tempString = [date].Hour.ToString
		dmtfDateTime = (dmtfDateTime + tempString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
		tempString = [date].Minute.ToString
		dmtfDateTime = (dmtfDateTime + tempString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
		tempString = [date].Second.ToString
		dmtfDateTime = (dmtfDateTime + tempString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
		dmtfDateTime = (dmtfDateTime + ".")
		' Rebuilding the date at whole seconds and subtracting its ticks leaves only the
		' sub-second part.
		Dim initializer As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
		' Leftover ticks times 1000, divided by the 10000 ticks in a millisecond, equals ticks
		' divided by 10, the microsecond count; 2500 leftover ticks give 250, padded to 000250.
		Dim microsec As Long = ((([date].Ticks - initializer.Ticks) _
					* 1000) _
					\ System.TimeSpan.TicksPerMillisecond)
		strMicrosec = microsec.ToString
		If (strMicrosec.Length > 6) Then
			strMicrosec = strMicrosec.Substring(0, 6)
		End If
		dmtfDateTime = (dmtfDateTime + strMicrosec.PadLeft(6, Microsoft.VisualBasic.ChrW(48)))
		' Appending the sign and offset completes the 25-character layout.
		dmtfDateTime = (dmtfDateTime + utcString)
		Return dmtfDateTime
	End Function
	
	Private Function ShouldSerializeInstallDate() As Boolean
		' Lets the converter blank InstallDate when it is null instead of showing the default
		' date.
		If (IsInstallDateNull = false) Then
			return true
		End If
		return false
	End Function
	
	Private Function ShouldSerializePoweredOn() As Boolean
		' Lets the converter blank PoweredOn when it is null.
		If (IsPoweredOnNull = false) Then
			return true
		End If
		return false
	End Function
	
	Private Function ShouldSerializeRemovable() As Boolean
		' Lets the converter blank Removable when it is null.
		If (IsRemovableNull = false) Then
			return true
		End If
		return false
	End Function
	
	Private Function ShouldSerializeReplaceable() As Boolean
		' Lets the converter blank Replaceable when it is null.
		If (IsReplaceableNull = false) Then
			return true
		End If
		return false
	End Function
	
	Private Function ShouldSerializeRequiresDaughterBoard() As Boolean
		' Lets the converter blank RequiresDaughterBoard when it is null.
		If (IsRequiresDaughterBoardNull = false) Then
			return true
		End If
		return false
	End Function
	
	Private Function ShouldSerializeSpecialRequirements() As Boolean
		' Lets the converter blank SpecialRequirements when it is null.
		If (IsSpecialRequirementsNull = false) Then
			return true
		End If
		return false
	End Function
	
	Private Function ShouldSerializeWeight() As Boolean
		' Lets the converter blank Weight when it is null instead of showing 0.
		If (IsWeightNull = false) Then
			return true
		End If
		return false
	End Function
	
	Private Function ShouldSerializeWidth() As Boolean
		' Lets the converter blank Width when it is null instead of showing 0.
		If (IsWidthNull = false) Then
			return true
		End If
		return false
	End Function
	
	'Method used to persist the embedded property value to the WMI object.
	<Browsable(true)> _
	Public Sub CommitObject()
		' Put writes the bound object's current property values back to WMI; embedded instances
		' have no bound object to write, so the call does nothing.
		If (isEmbedded = False) Then
			PrivateLateBoundObject.Put()
		End If
	End Sub
	
	Private Shared Function ConstructPath(ByVal keyTag as String) As String
		Dim strPath As String = "root\CimV2:Win32_BaseBoard"
		' Backslashes are doubled before quotes are escaped, so the backslash added for each quote
		' is not doubled again: the key a"b becomes Tag="a\"b" and a\b becomes Tag="a\\b".
		strPath = String.Concat(strPath, String.Concat(".Tag=", String.Concat("""", String.Concat(keyTag.Replace("\", "\\").Replace("""", "\"""), """"))))
		return strPath
	End Function
	
	'Enumerator implementation to enable instances retrieval using 'foreach' statement.
	Public Shared Function GetInstances() as BaseBoardCollection
		' The casts select the scope/options overload, which enumerates through
		' ManagementClass.GetInstances rather than a query.
		return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal condition as String) as BaseBoardCollection
		' The three-argument call resolves to the query overload with no scope and every property
		' selected.
		return GetInstances(Nothing, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal selectedProperties as String()) as BaseBoardCollection
		' A null condition means the query has no WHERE clause.
		return GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal condition as String, ByVal selectedProperties as String()) as BaseBoardCollection
		return GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope as System.Management.ManagementScope, ByVal enumOptions as System.Management.EnumerationOptions) as BaseBoardCollection
		' Scope is chosen in order: the argument, then StaticScope, then a new scope on root\CimV2
		' of the local machine.
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj as System.Management.ManagementPath = New System.Management.ManagementPath
		' The class path names Win32_BaseBoard in root\CimV2 explicitly, independent of the chosen
		' scope's namespace.
		pathObj.ClassName = "Win32_BaseBoard"
		pathObj.NamespacePath = "root\CimV2"
		Dim clsObject as System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
		' Only default options get EnsureLocatable, so each returned object carries a full path
		' for later Put, Delete or method calls; caller-supplied options are used exactly as
		' given.
		If (enumOptions Is Nothing) Then
			enumOptions = New System.Management.EnumerationOptions
			enumOptions.EnsureLocatable = true
		End If
		' BaseBoard objects are created only as the collection is enumerated or copied, not here.
		return New BaseBoardCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope as System.Management.ManagementScope, ByVal condition as String) as BaseBoardCollection
		return GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope as System.Management.ManagementScope, ByVal selectedProperties as String()) as BaseBoardCollection
		return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope as System.Management.ManagementScope, ByVal condition as String, ByVal selectedProperties as String()) as BaseBoardCollection
		' Same scope order as the enumeration overload: argument, StaticScope, then a new
		' root\CimV2 scope.
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' SelectQuery builds a query on Win32_BaseBoard: a null condition adds no WHERE clause and
		' a null property list selects every property; the condition Tag = 'Base Board' limits
		' results to that key.
		Dim objectSearcher as System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_BaseBoard", condition, selectedProperties))
		Dim enumOptions as EnumerationOptions = New EnumerationOptions
		' This overload always sets EnsureLocatable, since it takes no options parameter.
		enumOptions.EnsureLocatable = true
		objectSearcher.Options = enumOptions
		' Each result is wrapped in a BaseBoard only when the returned collection is read.
		return New BaseBoardCollection(objectSearcher.Get)
	End Function
	
	'Return a new instance of the class.
	<Browsable(true)> _
	Public Shared Function CreateInstance() as BaseBoard
		Dim mgmtScope as System.Management.ManagementScope = Nothing
		' Same fallback as GetInstances, with the namespace taken from the CreatedWmiNamespace
		' field.
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New System.Management.ManagementScope
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		' A class-name-only path leaves namespace and server to the scope.
		Dim mgmtPath as System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
		Dim tmpMgmtClass as System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
		' The new instance exists only in memory; nothing reaches WMI until CommitObject calls
		' Put.
		return New BaseBoard(tmpMgmtClass.CreateInstance)
	End Function
	
	'Delete the instance.
	<Browsable(true)> _
	Public Sub Delete()
		' Removes the bound instance from WMI itself, not just this wrapper.
		PrivateLateBoundObject.Delete
	End Sub
	
	Public Function IsCompatible(ByVal ElementToCheck As System.Management.ManagementPath) As UInt32
		If (isEmbedded = False) Then
			Dim inParams As System.Management.ManagementBaseObject = Nothing
			' Input parameters come from the method's WMI definition, so ElementToCheck must match
			' a parameter name there exactly.
			inParams = PrivateLateBoundObject.GetMethodParameters("IsCompatible")
			' The path is passed in its string form.
			inParams("ElementToCheck") = ElementToCheck.Path
			Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("IsCompatible", inParams, Nothing)
			' Convert.ToUInt32 accepts whatever numeric type the out-parameter holds.
			return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
		Else
			' Embedded instances cannot invoke methods, so 0 is returned without contacting WMI.
			Return System.Convert.ToUInt32(0)
		End If
	End Function
	
	'Enumerator implementation.
	Public Class BaseBoardCollection
		Implements ICollection
		
		''' <summary>
		''' Raw WMI results; each item is wrapped in a new BaseBoard only when it is read.
		''' </summary>
		Private ObjectCollection As System.Management.ManagementObjectCollection
		
		Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
			ObjectCollection = objCollection
		End Sub
		
		Public ReadOnly Property Count() As Integer Implements ICollection.Count
			Get
				' Count and IsSynchronized come straight from the WMI collection.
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
				' Callers that lock on SyncRoot lock this wrapper, not the inner WMI collection.
				return Me
			End Get
		End Property
		
		Public Sub CopyTo(ByVal _
			  array As System.Array, ByVal _
			  index As Integer) Implements ICollection.CopyTo
			' The raw ManagementObjects are copied first and then each copied slot is replaced in
			' place with a BaseBoard wrapper, so the array's element type must accept both, such
			' as Object().
			ObjectCollection.CopyTo(array, index)
			Dim i As Integer
			' With index 2 and three results, slots 2, 3 and 4 are rewrapped.
			For i = index To (index + ObjectCollection.Count) - 1
				array.SetValue(New BaseBoard(CType(array.GetValue(i), System.Management.ManagementObject)), i)
			Next i
		End Sub
		
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			' Wrapping the WMI enumerator makes For Each over the collection yield BaseBoard
			' objects.
			return New BaseBoardEnumerator(ObjectCollection.GetEnumerator())
		End Function
		
		Public Class BaseBoardEnumerator
			Implements System.Collections.IEnumerator
			
			Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
				ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' Each read of Current builds a new BaseBoard around the current
					' ManagementObject, so two reads give two distinct wrappers over one object,
					' and the constructor's class check runs each time.
					Return New BaseBoard(CType(ObjectEnumerator.Current, ManagementObject))
				End Get
			End Property
			
			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				' Advancing and resetting go straight to the WMI enumerator, so this wrapper keeps
				' no position of its own.
				Return ObjectEnumerator.MoveNext
			End Function
			
			Public Sub Reset() Implements System.Collections.IEnumerator.Reset
				ObjectEnumerator.Reset
			End Sub
		End Class
	End Class
	
	'TypeConverter to handle null values for ValueType properties
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		''' <summary>
		''' Standard converter for the property's own type; every member below except ConvertTo
		''' forwards to it unchanged.
		''' </summary>
		Private baseConverter As TypeConverter
		
		Public Sub New(ByVal baseType As Type)
			MyBase.New
			' When a converter named in a TypeConverter attribute has a constructor taking a Type,
			' the framework passes the property's type, so Single, Boolean and DateTime properties
			' each get their matching standard converter.
			Me.baseConverter = TypeDescriptor.GetConverter(baseType)
		End Sub
		
		Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As Type) As Boolean
			Return Me.baseConverter.CanConvertFrom(context, srcType)
		End Function
		
		Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
			Return Me.baseConverter.CanConvertTo(context, destinationType)
		End Function
		
		Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
			Return Me.baseConverter.ConvertFrom(context, culture, value)
		End Function
		
		Public Overloads Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
			Return Me.baseConverter.CreateInstance(context, dictionary)
		End Function
		
		Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetCreateInstanceSupported(context)
		End Function
		
		Public Overloads Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar As System.Attribute()) As System.ComponentModel.PropertyDescriptorCollection
			Return Me.baseConverter.GetProperties(context, value, attributeVar)
		End Function
		
		Public Overloads Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetPropertiesSupported(context)
		End Function
		
		Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
			Return Me.baseConverter.GetStandardValues(context)
		End Function
		
		Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetStandardValuesExclusive(context)
		End Function
		
		Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetStandardValuesSupported(context)
		End Function
		
		Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
			' When the property's ShouldSerialize method reports a null WMI value, the text is
			' empty instead of the 0, False or default date the getter substitutes; without a
			' context the base converter is always used.
			If ((Not (context) Is Nothing) _
						AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
				Return ""
			End If
			Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	'Embedded class to represent WMI system properties.
	<TypeConverter(GetType(ExpandableObjectConverter))> _
	Public Class ManagementSystemProperties
		
		''' <summary>
		''' Object whose system properties are read; every getter reads it again, with no caching.
		''' </summary>
		Private PrivateLateBoundObject As System.Management.ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
			MyBase.New()
			PrivateLateBoundObject = ManagedObject
		End Sub
		
		<Browsable(true)> _
		Public ReadOnly Property GENUS() As Integer
			Get
				' __GENUS is cast to Integer with no null handling.
				Return CType(PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property
		
		<Browsable(true)> _
		Public ReadOnly Property [CLASS]() As String
			Get
				' __CLASS is the same value ManagementClassName and CheckIfProperClass read.
				Return CType(PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		<Browsable(true)> _
		Public ReadOnly Property SUPERCLASS() As String
			Get
				' __SUPERCLASS is the immediate parent class name.
				Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		<Browsable(true)> _
		Public ReadOnly Property DYNASTY() As String
			Get
				' __DYNASTY is the top-level class of the inheritance chain.
				Return CType(PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		<Browsable(true)> _
		Public ReadOnly Property RELPATH() As String
			Get
				' __RELPATH is the path relative to the namespace, class name plus keys, with no
				' server or namespace.
				Return CType(PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		<Browsable(true)> _
		Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				' __PROPERTY_COUNT is cast to Integer with no null handling.
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		<Browsable(true)> _
		Public ReadOnly Property DERIVATION() As String()
			Get
				' __DERIVATION lists ancestor class names, the same array CheckIfProperClass
				' scans.
				Return CType(PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property
		
		<Browsable(true)> _
		Public ReadOnly Property SERVER() As String
			Get
				' __SERVER names the machine that holds the object.
				Return CType(PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property
		
		<Browsable(true)> _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				' __NAMESPACE is the WMI namespace of the object.
				Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property
		
		<Browsable(true)> _
		Public ReadOnly Property PATH() As String
			Get
				' __PATH is the full path including server and namespace.
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
End Class
