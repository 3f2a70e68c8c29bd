' Wraps one WMI Win32_SecuritySetting object from root\CimV2 as a designer component with typed
' read-only properties, each read from curObj. curObj is either a live ManagementObject, which can
' be saved, deleted and used to call WMI methods, or an embedded ManagementBaseObject, for which
' those operations do nothing or return Nothing. Constructors and the Path setter accept an object
' only when its __CLASS, or any entry in its __DERIVATION, matches the class name
' case-insensitively, so subclasses pass. The shared GetInstances overloads pick a scope in a
' fixed order: the argument, then StaticScope, then a new root\CimV2 scope. They return a
' collection that wraps each result lazily, while the nested converter and system-property classes
' serve property-grid display.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization


Public Class SecuritySetting
	Inherits System.ComponentModel.Component
	
	''' <summary>
	''' Gives the double-underscore system properties of whichever object the chosen constructor
	''' bound, live or embedded.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	
	'Private property to hold the WMI namespace in which the class resides.
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	'Private property to hold the name of WMI class which created this class.
	Private Shared CreatedClassName As String = "Win32_SecuritySetting"
	
	'Private member variable to hold the ManagementScope which is used by the various 
	'methods.
	Private Shared statMgmtScope As ManagementScope = Nothing
	
	''' <summary>
	''' Set only by the non-embedded constructors; for embedded wrappers it stays Nothing, and the
	''' members that check isEmbedded never touch it.
	''' </summary>
	Private PrivateLateBoundObject As ManagementObject
	
	Private AutoCommitProp As Boolean = True
	
	Private embeddedObj As ManagementBaseObject
	
	''' <summary>
	''' The single source for every property getter and for ManagementClassName; it points at either
	''' PrivateLateBoundObject or embeddedObj.
	''' </summary>
	Private curObj As ManagementBaseObject
	
	''' <summary>
	''' Selects the embedded branch in Scope, Path, CommitObject and the two descriptor methods.
	''' </summary>
	Private isEmbedded As Boolean = False
	
	''' <summary>
	''' With no path, the class check is skipped and an unbound ManagementObject is created.
	''' </summary>
	Public Sub New()
		Me.New(Nothing, Nothing, Nothing)
	End Sub
	
	Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		Me.New(Nothing, path, getOptions)
	End Sub
	
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
		Me.New(mgmtScope, path, Nothing)
	End Sub
	
	Public Sub New(ByVal path As ManagementPath)
		Me.New(Nothing, path, Nothing)
	End Sub
	
	''' <summary>
	''' The class check runs before any field is set. ManagementClassName then still falls back to
	''' CreatedClassName because curObj is Nothing, so the path is always compared with
	''' Win32_SecuritySetting here.
	''' </summary>
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		MyBase.New()
		If (path IsNot Nothing) Then
			If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
				Throw New ArgumentException("Class name does not match.")
			End If
		End If
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub
	
	''' <summary>
	''' Chosen by overload resolution for live objects, including those yielded by
	''' SecuritySettingCollection and ManagementClass.CreateInstance. A mismatched object throws
	''' before anything is bound.
	''' </summary>
	Public Sub New(ByVal theObject As ManagementObject)
		MyBase.New()
		If CheckIfProperClass(theObject) = True Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	''' <summary>
	''' Used for embedded objects such as method output values. No scope or path exists, so Scope
	''' and Path read as Nothing, and commits and descriptor calls do no WMI work.
	''' </summary>
	Public Sub New(ByVal theObject As ManagementBaseObject)
		MyBase.New()
		If CheckIfProperClass(theObject) = True Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = True
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	<Browsable(true), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property OriginatingNamespace() As String
		Get
			Return "root\CimV2"
		End Get
	End Property
	
	<Browsable(true), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property ManagementClassName() As String
		Get
			' Starts from the fixed class name and switches to the bound object's __CLASS when it
			' has a class path, so after construction the checks compare against the actual class,
			' possibly a subclass. A Nothing or empty __CLASS falls back to the fixed name.
			Dim strRet As String = CreatedClassName
			If curObj IsNot Nothing Then
				If curObj.ClassPath IsNot Nothing Then
					strRet = CStr(curObj("__CLASS"))
					If (strRet Is Nothing) OrElse (strRet = String.Empty) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property
	
	<Browsable(true), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property
	
	<Browsable(false), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property
	
	<Browsable(true), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property Scope() As ManagementScope
		Get
			' Embedded objects have no scope, so the getter yields Nothing and the setter silently
			' ignores the value.
			If isEmbedded = False Then
				Return PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set
			If isEmbedded = False Then
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	<Browsable(false), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
	<Browsable(true)> Public Property Path() As ManagementPath
		Get
			If isEmbedded = False Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			' The check passes Nothing for scope and options, so when the class name alone does
			' not match, the fallback lookup uses a default scope, not this object's scope.
			' Embedded wrappers ignore the assignment.
			If isEmbedded = False Then
				If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
					Throw New ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	''' <summary>
	''' Shared by every instance and by the static GetInstances and CreateInstance methods; setting
	''' it changes the default scope for all later static calls.
	''' </summary>
	<Browsable(true), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Shared Property StaticScope() As ManagementScope
		Get
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property
	
	<Browsable(true), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Description("A short textual description (one-line string) of the CIM_Setting object.")> Public ReadOnly Property Caption() As String
		Get
			Return CStr(curObj("Caption"))
		End Get
	End Property
	
	<Browsable(false), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsControlFlagsNull() As Boolean
		Get
			' Read by ShouldSerializeControlFlags, which lets the property grid tell a missing
			' value from a real zero.
			If curObj("ControlFlags") Is Nothing Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)), _
	 Browsable(true), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Description("Inheritance-related flags.  See SECURITY_DESCRIPTOR_CONTROL")> Public ReadOnly Property ControlFlags() As UInteger
		Get
			' A null value reads as 0 here, so 0 alone does not show whether the flag word is set;
			' check IsControlFlagsNull. DirectCast needs the stored value to be boxed exactly as
			' UInteger.
			If curObj("ControlFlags") Is Nothing Then
				Return Convert.ToUInt32(0)
			Else
				Return DirectCast(curObj("ControlFlags"), UInteger)
			End If
		End Get
	End Property
	
	<Browsable(true), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Description("A textual description of the CIM_Setting object.")> Public ReadOnly Property Description() As String
		Get
			Return CStr(curObj("Description"))
		End Get
	End Property
	
	<Browsable(true), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Description("The identifier by which the CIM_Setting object is known.")> Public ReadOnly Property SettingID() As String
		Get
			Return CStr(curObj("SettingID"))
		End Get
	End Property
	
	''' <summary>
	''' Fast path: a path whose class name matches needs no WMI access. Otherwise a ManagementObject
	''' is built from the scope, path and options so that its __CLASS and __DERIVATION can be read,
	''' which can mean a round trip to WMI.
	''' </summary>
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		If (path IsNot Nothing) Then
			If (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
				Return true
			End If
		End If
		Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
	End Function
	
	Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
		' Exact class first, then any ancestor. For example, an object whose __DERIVATION lists
		' Win32_SecuritySetting among its parents is accepted even though its own __CLASS differs.
		If ((Not (theObj) Is Nothing) AndAlso (String.Compare(CStr(theObj("__CLASS")),Me.ManagementClassName,True,CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			Dim parents As Array = CType(theObj("__DERIVATION"),Array)
			If (parents IsNot Nothing) Then
				Dim count As Integer = 0
				For count = 0 To (parents.Length) - 1
					If (String.Compare(CStr(parents.GetValue(count)),Me.ManagementClassName,True,CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
				Next
			End If
		End If
		Return false
	End Function
	
	''' <summary>
	''' Found by name through the ComponentModel ShouldSerialize&lt;Property&gt; convention;
	''' PropertyDescriptor.ShouldSerializeValue calls it, and WMIValueTypeConverter relies on that
	''' result.
	''' </summary>
	Private Function ShouldSerializeControlFlags() As Boolean
		If (Not (Me.IsControlFlagsNull)) Then
			Return true
		Else
			Return false
		End If
	End Function
	
	''' <summary>
	''' Writes pending changes with Put on live objects only; AutoCommit is not consulted here.
	''' </summary>
	<Browsable(true)> Public Sub CommitObject()
		If (isEmbedded = false) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	Private Shared Function ConstructPath() As String
		Return "root\CimV2:Win32_SecuritySetting"
	End Function
	
	Public Shared Function GetInstances() As SecuritySettingCollection
		Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String) As SecuritySettingCollection
		Return GetInstances(Nothing, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal selectedProperties() As String) As SecuritySettingCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SecuritySettingCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	''' <summary>
	''' A caller-supplied EnumerationOptions is used as given. Only the default one sets
	''' EnsureLocatable, so returned objects carry location data that later Put, Delete or method
	''' calls can use.
	''' </summary>
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As SecuritySettingCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As ManagementPath = New ManagementPath
		pathObj.ClassName = "Win32_SecuritySetting"
		pathObj.NamespacePath = "root\CimV2"
		Dim clsObject As ManagementClass = New ManagementClass(mgmtScope,pathObj,Nothing)
		If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions
			enumOptions.EnsureLocatable = true
		End If
		Return New SecuritySettingCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As SecuritySettingCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As SecuritySettingCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	''' <summary>
	''' condition becomes the WQL WHERE text and selectedProperties the column list; Nothing for
	''' either means no filter or all properties. Properties left out of the selection read as
	''' Nothing, or as 0 for ControlFlags, on the wrappers.
	''' </summary>
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SecuritySettingCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope,New SelectQuery("Win32_SecuritySetting",condition,selectedProperties))
		Dim enumOptions As EnumerationOptions = New EnumerationOptions
		enumOptions.EnsureLocatable = true
		ObjectSearcher.Options = enumOptions
		Return New SecuritySettingCollection(ObjectSearcher.Get)
	End Function
	
	''' <summary>
	''' Spawns a new, unsaved instance from the class definition. Nothing reaches WMI until
	''' CommitObject calls Put. The relative class path takes its namespace from the chosen scope.
	''' </summary>
	<Browsable(true)> Public Shared Function CreateInstance() As SecuritySetting
		Dim mgmtScope As ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope,mgmtPath,Nothing)
		Return New SecuritySetting(tmpMgmtClass.CreateInstance())
	End Function
	
	''' <summary>
	''' Acts directly on the late-bound object.
	''' </summary>
	<Browsable(true)> Public Sub Delete()
		PrivateLateBoundObject.Delete
	End Sub
	
	''' <summary>
	''' The WMI method takes no inputs, so Nothing is passed as the input parameters.
	''' EnablePrivileges is saved, forced on for the call and then restored. The result is the
	''' method's ReturnValue; an embedded wrapper returns 0 and a Nothing descriptor without calling
	''' WMI, so 0 alone does not prove the call ran.
	''' </summary>
	Public Function GetSecurityDescriptor(ByRef Descriptor As System.Management.ManagementBaseObject) As UInteger
		If (isEmbedded = false) Then
			Dim inParams As ManagementBaseObject = Nothing
			Dim curEnablePrivileges As Boolean = PrivateLateBoundObject.Scope.Options.EnablePrivileges
			PrivateLateBoundObject.Scope.Options.EnablePrivileges = true
			Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("GetSecurityDescriptor", inParams, Nothing)
			Descriptor = CType(outParams.Properties("Descriptor").Value,ManagementBaseObject)
			PrivateLateBoundObject.Scope.Options.EnablePrivileges = curEnablePrivileges
			Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
		Else
			Descriptor = Nothing
			Return Convert.ToUInt32(0)
		End If
	End Function
	
	''' <summary>
	''' Input parameters come from the method definition through GetMethodParameters and are filled
	''' with the descriptor. Privileges are handled as in GetSecurityDescriptor, and embedded
	''' wrappers return 0 without calling WMI.
	''' </summary>
	Public Function SetSecurityDescriptor(ByVal Descriptor As System.Management.ManagementBaseObject) As UInteger
		If (isEmbedded = false) Then
			Dim inParams As ManagementBaseObject = Nothing
			Dim curEnablePrivileges As Boolean = PrivateLateBoundObject.Scope.Options.EnablePrivileges
			PrivateLateBoundObject.Scope.Options.EnablePrivileges = true
			inParams = PrivateLateBoundObject.GetMethodParameters("SetSecurityDescriptor")
			inParams("Descriptor") = Descriptor
			Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetSecurityDescriptor", inParams, Nothing)
			PrivateLateBoundObject.Scope.Options.EnablePrivileges = curEnablePrivileges
			Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
		Else
			Return Convert.ToUInt32(0)
		End If
	End Function
	
	''' <summary>
	''' Holds the raw WMI results and wraps each item only when it is reached, so every enumeration
	''' or CopyTo creates new SecuritySetting objects.
	''' </summary>
	Public Class SecuritySettingCollection
		Implements ICollection
		
		Private ObjectCollection As ManagementObjectCollection
		
		Public Sub New(ByVal objCollection As ManagementObjectCollection)
			MyBase.New()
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
				' Returns the wrapper itself, not the inner collection's sync root.
				Return Me
			End Get
		End Property
		
		''' <summary>
		''' Works in two passes: first the raw ManagementObjects are copied, then each slot is
		''' replaced in place by its wrapper. The target array must therefore accept both types.
		''' Example: with index 2 and three results, slots 2, 3 and 4 are copied and then rewrapped.
		''' </summary>
		Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			ObjectCollection.CopyTo(array, index)
			Dim i As Integer = index
			Do While (i < index + ObjectCollection.Count)
				array.SetValue(New SecuritySetting(CType(array.GetValue(i),ManagementObject)), i)
				i = (i + 1)
			Loop
		End Sub
		
		Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			Return New SecuritySettingEnumerator(ObjectCollection.GetEnumerator)
		End Function
		
		Public Class SecuritySettingEnumerator
			Implements IEnumerator
			
			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New()
				ObjectEnumerator = objEnum
			End Sub
			
			''' <summary>
			''' Each read builds a new wrapper and repeats the class check, so two reads of Current
			''' return distinct objects over the same ManagementObject.
			''' </summary>
			Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
				Get
					Return New SecuritySetting(CType(ObjectEnumerator.Current,ManagementObject))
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
	''' Delegates every operation to the default converter for the property's type, which the
	''' constructor receives. Only ConvertTo differs: it renders blank when the property reports
	''' that no value should be serialized.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		Private baseConverter As TypeConverter
		
		Public Sub New(ByVal baseType As Type)
			MyBase.New()
			Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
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
		
		Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
			Return baseConverter.GetStandardValues(context)
		End Function
		
		Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesExclusive(context)
		End Function
		
		Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesSupported(context)
		End Function
		
		Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
			' Example: ControlFlags is null, so IsControlFlagsNull is true and
			' ShouldSerializeControlFlags is false; ShouldSerializeValue then returns false, and
			' the grid shows "" rather than the 0 the getter returns.
			If ((Not (context) Is Nothing) AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
				Return ""
			End If
			Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	''' <summary>
	''' Read-only views of WMI system properties on the object given to the constructor.
	''' ExpandableObjectConverter lets a property grid expand them under SystemProperties.
	''' </summary>
	<TypeConverter(GetType(ExpandableObjectConverter))> Public Class ManagementSystemProperties
		
		Private PrivateLateBoundObject As ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As ManagementBaseObject)
			MyBase.New
			PrivateLateBoundObject = ManagedObject
		End Sub
		
		<Browsable(true)> Public ReadOnly Property GENUS() As Integer
			Get
				' In Visual Basic, CType of a Nothing value to Integer gives 0, so a missing
				' __GENUS reads as 0; the same holds for PROPERTY_COUNT.
				Return CType(PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property
		
		<Browsable(true)> Public ReadOnly Property [CLASS]() As String
			Get
				Return CType(PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		<Browsable(true)> Public ReadOnly Property SUPERCLASS() As String
			Get
				Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		<Browsable(true)> Public ReadOnly Property DYNASTY() As String
			Get
				Return CType(PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		<Browsable(true)> Public ReadOnly Property RELPATH() As String
			Get
				Return CType(PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		<Browsable(true)> Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		<Browsable(true)> Public ReadOnly Property DERIVATION() As String()
			Get
				' The cast succeeds only when the stored value is a string array; a Nothing value
				' yields Nothing.
				Return CType(PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property
		
		<Browsable(true)> Public ReadOnly Property SERVER() As String
			Get
				Return CType(PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property
		
		<Browsable(true)> Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property
		
		<Browsable(true)> Public ReadOnly Property PATH() As String
			Get
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
End Class
