Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management

   
''' <summary>
''' Wraps one Win32_UserDesktop record. It holds either a bound ManagementObject that can be
''' saved and deleted, or an embedded ManagementBaseObject that only exposes its values. All
''' property reads go through curObj.
''' </summary>
Public Class UserDesktop
	Inherits System.ComponentModel.Component
	
	'*****************************************************
	'Provides the ManagementSystemProperties. Used to add system
	'properties to WMI generated classes
	'*****************************************************
	Private PrivateSystemProperties As ManagementSystemProperties
	
	''' <summary>
	''' Nothing when the instance wraps an embedded object. Scope, Path and CommitObject check
	''' isEmbedded before touching it.
	''' </summary>
	Private PrivateLateBoundObject As ManagementObject
	
	Private AutoCommitProp As Boolean = True
	
	Private embeddedObj As ManagementBaseObject
	
	'The ManagementBaseObject that is used, might be
	'the PrivateLateBoundObject or the EmbeddedObj according to the scenario
	Private curObj As ManagementBaseObject
	
	''' <summary>
	''' Set only by the embedded-object constructor. Once true, Scope and Path read as Nothing,
	''' and their setters and CommitObject do nothing.
	''' </summary>
	Private isEmbedded As Boolean = false
	
	''' <summary>
	''' Used when no object or scope supplies a namespace or class, in CreateInstance and as the
	''' ManagementClassName fallback.
	''' </summary>
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	Private Shared CreatedClassName As String = "Win32_UserDesktop"
	
	'*****************************************************
	'The static ManagementScope object that determines the
	'default WMI namespace that the instances of the WMI object
	'will be created in
	'*****************************************************
	Private Shared statMgmtScope As ManagementScope = Nothing
	
#Region "Constructors"
	'*******************************************************
	'There are 4 ways to create an instance of this WMI object.
	'*    - By not supplying any parameters (will create an unbound
	'*      WMI object)
	'*    - By supplying a ManagementPath object to the constructor
	'*    - By supplying a ManagementObject
	'*    - By supplying a ManagementBaseObject and setting the
	'*      bIsEmbedded flag to indicate that the WMI object is
	'*	      embedded
	'********************************************************
	
	'*************************
	'Default constructor
	'**************************
	
	Public Sub New()
		' Every argument is Nothing, so the class check is skipped and the result is an
		' unbound object with no path.
		MyClass.New((CType(Nothing,System.Management.ManagementScope)), (CType(Nothing,System.Management.ManagementPath)), (CType(Nothing,System.Management.ObjectGetOptions)))
	End Sub
	
	'*************************
	'Constructor that takes the Element and the Setting key parts
	'as two ManagementPath objects
	'**************************
	Public Sub New(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
		' Both keys must be non-Nothing, because ConstructPath calls ToString on each.
		MyClass.New((CType(Nothing,System.Management.ManagementScope)), New ManagementPath(ConstructPath(keyElement, keySetting)), (CType(Nothing,System.Management.ObjectGetOptions)))
	End Sub
	
	'*************************
	'Constructor that takes the Element and the Setting key parts
	'as two ManagementPath objects and the ManagementScope
	'**************************
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
		MyClass.New(mgmtScope, New ManagementPath(ConstructPath(keyElement, keySetting)), (CType(Nothing,System.Management.ObjectGetOptions)))
	End Sub
	
	'*************************
	'Constructor that takes the path to a WMI object.
	'**************************
	Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		MyClass.New((CType(Nothing,System.Management.ManagementScope)), path, getOptions)
	End Sub
	
	'*************************
	'Constructor that takes the path to a WMI object and the
	'scope which it will be created in
	'**************************
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
		MyClass.New(mgmtScope, path, (CType(Nothing,System.Management.ObjectGetOptions)))
	End Sub
	
	'*************************
	'Constructor that takes the path to a WMI object
	'**************************
	Public Sub New(ByVal path As ManagementPath)
		MyClass.New((CType(Nothing,System.Management.ManagementScope)), path, (CType(Nothing,System.Management.ObjectGetOptions)))
	End Sub
	
	'*************************
	'Constructor that takes the path to a WMI object and
	'the scope which it will be created in
	'**************************
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		' The class check runs before the object is created, so a path naming another class
		' throws ArgumentException and no wrapper is built. A Nothing path skips the check and
		' gives an unbound object.
		MyBase.New()
		If (Not (path) Is Nothing) Then
			If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
				Throw New ArgumentException("Class name does not match.")
			End If
		End If
		' The system properties wrapper and curObj point at this same object, so later changes
		' to it show through both.
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub
	
	'*************************
	'Constructor that takes an already existing ManagementObject
	'**************************
	Public Sub New(ByVal theObject As ManagementObject)
		MyBase.New()
		' Accepts an object whose __CLASS is Win32_UserDesktop or that lists it in
		' __DERIVATION.
		If (CheckIfProperClass(theObject) = True) Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	'*************************
	'Constructor that takes an already existing
	'Embedded WMI object.
	'**************************
	Public Sub New(ByVal theObject As ManagementBaseObject)
		MyBase.New()
		If (CheckIfProperClass(theObject) = True) Then
			' An embedded object has no path or scope, so PrivateLateBoundObject stays
			' Nothing.
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = true
			
		Else
			Throw New ArgumentException("Class name does not match.")
			
		End If
	End Sub
#End Region
	
#Region "Properties"
	'***********************************
	'The Property that returns the namespace
	'the object is bound to
	'**************************************
	<BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			' Fixed to the namespace this class was made for, not read from the wrapped
			' object.
			Return ("root\CimV2")
		End Get
	End Property
	
	'*********************************
	'The property that returns the Managed Object Name.
	'*********************************
	<BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' The class is read from the object so that a derived class reports its own name.
			' Before curObj is set, as during the constructor's class check, this always
			' returns "Win32_UserDesktop".
			Dim strRet As String = CreatedClassName
			If (Not (curObj) Is Nothing) Then
				If (Not (curObj.ClassPath) Is Nothing) Then
					strRet = CType(curObj("__CLASS"),String)
					If ((strRet Is Nothing) _
								OrElse (strRet = System.String.Empty)) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property
	
	'*****************************
	'Property that returns the ManagementSystemProperties object
	'associated with this instance
	'******************************
	<BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property
	
	'*****************************
	'Property that returns the ManagementBaseObject
	'associated with this instance
	'******************************
	<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property
	
	'*********************************
	'The property that returns the ManagementScope of the object.
	'*********************************
	<BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() As ManagementScope
		Get
			' Embedded objects have no scope, so the getter returns Nothing and the setter
			' ignores the value.
			If (isEmbedded = false) Then
				Return (PrivateLateBoundObject.Scope)
			Else
				Return (Nothing)
			End If
		End Get
		Set
			If (isEmbedded = false) Then
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	'*********************************
	'The property that returns/sets the AutoCommit flag.
	'*********************************
	<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property AutoCommit() As Boolean
		Get
			Return (AutoCommitProp)
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
	'*********************************
	'The property that returns the path of the object.
	'*********************************
	<BrowsableAttribute(true)>  _
	Public Property Path() As ManagementPath
		Get
			If (isEmbedded = false) Then
				Return (PrivateLateBoundObject.Path)
			Else
				Return (Nothing)
			End If
		End Get
		Set
			If (isEmbedded = false) Then
				' A path of another class throws ArgumentException and the old path stays. For
				' an embedded object the value is ignored without any check.
				If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
					Throw New ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	'*********************************
	'The Static property that returns/sets
	'the namespace for the WMI object instances
	'that are created
	'*********************************
	<BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() As ManagementScope
		Get
			' Shared by all instances. GetInstances and CreateInstance use it when no scope is
			' passed; the constructors never read it.
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property
	
	<BrowsableAttribute(true), _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
	DescriptionAttribute("The Element reference represents the user account whose desktop can be c"& _
	"ustomized by the Settings property of this class.")>  _
	Public ReadOnly Property Element() As ManagementPath
		Get
			If (Not (curObj("Element")) Is Nothing) Then
				' A new ManagementPath is built from the stored reference string on each call,
				' so changing the returned path does not change the record. Returns Nothing
				' when the reference is null.
				Return New ManagementPath(curObj("Element").ToString)
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	<BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
	 DescriptionAttribute("The Setting reference represents the desktop settings that serve to custo"& _
	"mize a specific user account desktop.")>  _
	Public ReadOnly Property Setting() As ManagementPath
		Get
			If (Not (curObj("Setting")) Is Nothing) Then
				' Built fresh on each call like Element, and Nothing when the reference is
				' null.
				Return New ManagementPath(curObj("Setting").ToString)
			Else
				Return Nothing
			End If
		End Get
	End Property
#End Region
	
#Region "Private Methods"
	'*************************************
	'Helper method to determine if an invalid path has
	'been used
	'*************************************
	
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		' If the class name in the path matches, the path is accepted without a WMI call.
		' Otherwise the object is read from WMI and its __CLASS and __DERIVATION are checked,
		' so a path to a subclass instance is still accepted. Names compare case-insensitively
		' with the invariant culture, so "win32_userdesktop" matches.
		If ((Not (path) Is Nothing) _
					AndAlso (String.Compare(path.ClassName, ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	'*************************************
	'Private method to compare the WMI object path
	'*************************************
	
	Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
		If ((Not (theObj) Is Nothing) _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' __DERIVATION lists the ancestor classes, so a match here means theObj derives
			' from this class.
			Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
			If (Not (parentClasses) Is Nothing) Then
				Dim count As Integer = 0
				count = 0
				Do While (count < parentClasses.Length)
					If (String.Compare(CType(parentClasses.GetValue(count),String), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
					count = (count + 1)
				Loop
			End If
		End If
		Return false
	End Function
#End Region
	
#Region "Public Methods"
	'*********************************
	'Method that enables user to explicitly update
	'the underlying WMI object.
	'*********************************
	
	<BrowsableAttribute(true)>  _
	Public Sub CommitObject()
		If (isEmbedded = false) Then
			' Writes the current property values back to WMI. Embedded objects are never
			' written.
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	'************************************
	'Private helper method to construct the path
	'************************************
	
	Private Shared Function ConstructPath(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath) As String
		' With keys rendering as A and B, the result is
		' root\CimV2:Win32_UserDesktop.Element="A",Setting="B". Key strings are put in double
		' quotes, with their backslashes and quotes escaped.
		Dim strPath As String = "root\CimV2:Win32_UserDesktop"
		strPath = (strPath + (".Element=""" + keyElement.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
		strPath = (strPath + (",Setting=""" + keySetting.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
		Return strPath
	End Function
	
#End Region
	
#Region "Static Methods"
	'*************************************************************
	'Static method used to return the collection of
	'WMI objects currently in the WMI repository
	'*************************************************************
	Public Shared Function GetInstances() As UserDesktopCollection
		Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String) As UserDesktopCollection
		Return GetInstances(Nothing, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal selectedProperties() As String) As UserDesktopCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As UserDesktopCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As UserDesktopCollection
		' Scope order is the argument, then StaticScope, then a new scope on root\CimV2.
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim mgmtPath As New ManagementPath()
		mgmtPath.ClassName = "Win32_UserDesktop"
		mgmtPath.NamespacePath = "root\CimV2"
		Dim ClassObj As New ManagementClass(mgmtScope, mgmtPath, Nothing)
		' Caller options are used unchanged. Only the default turns on EnsureLocatable, which
		' makes returned objects carry the path that Put and Delete need.
		If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions()
			enumOptions.EnsureLocatable = true
		End If
		Return New UserDesktopCollection(ClassObj.GetInstances(enumOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As UserDesktopCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As UserDesktopCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As UserDesktopCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' A Nothing condition adds no WHERE clause, and Nothing selectedProperties selects all
		' properties.
		Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_UserDesktop", condition, selectedProperties))
		' Unlike the enumeration overload, this one always uses its own options and ignores
		' none from the caller.
		Dim enumOptions As New EnumerationOptions()
		enumOptions.EnsureLocatable = true
		ObjectSearcher.Options = enumOptions
		Return New UserDesktopCollection(ObjectSearcher.Get)
	End Function
	
	<BrowsableAttribute(true)>  _
	Public Shared Function CreateInstance() As UserDesktop
		Dim mgmtScope As ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope()
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
		Dim mgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
		' The new instance exists only locally until CommitObject saves it.
		Return New UserDesktop(mgmtClass.CreateInstance())
	End Function
#End Region
	
#Region "Public Class Methods"
	'************************************
	'Method to delete the WMI object from the repository
	'************************************
	<BrowsableAttribute(true)>  _
	Public Sub Delete()
		' Removes the record named by this object's path from WMI.
		PrivateLateBoundObject.Delete
	End Sub
	
#End Region
End Class
