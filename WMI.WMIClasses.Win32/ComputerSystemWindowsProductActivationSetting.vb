' Wraps one instance of the WMI association class
' Win32_ComputerSystemWindowsProductActivationSetting in root\CimV2 as a designer-visible
' component, exposing its two reference keys, Element and Setting, as ManagementPath values and
' its WMI system properties through a nested wrapper. Constructors either bind to a live
' ManagementObject found by a path, which may be built from the two keys, or wrap an embedded
' ManagementBaseObject; in both cases curObj is the object every property getter reads. The shared
' GetInstances overloads enumerate or query instances and return a collection whose enumerator and
' CopyTo wrap each raw object in this class. A shared StaticScope, when set, replaces the default
' local root\CimV2 scope in GetInstances and CreateInstance. Edits reach WMI through CommitObject,
' which calls Put on non-embedded objects, and Delete removes the bound instance.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization


   
Public Class ComputerSystemWindowsProductActivationSetting
	Inherits System.ComponentModel.Component
	
	''' <summary>
	''' Live object used when the wrapper was built from a path or a ManagementObject; Scope, Path,
	''' CommitObject and Delete act on it.
	''' </summary>
	Private PrivateLateBoundObject As System.Management.ManagementObject
	
	Private AutoCommitProp As Boolean = True
	
	''' <summary>
	''' Set only by the ManagementBaseObject constructor, which wraps an embedded object that has no
	''' scope or path of its own.
	''' </summary>
	Private embeddedObj As System.Management.ManagementBaseObject
	
	''' <summary>
	''' Whichever of the two objects above is active; ManagementClassName, LateBoundObject, Element
	''' and Setting all read from it.
	''' </summary>
	Private curObj As System.Management.ManagementBaseObject
	
	''' <summary>
	''' True only for wrappers made from a ManagementBaseObject; when true, Scope and Path read as
	''' Nothing, their setters do nothing, and CommitObject does not write.
	''' </summary>
	Private isEmbedded As Boolean = False
	
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	Private Shared CreatedClassName As String = "Win32_ComputerSystemWindowsProductActivationSetting"
	
	''' <summary>
	''' Shared by all instances; when Nothing, each static method builds a fresh scope on root\CimV2
	''' instead.
	''' </summary>
	Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
	
	Private PrivateSystemProperties As ManagementSystemProperties
	
	Public Sub New()
		' With every argument Nothing, the class check is skipped and the wrapper holds a
		' ManagementObject with no path yet.
		Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath)
		' The two keys are escaped and joined into a full object path by ConstructPath before
		' binding.
		Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath)
		Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, System.Management.ObjectGetOptions))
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
		' The check runs before curObj is assigned, so ManagementClassName falls back to the
		' built-in class name here; a path naming another class is then confirmed or rejected by
		' fetching the object and reading its __CLASS and __DERIVATION.
		If ((Not (path) Is Nothing)  _
					AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
			Throw New System.ArgumentException("Class name does not match.")
		End If
		' Scope and options may be Nothing; they are passed through to ManagementObject unchanged.
		PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub
	
	''' <summary>
	''' The ManagementObject overload is chosen over the ManagementBaseObject one whenever the
	''' argument's static type is ManagementObject, so such wrappers are never marked embedded.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementObject)
		MyBase.New
		If CheckIfProperClass(theObject) = True Then
			Me.PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
		MyBase.New
		If CheckIfProperClass(theObject) = True Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			Me.isEmbedded = true
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	<Browsable(true)>  _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			Return "root\CimV2"
		End Get
	End Property
	
	<Browsable(true)>  _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Starts from the built-in class name and switches to the object's own __CLASS when
			' one is present, so a wrapper around a derived class reports the derived name.
			Dim strRet As String
			strRet = CreatedClassName
			If ((Not (curObj) Is Nothing)  _
						AndAlso (Not (curObj.ClassPath) Is Nothing)) Then
				strRet = CStr(curObj("__CLASS"))
				' An unbound object with an empty or missing __CLASS keeps the built-in name.
				If ((strRet Is Nothing)  _
							OrElse (strRet = String.Empty)) Then
					strRet = CreatedClassName
				End If
			End If
			Return strRet
		End Get
	End Property
	
	<Browsable(true)>  _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)>  _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property
	
	<Browsable(false)>  _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)>  _
	Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property
	
	<Browsable(true)>  _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)>  _
	Public Property Scope() As System.Management.ManagementScope
		Get
			' Embedded objects have no scope, so Nothing is returned rather than touching the
			' unset live object.
			If (isEmbedded = false) Then
				Return Me.PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set
			If (isEmbedded = false) Then
				Me.PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	<Browsable(false)>  _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)>  _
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
				Return Me.PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			If (isEmbedded = false) Then
				' Here curObj is already set, so the new path is compared with the current
				' object's actual class name rather than the built-in one.
				If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
					Throw New System.ArgumentException("Class name does not match.")
				End If
				Me.PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	<Browsable(true)>  _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)>  _
	Public Shared Property StaticScope() As System.Management.ManagementScope
		Get
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property
	
	<Browsable(true)>  _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)>  _
	<Description("The Element reference represents the role of the CIM_ManagedSystemElement object"& _ 
		" of the CIM_ElementSetting association. Role: The associated managed sys"& _ 
		"tem element provides the element that implements the element setting.")>  _
	Public ReadOnly Property Element() As System.Management.ManagementPath
		Get
			' Reference properties come back from WMI as object path strings; each read builds a
			' new ManagementPath, and a null reference gives Nothing.
			If (Not (curObj("Element")) Is Nothing) Then
				Return New System.Management.ManagementPath(curObj("Element").ToString)
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	<Browsable(true)>  _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)>  _
	<Description("The CIM_Setting reference represents the role of the CIM_Setting object of the "& _ 
		"CIM_ElementSetting association. Role: The associated setting provides th"& _ 
		"e setting that implements the element setting.")>  _
	Public ReadOnly Property Setting() As System.Management.ManagementPath
		Get
			' Same conversion as Element, applied to the Setting reference.
			If (Not (curObj("Setting")) Is Nothing) Then
				Return New System.Management.ManagementPath(curObj("Setting").ToString)
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	Private Overloads Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
		' A fast path that trusts the class name in the path, compared case-insensitively with the
		' invariant culture, so "win32_computersystemwindowsproductactivationsetting" also passes
		' without contacting WMI.
		If ((Not (path) Is Nothing)  _
					AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' When the path names a different class, the object is fetched so that a subclass can
			' still be accepted through its derivation list.
			Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	Private Overloads Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
		If ((Not (theObj) Is Nothing)  _
					AndAlso (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' __DERIVATION lists the ancestor classes of the object's class; a subclass passes if
			' the expected class name appears anywhere in it. For example, a class derived
			' directly from this one has it as element 0.
			Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
			If (Not (parentClasses) Is Nothing) Then
				Dim i As Integer = 0
				i = 0
				Do While (i < parentClasses.Length)
					If (String.Compare(CStr(parentClasses.GetValue(i)), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
					i = (i + 1)
				Loop
			End If
		End If
		Return false
	End Function
	
	<Browsable(true)>  _
	Public Sub CommitObject()
		If (isEmbedded = false) Then
			Me.PrivateLateBoundObject.Put
		End If
	End Sub
	
	''' <summary>
	''' Both keys must be non-null, because ToString is called on each of them.
	''' </summary>
	Private Shared Function ConstructPath(ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath) As String
		Dim strPath As String
		strPath = "root\CimV2:Win32_ComputerSystemWindowsProductActivationSetting"
		' Each key value is quoted, with backslashes and quotes escaped. For example, keys "A"
		' and "B" give
		' `root\CimV2:Win32_ComputerSystemWindowsProductActivationSetting.Element="A",Setting="B"`.
		strPath = (strPath + (".Element=""" + keyElement.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
		strPath = (strPath + (",Setting=""" + keySetting.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
		Return strPath
	End Function
	
	Public Shared Function GetInstances() As ComputerSystemWindowsProductActivationSettingCollection
		' The CType casts select the scope-and-EnumerationOptions overload, which enumerates every
		' instance of the class without building a query.
		Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String) As ComputerSystemWindowsProductActivationSettingCollection
		' Nothing for the scope means StaticScope, or a new root\CimV2 scope, is used; Nothing for
		' the properties selects all of them.
		Return GetInstances(Nothing, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal selectedProperties As String()) As ComputerSystemWindowsProductActivationSettingCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As ComputerSystemWindowsProductActivationSettingCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	''' <summary>
	''' Resolution order for the scope: the argument, then StaticScope, then a new scope on
	''' root\CimV2.
	''' </summary>
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As ComputerSystemWindowsProductActivationSettingCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
		pathObj.ClassName = "Win32_ComputerSystemWindowsProductActivationSetting"
		pathObj.NamespacePath = "root\CimV2"
		Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
		' Only default options get EnsureLocatable set to true, which makes the returned objects
		' carry paths; caller-supplied options are used exactly as given.
		If (enumOptions Is Nothing) Then
			enumOptions = New System.Management.EnumerationOptions
			enumOptions.EnsureLocatable = true
		End If
		' The raw collection is wrapped without being copied, and each item is wrapped only when
		' it is read.
		Return New ComputerSystemWindowsProductActivationSettingCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As ComputerSystemWindowsProductActivationSettingCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties As String()) As ComputerSystemWindowsProductActivationSettingCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	''' <summary>
	''' SelectQuery builds a WQL SELECT on the class; a null condition adds no WHERE clause and a
	''' null property list selects every property, so GetInstances(Nothing, Nothing, Nothing)
	''' returns all instances with all properties.
	''' </summary>
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As ComputerSystemWindowsProductActivationSettingCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_ComputerSystemWindowsProductActivationSetting", condition, selectedProperties))
		Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
		' Unlike the enumeration overload, options here are always fresh, with EnsureLocatable set
		' to true.
		enumOptions.EnsureLocatable = true
		ObjectSearcher.Options = enumOptions
		Return New ComputerSystemWindowsProductActivationSettingCollection(ObjectSearcher.Get)
	End Function
	
	<Browsable(true)>  _
	Public Shared Function CreateInstance() As ComputerSystemWindowsProductActivationSetting
		Dim mgmtScope As System.Management.ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New System.Management.ManagementScope
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
		' CreateInstance returns a ManagementObject, so this wrapper is non-embedded and
		' CommitObject will write it.
		Return New ComputerSystemWindowsProductActivationSetting(tmpMgmtClass.CreateInstance)
	End Function
	
	<Browsable(true)>  _
	Public Sub Delete()
		Me.PrivateLateBoundObject.Delete
	End Sub
	
	''' <summary>
	''' A read-only view over a ManagementObjectCollection that exposes each item as a wrapper of
	''' the outer class instead of a raw ManagementObject.
	''' </summary>
	Public Class ComputerSystemWindowsProductActivationSettingCollection
		Implements System.Collections.ICollection
		
		Private ObjectCollection As System.Management.ManagementObjectCollection
		
		Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
			Me.ObjectCollection = objCollection
		End Sub
		
		Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
			Get
				Return Me.ObjectCollection.Count
			End Get
		End Property
		
		Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
			Get
				Return Me.ObjectCollection.IsSynchronized
			End Get
		End Property
		
		Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
			Get
				' The wrapper itself serves as the lock object; the inner collection's SyncRoot is
				' not used.
				Return Me
			End Get
		End Property
		
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			' First copies the raw ManagementObjects into the array, then replaces each slot in
			' place with a wrapper, so the array's element type must accept both, such as
			' Object(). For example, with index 2 and a count of 3, slots 2, 3 and 4 end up
			' holding wrappers.
			Me.ObjectCollection.CopyTo(array, index)
			Dim i As Integer = index
			Do While (i < (index + Me.ObjectCollection.Count))
				array.SetValue(New ComputerSystemWindowsProductActivationSetting(CType(array.GetValue(i),System.Management.ManagementObject)), i)
				i = (i + 1)
			Loop
		End Sub
		
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			' Moving and resetting go to the inner enumerator; only Current is changed.
			Return New ComputerSystemWindowsProductActivationSettingEnumerator(Me.ObjectCollection.GetEnumerator)
		End Function
		
		Public Class ComputerSystemWindowsProductActivationSettingEnumerator
			Implements System.Collections.IEnumerator
			
			Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
				Me.ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
				Get
					' Builds a new wrapper on each read, so two reads at the same position give
					' two distinct wrappers around the same ManagementObject.
					Return New ComputerSystemWindowsProductActivationSetting(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
				End Get
			End Property
			
			Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
				Return Me.ObjectEnumerator.MoveNext
			End Function
			
			Public Sub Reset() Implements System.Collections.IEnumerator.Reset
				Me.ObjectEnumerator.Reset
			End Sub
		End Class
	End Class
	
	''' <summary>
	''' A TypeConverter that forwards every call to the default converter for the type passed in,
	''' changing only ConvertTo.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits System.ComponentModel.TypeConverter
		
		Private baseConverter As System.ComponentModel.TypeConverter
		
		Public Sub New(ByVal baseType As System.Type)
			' The converter is resolved once, when the wrapper is constructed.
			baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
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
			If (Not (context) Is Nothing) Then
				' When the property descriptor reports that the value should not be serialized,
				' for example because it was never set, ConvertTo shows an empty string instead of
				' the value.
				If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
					Return ""
				End If
			End If
			Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	<TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
	Public Class ManagementSystemProperties
		
		Private PrivateLateBoundObject As System.Management.ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
			MyBase.New
			' Keeps the object itself, so each getter reads the current value from it and nothing
			' is cached.
			Me.PrivateLateBoundObject = ManagedObject
		End Sub
		
		<Browsable(true)>  _
		Public ReadOnly Property [GENUS]() As Integer
			Get
				' With Option Strict Off, a null __GENUS converts to 0; the string getters below
				' return Nothing for null values.
				Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property [CLASS]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property [SUPERCLASS]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property [DYNASTY]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property [RELPATH]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property [PROPERTY_COUNT]() As Integer
			Get
				Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property [DERIVATION]() As String()
			Get
				' The cast needs __DERIVATION to be a string array or null; a null value gives
				' Nothing.
				Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property [SERVER]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property [PATH]() As String
			Get
				' Holds the full path, including the server and namespace, while __RELPATH holds
				' only the class and keys.
				Return CType(Me.PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
End Class
