' Wraps one instance of the WMI class Win32_WindowsProductActivation in the root\CimV2 namespace
' as a designer-friendly component with typed properties and method calls. Each constructor ends
' up holding either a bound ManagementObject or an embedded ManagementBaseObject, and curObj
' points at whichever one is live, so the typed property getters read through it. Writes land on
' curObj and reach WMI through Put, either at once when AutoCommit is on or later through
' CommitObject; embedded objects never commit, and their WMI method wrappers return 0 without
' making a call. The shared GetInstances and CreateInstance methods use the passed scope, then
' StaticScope, then a fresh root\CimV2 scope, and the nested collection and enumerator wrap each
' result in a new instance of this class.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
''' <summary>
'''    Represents a Win32_WindowsProductActivation WMI Class</summary>
Public Class WindowsProductActivation
	Inherits System.ComponentModel.Component
	
	'''<summary>ENUM : FALSE, TRUE</summary>
	Public Enum ActivationRequiredValues As Integer
		''' <summary>
		''' Mirrors the integer ActivationRequired value: 0 reads as FALSE and 1 as TRUE; any other
		''' integer still casts but matches neither name.
		''' </summary>
		[FALSE] = 0
		[TRUE] = 1
	End Enum
	
	''' <summary>
	''' Built over the same object reference that curObj holds, so it reads the current values
	''' without being rebuilt.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	
	''' <summary>
	''' Bound object used for Put, Delete, Scope, Path and method invocation; it stays Nothing when
	''' the instance wraps an embedded object.
	''' </summary>
	Private PrivateLateBoundObject As ManagementObject
	
	''' <summary>
	''' Starts as true in each constructor.
	''' </summary>
	Private AutoCommitProp As Boolean 'Local property to hold the AutoCommit value
	
	Private embeddedObj As ManagementBaseObject 'Used in the case we are working with an embedded object
	
	Private curObj As ManagementBaseObject 'Used to hold either PrivateLateBoundObject or embeddedObj(embedded objects)... This is the current WMI object.
	
	Private isEmbedded As Boolean 'Determines whether this is an embedded object.

	''' <summary>
	''' Namespace given to fallback scopes and class paths in the shared factory methods.
	''' </summary>
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	Private Shared CreatedClassName As String = "Win32_WindowsProductActivation"
	
	''' <summary>
	''' Shared by every instance and thread; when set, GetInstances and CreateInstance use it
	''' whenever the caller passes no scope.
	''' </summary>
	Private Shared statMgmtScope As ManagementScope = Nothing
	
	Public Sub New()
		' Passes no path, so the class check is skipped and the ManagementObject is not tied to
		' any instance until Path is assigned.
		Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal keyServerName As String)
		' Builds a key path such as root\CimV2:Win32_WindowsProductActivation.ServerName="HOST",
		' so the instance is located by its ServerName key; a Nothing name makes the Replace call
		' in ConstructPath throw NullReferenceException.
		Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyServerName)), CType(Nothing, ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyServerName As String)
		Me.New(mgmtScope, New ManagementPath(ConstructPath(keyServerName)), CType(Nothing, ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		Me.New(CType(Nothing, ManagementScope), path, getOptions)
	End Sub
	
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
		Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal path As ManagementPath)
		Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		MyBase.New
		AutoCommitProp = true
		isEmbedded = false
		' The class check runs before curObj is assigned, so ManagementClassName still returns the
		' fixed class name during the check. A path whose class is neither this class nor derived
		' from it raises ArgumentException before any field is set.
		If ((Not (path) Is Nothing)  _
					AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
			Throw New ArgumentException("Class name does not match.")
		End If
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub
	
	''' <summary>
	''' Adopts an already retrieved object without refetching it; its __CLASS or one of its
	''' __DERIVATION entries must name this class.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementObject)
		MyBase.New
		AutoCommitProp = true
		isEmbedded = false
		If CheckIfProperClass(theObject) = true Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	''' <summary>
	''' Chosen when the argument's static type is only ManagementBaseObject. Setting isEmbedded
	''' makes Path and Scope return Nothing, turns commits into no-ops and short-circuits the method
	''' wrappers.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
		MyBase.New
		AutoCommitProp = true
		isEmbedded = false
		If CheckIfProperClass(theObject) = true Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = true
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			' Fixed text, independent of the wrapped object; SystemProperties.NAMESPACE reports
			' the namespace the object actually came from.
			Return "root\CimV2"
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Prefers the live object's __CLASS so a derived instance reports its own class, and
			' falls back to the fixed name when there is no object, no class path or an empty
			' __CLASS. CheckIfProperClass compares against this value.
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
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() As System.Management.ManagementScope
		Get
			' Embedded objects have no scope of their own, so the getter returns Nothing and the
			' setter silently ignores the value.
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
	
	<Browsable(false),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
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
			If (isEmbedded = false) Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			' Assigning a path re-runs the class check, which may contact WMI when the path's
			' class name differs, before the bound object is repointed; on embedded objects the
			' assignment is ignored.
			If (isEmbedded = false) Then
				If CheckIfProperClass(Nothing, value, Nothing) <> true Then
					Throw New ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public Overloads Shared Property StaticScope() As System.Management.ManagementScope
		Get
			' Changing this affects later factory calls made from any code, not instances already
			' built.
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsActivationRequiredNull() As Boolean
		Get
			' Null checks like this one back the ShouldSerialize methods and let callers tell a
			' WMI null apart from the 0 that the typed getter substitutes.
			If (curObj("ActivationRequired") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 TypeConverter(GetType(WMIValueTypeConverter)),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 DescriptionAttribute("The ActivationRequired property indicates whether the activation is pending for the system. If 1 (true), the system must be activated within the RemainingGracePeriod.") > _
	Public ReadOnly Property ActivationRequired() As ActivationRequiredValues
		Get
			' A null value is reported as 0, that is FALSE, so use IsActivationRequiredNull to
			' tell missing from false; non-null values go through Convert.ToInt32 before the enum
			' cast.
			If (curObj("ActivationRequired") Is Nothing) Then
				Return CType(Convert.ToInt32(0),ActivationRequiredValues)
			Else
				Return CType(Convert.ToInt32(curObj("ActivationRequired")),ActivationRequiredValues)
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 DescriptionAttribute("A short textual description (one-line string) of the CIM_Setting object.") > _
	Public ReadOnly Property Caption() As String
		Get
			Return CType(curObj("Caption"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 DescriptionAttribute("A textual description of the CIM_Setting object.") > _
	Public ReadOnly Property Description() As String
		Get
			Return CType(curObj("Description"),String)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsIsNotificationOnNull() As Boolean
		Get
			If (curObj("IsNotificationOn") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 TypeConverter(GetType(WMIValueTypeConverter)),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsNotificationOn() As UInt32
		Get
			' DirectCast unboxes only an exact UInt32, so the stored value must already have that
			' type; a null becomes 0.
			If (curObj("IsNotificationOn") Is Nothing) Then
				Return Convert.ToUInt32(0)
			Else
				Return DirectCast(curObj("IsNotificationOn"),UInt32)
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 DescriptionAttribute("The ProductID provides the same information as is displayed in System Properties.") > _
	Public Property ProductID() As String
		Get
			Return CType(curObj("ProductID"),String)
		End Get
		Set
			' The value lands on curObj first. With AutoCommit on, a bound object is written back
			' at once through Put, while an embedded object or AutoCommit off keeps the change
			' local until CommitObject.
			curObj("ProductID") = value
			If ((isEmbedded = false)  _
						AndAlso (AutoCommitProp = true)) Then
				PrivateLateBoundObject.Put
			End If
		End Set
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsRemainingEvaluationPeriodNull() As Boolean
		Get
			If (curObj("RemainingEvaluationPeriod") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 TypeConverter(GetType(WMIValueTypeConverter)),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 DescriptionAttribute("The RemainingEvaluationPeriod property indicates the number of days remaining for beta or evaluation media. Otherwise it is set to the largest unsigned value.") > _
	Public ReadOnly Property RemainingEvaluationPeriod() As UInt32
		Get
			' Null maps to 0, so 0 can mean either null or zero days; the attribute text says
			' non-evaluation media report the largest unsigned value instead. Use
			' IsRemainingEvaluationPeriodNull to tell them apart.
			If (curObj("RemainingEvaluationPeriod") Is Nothing) Then
				Return Convert.ToUInt32(0)
			Else
				Return DirectCast(curObj("RemainingEvaluationPeriod"),UInt32)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsRemainingGracePeriodNull() As Boolean
		Get
			If (curObj("RemainingGracePeriod") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 TypeConverter(GetType(WMIValueTypeConverter)),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 DescriptionAttribute("The RemainingGracePeriod property indicates the number of days remaining if ActivationRequired is 1.") > _
	Public ReadOnly Property RemainingGracePeriod() As UInt32
		Get
			' Same null-to-0 mapping; per the attribute text the count matters only while
			' ActivationRequired is TRUE.
			If (curObj("RemainingGracePeriod") Is Nothing) Then
				Return Convert.ToUInt32(0)
			Else
				Return DirectCast(curObj("RemainingGracePeriod"),UInt32)
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 DescriptionAttribute("The ServerName property uniquely identifies the system whose WPA properties and methods are to be accessed.") > _
	Public ReadOnly Property ServerName() As String
		Get
			Return CType(curObj("ServerName"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	 DescriptionAttribute("The identifier by which the CIM_Setting object is known.") > _
	Public ReadOnly Property SettingID() As String
		Get
			Return CType(curObj("SettingID"),String)
		End Get
	End Property
	
	''' <summary>
	''' Tries the cheap check first: a path whose ClassName matches (case-insensitive, invariant
	''' culture) returns true without touching WMI. Otherwise it builds a ManagementObject for the
	''' path and inspects its class and ancestry. Example: ConstructPath("HOST") yields ClassName
	''' Win32_WindowsProductActivation, so the first branch succeeds.
	''' </summary>
	Private Overloads Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		If ((Not (path) Is Nothing)  _
					AndAlso (String.Compare(path.ClassName, ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	''' <summary>
	''' Accepts the object when its __CLASS equals ManagementClassName or when any entry of
	''' __DERIVATION does, so instances of derived classes pass. Example: a derived class whose
	''' __DERIVATION starts with Win32_WindowsProductActivation matches on the first element.
	''' </summary>
	Private Overloads Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
		If ((Not (theObj) Is Nothing)  _
					AndAlso (String.Compare(CStr(theObj("__CLASS")), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' __DERIVATION lists ancestor class names; when the array is missing there is no
			' ancestry to check, and the result is false.
			Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
			If (Not (parentClasses) Is Nothing) Then
				Dim count As Integer = 0
				count = 0
				Do While (count < parentClasses.Length)
					If (String.Compare(CStr(parentClasses.GetValue(count)), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
					count = (count + 1)
				Loop
			End If
		End If
		Return false
	End Function
	
	''' <summary>
	''' The component designer finds this through the ShouldSerialize naming pattern. A false result
	''' marks the value as unset, and WMIValueTypeConverter.ConvertTo then shows an empty string.
	''' </summary>
	Private Function ShouldSerializeActivationRequired() As Boolean
		If (Me.IsActivationRequiredNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeIsNotificationOn() As Boolean
		If (Me.IsIsNotificationOnNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Reset-pattern counterpart of ProductID for the designer: it nulls the value and commits
	''' under the same AutoCommit and embedded rules as the setter.
	''' </summary>
	Private Sub ResetProductID()
		curObj("ProductID") = Nothing
		If ((isEmbedded = false)  _
					AndAlso (AutoCommitProp = true)) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	Private Function ShouldSerializeRemainingEvaluationPeriod() As Boolean
		If (Me.IsRemainingEvaluationPeriodNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeRemainingGracePeriod() As Boolean
		If (Me.IsRemainingGracePeriodNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	<Browsable(true)>  _
	Public Sub CommitObject()
		' Explicit write-back for batched changes made while AutoCommit is off; does nothing for
		' embedded objects.
		If (isEmbedded = false) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	''' <summary>
	''' The result has no server prefix; the ServerName key selects the instance within the
	''' namespace.
	''' </summary>
	Private Shared Function ConstructPath(ByVal keyServerName As String) As String
		Dim strPath As String = "root\CimV2:Win32_WindowsProductActivation"
		' Example: "HOST" gives root\CimV2:Win32_WindowsProductActivation.ServerName="HOST".
		' The name is inserted between quotes, with backslashes and quotes escaped.
		strPath = String.Concat(strPath, String.Concat(".ServerName=", String.Concat("""", String.Concat(keyServerName.Replace("\", "\\").Replace("""", "\"""), """"))))
		Return strPath
	End Function
	
	Public Overloads Shared Function GetInstances() As WindowsProductActivationCollection
		Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function
	
	Public Overloads Shared Function GetInstances(ByVal condition As String) As WindowsProductActivationCollection
		Return GetInstances(Nothing, condition, Nothing)
	End Function
	
	Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As WindowsProductActivationCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As WindowsProductActivationCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	''' <summary>
	''' Enumerates all instances through the class object rather than through a query; the scope
	''' comes from the argument, then StaticScope, then a new scope on root\CimV2.
	''' </summary>
	Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As WindowsProductActivationCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = CreatedWmiNamespace
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As ManagementPath = New ManagementPath
		pathObj.ClassName = "Win32_WindowsProductActivation"
		pathObj.NamespacePath = CreatedWmiNamespace
		Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
		' Default options set EnsureLocatable so each returned object carries a path, which Put,
		' Delete and the method wrappers rely on later.
		If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions
			enumOptions.EnsureLocatable = true
		End If
		Return New WindowsProductActivationCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As WindowsProductActivationCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As WindowsProductActivationCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	''' <summary>
	''' Query variant: condition becomes the WHERE text and selectedProperties the property list of
	''' a SelectQuery, and Nothing for either means no filter or all properties. Options are set to
	''' fresh EnsureLocatable ones because this overload takes none.
	''' </summary>
	Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As WindowsProductActivationCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = CreatedWmiNamespace
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_WindowsProductActivation", condition, selectedProperties))
		Dim enumOptions As EnumerationOptions = New EnumerationOptions
		enumOptions.EnsureLocatable = true
		ObjectSearcher.Options = enumOptions
		Return New WindowsProductActivationCollection(ObjectSearcher.Get)
	End Function
	
	<Browsable(true)>  _
	Public Shared Function CreateInstance() As WindowsProductActivation
		Dim mgmtScope As ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
		Return New WindowsProductActivation(tmpMgmtClass.CreateInstance)
	End Function
	
	<Browsable(true)>  _
	Public Sub Delete()
		' Removes the instance identified by the bound object's path.
		PrivateLateBoundObject.Delete
	End Sub
	
	''' <summary>
	''' Fetches the in-parameter object from the method's WMI signature, fills ConfirmationID,
	''' invokes the method on the bound instance and converts ReturnValue to UInt32. For embedded
	''' objects no call is made and 0 comes back, the same number a call itself might return.
	''' </summary>
	Public Function ActivateOffline(ByVal ConfirmationID As String) As UInt32
		If (isEmbedded = false) Then
			Dim inParams As ManagementBaseObject = Nothing
			inParams = PrivateLateBoundObject.GetMethodParameters("ActivateOffline")
			inParams("ConfirmationID") = ConfirmationID
			Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("ActivateOffline", inParams, Nothing)
			Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
		Else
			Return Convert.ToUInt32(0)
		End If
	End Function
	
	''' <summary>
	''' The method takes no arguments, so Nothing is passed as in-parameters instead of fetching a
	''' parameter object.
	''' </summary>
	Public Function ActivateOnline() As UInt32
		If (isEmbedded = false) Then
			Dim inParams As ManagementBaseObject = Nothing
			Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("ActivateOnline", inParams, Nothing)
			Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
		Else
			Return Convert.ToUInt32(0)
		End If
	End Function
	
	''' <summary>
	''' Results come back twice: the ID through the ByRef argument and the status as the return
	''' value; embedded objects get Nothing and 0.
	''' </summary>
	Public Function GetInstallationID(ByRef InstallationID As String) As UInt32
		If (isEmbedded = false) Then
			Dim inParams As ManagementBaseObject = Nothing
			Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("GetInstallationID", inParams, Nothing)
			InstallationID = Convert.ToString(outParams.Properties("InstallationID").Value)
			Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
		Else
			InstallationID = Nothing
			Return Convert.ToUInt32(0)
		End If
	End Function
	
	''' <summary>
	''' Enable goes into the in-parameters as the UInt32 given, with no range check here.
	''' </summary>
	Public Function SetNotification(ByVal Enable As UInt32) As UInt32
		If (isEmbedded = false) Then
			Dim inParams As ManagementBaseObject = Nothing
			inParams = PrivateLateBoundObject.GetMethodParameters("SetNotification")
			inParams("Enable") = Enable
			Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetNotification", inParams, Nothing)
			Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
		Else
			Return Convert.ToUInt32(0)
		End If
	End Function
	
	''' <summary>
	''' Same pattern with ProductKey; the key string is sent as given, with no local validation.
	''' </summary>
	Public Function SetProductKey(ByVal ProductKey As String) As UInt32
		If (isEmbedded = false) Then
			Dim inParams As ManagementBaseObject = Nothing
			inParams = PrivateLateBoundObject.GetMethodParameters("SetProductKey")
			inParams("ProductKey") = ProductKey
			Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetProductKey", inParams, Nothing)
			Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
		Else
			Return Convert.ToUInt32(0)
		End If
	End Function
	
	''' <summary>
	''' Read-only view of the double-underscore system properties of one WMI object;
	''' ExpandableObjectConverter shows it as an expandable node in property grids.
	''' </summary>
	<TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
	Public Class ManagementSystemProperties
		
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
				' Casts __DERIVATION to String() to list ancestor classes; CheckIfProperClass
				' reads the same property as a plain Array.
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
	
	''' <summary>
	''' Typed ICollection over a ManagementObjectCollection that converts items into
	''' WindowsProductActivation only when they are copied or enumerated.
	''' </summary>
	Public Class WindowsProductActivationCollection
		Implements ICollection
		
		Private ObjectCollection As ManagementObjectCollection
		
		Public Sub New(ByVal objCollection As ManagementObjectCollection)
			MyBase.New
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
		
		Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
			Get
				' Returns the wrapper itself, not the inner collection's sync object.
				Return Me
			End Get
		End Property
		
		''' <summary>
		''' Copies raw ManagementObjects first and then replaces each copied slot in place with a
		''' wrapper, so the target array must accept both types, for example Object().
		''' </summary>
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			Dim i As Integer = index
			ObjectCollection.CopyTo(array, index)
			' The loop covers only the slots just copied, starting at index. Every such slot
			' must hold an object of this class, or the wrapper constructor throws.
			Do While (i < (index + ObjectCollection.Count))
				array.SetValue(New WindowsProductActivation(CType(array.GetValue(i),ManagementObject)), i)
				i = (i + 1)
			Loop
		End Sub
		
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			Return New WindowsProductActivationEnumerator(ObjectCollection.GetEnumerator)
		End Function
		
		Public Class WindowsProductActivationEnumerator
			Implements System.Collections.IEnumerator
			
			Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New
				ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
				Get
					' Each read of Current builds a new wrapper, so two reads at the same position
					' return distinct objects over the same ManagementObject.
					Return New WindowsProductActivation(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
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
	
	''' <summary>
	''' Delegates all conversion to the converter of the base type given at construction; only
	''' ConvertTo adds behaviour of its own.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		Private baseConverter As TypeConverter
		
		''' <summary>
		''' When TypeConverterAttribute instantiates this converter, the designer passes the
		''' property's type, such as UInt32, so baseConverter is that type's default converter.
		''' </summary>
		Public Sub New(ByVal baseType As Type)
			MyBase.New
			baseConverter = TypeDescriptor.GetConverter(baseType)
		End Sub
		
		Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
			Return baseConverter.CanConvertFrom(context, srcType)
		End Function
		
		Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
			Return baseConverter.CanConvertTo(context, destinationType)
		End Function
		
		Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
			Return baseConverter.ConvertFrom(context, culture, value)
		End Function
		
		Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
			Return baseConverter.CreateInstance(context, dictionary)
		End Function
		
		Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return baseConverter.GetCreateInstanceSupported(context)
		End Function
		
		Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
			Return baseConverter.GetProperties(context, value, attributeVar)
		End Function
		
		Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return baseConverter.GetPropertiesSupported(context)
		End Function
		
		Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
			Return baseConverter.GetStandardValues(context)
		End Function
		
		Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesExclusive(context)
		End Function
		
		Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesSupported(context)
		End Function
		
		Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
			' When a designer context says the property should not be serialized, which the
			' ShouldSerialize methods report for WMI nulls, the display text is empty instead of
			' the 0 the getter returns. Without a context the value converts normally.
			If ((Not (context) Is Nothing)  _
						AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
				Return ""
			End If
			Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
End Class
