' Wraps instances of the WMI class Win32_SecuritySettingOfObject in the root\CimV2 namespace as a
' Component with typed, designer-visible properties. A wrapper holds either a live
' ManagementObject, which can be rebound, committed or deleted, or an embedded
' ManagementBaseObject, for which Scope and Path return Nothing and commits are skipped. curObj
' points at whichever object is in use, and the Element and Setting properties read from it by
' name. The constructors that receive an object or path check its class against __CLASS or the
' __DERIVATION ancestor list, and throw ArgumentException on a mismatch. The shared GetInstances
' overloads choose a scope (the argument, then StaticScope, then a new root\CimV2 scope), run the
' query, and return a collection that wraps each ManagementObject only when it is copied out or
' enumerated.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Management

Public Class SecuritySettingOfObject
	Inherits Component
	''' <summary>
	''' Represents WMI system properties that each WMI instance contains.
	''' Each instance of the wrapper class will embed an instance of this class
	''' Call GetInstances() or InstanceEnumerator to get a collection of wrapper objects
	''' </summary>
	<TypeConverter(GetType(ExpandableObjectConverter))> Public Class ManagementSystemProperties
		''' <summary>
		''' The object whose system properties are exposed; every getter indexes it by a
		''' "__"-prefixed name at the moment of the call, so results follow the object's current
		''' contents.
		''' </summary>
		Private PrivateLateBoundObject As ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As ManagementBaseObject)
			MyBase.New
			PrivateLateBoundObject = ManagedObject
		End Sub
		
		<Browsable(True)>  _
		Public ReadOnly Property [GENUS]() As Integer
			Get
				' If the value is Nothing, VB's CType to Integer yields 0 rather than throwing.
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
		Public ReadOnly Property [SUPERCLASS]() As String
			Get
				Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		<Browsable(True)>  _
		Public ReadOnly Property [DYNASTY]() As String
			Get
				Return CType(PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		<Browsable(True)>  _
		Public ReadOnly Property [RELPATH]() As String
			Get
				Return CType(PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		<Browsable(True)>  _
		Public ReadOnly Property [PROPERTY_COUNT]() As Integer
			Get
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		<Browsable(True)>  _
		Public ReadOnly Property [DERIVATION]() As String()
			Get
				' The ancestor class names of the object; CheckIfProperClass scans this same array
				' to accept derived classes.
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
		Public ReadOnly Property [PATH]() As String
			Get
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
	
	''' <summary>
	''' Strongly-typed collection of WMI instances
	''' Call GetInstances() or InstanceEnumerator to get the collection
	''' </summary>
	Public Class SecuritySettingOfObjectCollection
		Implements ICollection
		
		''' <summary>
		''' Holds raw ManagementObject items; wrapping into SecuritySettingOfObject happens later,
		''' in CopyTo and in the enumerator.
		''' </summary>
		Private ObjectCollection As ManagementObjectCollection
		
		Public Sub New(ByVal objCollection As ManagementObjectCollection)
			MyBase.New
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
				' Returns this wrapper rather than the inner collection's own SyncRoot, so locking
				' it does not lock that object.
				Return Me
			End Get
		End Property
		
		''' <summary>
		''' The raw objects are copied in first, then every copied slot of the array is overwritten with a
		''' wrapper around the object it held, so callers receive SecuritySettingOfObject items
		''' rather than ManagementObject items.
		''' </summary>
		Public Sub CopyTo(ByVal [array] As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
			' The target array must accept both ManagementObject and SecuritySettingOfObject
			' values, e.g. Object(), because each slot is written twice.
			ObjectCollection.CopyTo([array], index)
			Dim i As Integer = index
			' Example: with index 2 and Count 3, slots 2, 3 and 4 are replaced and slots 0 and 1
			' stay untouched; each wrapper constructor re-runs the class check and may throw.
			Do While (i < (index + ObjectCollection.Count))
				[array].SetValue(New SecuritySettingOfObject(CType([array].GetValue(i),System.Management.ManagementObject)), i)
				i = (i + 1)
			Loop
		End Sub
		
		Public Function GetEnumerator() As IEnumerator Implements ICollection.GetEnumerator
			' Each call starts a fresh pass over the inner collection.
			Return New SecuritySettingOfObjectEnumerator(ObjectCollection.GetEnumerator)
		End Function
		
		''' <summary>
		''' Represent a strongly-typed collection of SecuritySettingOfObject wrapper class
		''' </summary>
		Public Class SecuritySettingOfObjectEnumerator
			Implements IEnumerator
			
			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New
				ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
				    ' A new wrapper is built on every read of Current, so two reads at the same
				    ' position give distinct wrappers over the same ManagementObject.
				    Return New SecuritySettingOfObject(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
				End Get
			End Property
			
			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				Return ObjectEnumerator.MoveNext()
			End Function
			
			Public Sub Reset() Implements IEnumerator.Reset
				ObjectEnumerator.Reset
			End Sub
		End Class
	End Class
	
	''' <summary>
	''' TypeConverter to handle null values for ValueType properties
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		''' <summary>
		''' Converter for the wrapped value type, found through TypeDescriptor; every member except
		''' ConvertTo simply forwards to it.
		''' </summary>
		Private baseConverter As TypeConverter
		
		Public Sub New(ByVal baseType As System.Type)
			MyBase.New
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
		
		Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext,ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
			' When a property grid supplies a context and the descriptor says the value should not
			' be serialized, an empty string is shown instead of a converted value, which is how
			' null value-type properties appear blank. This relies on context.PropertyDescriptor
			' being set whenever context is.
			If (Not (context) Is Nothing) Then
			   If (Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance)) Then
					Return ""
				End If
			End If
			Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	Private PrivateSystemProperties As ManagementSystemProperties
	
	''' <summary>
	''' Set only by the path-based and ManagementObject constructors; Scope, Path, CommitObject and
	''' Delete act on it.
	''' </summary>
	Private PrivateLateBoundObject As ManagementObject
	
	Private AutoCommitProp As Boolean = true
	
	''' <summary>
	''' Set only by the ManagementBaseObject constructor, together with isEmbedded.
	''' </summary>
	Private embeddedObj As ManagementBaseObject
	
	''' <summary>
	''' The object every property read uses; it points at either the late-bound or the embedded
	''' object.
	''' </summary>
	Private curObj As ManagementBaseObject
	
	Private isEmbedded As Boolean = false
	
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	Private Shared CreatedClassName As String = "Win32_SecuritySettingOfObject"
	
	''' <summary>
	''' Shared by every instance; used by GetInstances and CreateInstance whenever no scope is
	''' passed in.
	''' </summary>
	Private Shared statMgmtScope As ManagementScope = Nothing
	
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
	''' The class check runs only when a path is given; with a Nothing path the ManagementObject is
	''' created unbound. While the check runs, curObj is still Nothing, so ManagementClassName
	''' compares against the constant class name.
	''' </summary>
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		MyBase.New
		If (Not (path) Is Nothing) Then
			If (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
				Throw New ArgumentException("Class name does not match.")
			End If
		End If
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub
	
	''' <summary>
	''' ManagementObject derives from ManagementBaseObject, so a ManagementObject argument selects
	''' this overload and yields a non-embedded wrapper.
	''' </summary>
	Public Sub New(ByVal theObject As ManagementObject)
		MyBase.New
		If (CheckIfProperClass(theObject) = true) Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	Public Sub New(ByVal theObject As ManagementBaseObject)
		MyBase.New
		If (CheckIfProperClass(theObject) = true) Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			' Marks the wrapper as embedded, so Scope and Path return Nothing, the Scope and Path
			' setters do nothing, and CommitObject skips Put.
			isEmbedded = true
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	<Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			Return "root\CimV2"
		End Get
	End Property
	
	<Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Prefers the wrapped object's own __CLASS, so an instance of a derived class reports
			' that class. It falls back to the constant when there is no object, no class path, or
			' an empty __CLASS.
			Dim strRet As String = CreatedClassName
			If (Not (curObj) Is Nothing) Then
				if (Not (curObj.ClassPath) Is Nothing) Then
					strRet = CType(curObj("__CLASS"),String)
					If ((strRet Is Nothing) _
								OrElse (strRet = String.Empty)) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property
	
	<Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property
	
	<Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property
	
	<Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() As ManagementScope
		Get
			if (isEmbedded = false) then
				' An embedded object has no scope of its own, so Nothing is returned for it.
				Return PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set
			if (isEmbedded = false) then
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	<Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
	<Browsable(true)>  _
	Public Property Path() As ManagementPath
		Get
			if (isEmbedded = false) then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			if (isEmbedded = false) then
				' The new path must name this class, or resolve to an object whose __CLASS or
				' __DERIVATION contains the name reported by ManagementClassName.
				if (CheckIfProperClass(Nothing, value, Nothing) <> true) then
					Throw New ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	<Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() As ManagementScope
		Get
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property
	
	<Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The object with security settings")>  _
	Public ReadOnly Property Element() As ManagementPath
		Get
			' Element is a reference held as a path string; each read builds a new ManagementPath,
			' or returns Nothing when the property is null.
			If (Not (Me.curObj("Element")) Is Nothing) Then
				Return New ManagementPath(Me.curObj("Element").ToString)
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	<Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The security settings of the object")>  _
	Public ReadOnly Property Setting() As ManagementPath
		Get
			' Setting is handled the same way as Element: a new ManagementPath on each read, or
			' Nothing when the property is null.
			If (Not (Me.curObj("Setting")) Is Nothing) Then
				Return New ManagementPath(Me.curObj("Setting").ToString)
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		' Fast case: the path's class name matches case-insensitively, with no lookup. Otherwise
		' the instance the path points at is inspected through the object-based overload, which
		' reads its properties from WMI.
		if ((Not (path) Is Nothing)  _
					AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) then
			Return true
		Else
			Return Me.CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
		' Compares case-insensitively with the invariant culture. When the object's own class
		' differs, its __DERIVATION ancestors are walked, so a derived class whose ancestor list
		' contains "Win32_SecuritySettingOfObject" is accepted at that list position.
		if ((Not (theObj) Is Nothing)  _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) then
			Return true
		Else
			Dim parents As Array = CType(theObj("__DERIVATION"),Array)
			if (Not (parents) Is Nothing) then
				Dim i As Integer = 0
				While (i < parents.Length)
					if (String.Compare(CType(parents.GetValue(i),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) then
						Return true
					End If
					i = (i + 1)
				End While
			End If
		End If
		Return false
	End Function
	
	<Browsable(true)>  _
	Public Sub CommitObject()
		if (isEmbedded = false) then
			' Put writes the late-bound object's changes back to WMI; an embedded object has no
			' target, so nothing happens for it.
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	Private Shared Function ConstructPath() As String
		' Namespace and class joined by a colon, the same pair the static methods build
		' separately.
		Dim strPath As String = "root\CimV2:Win32_SecuritySettingOfObject"
		Return strPath
	End Function
	
	Public Shared Function GetInstances() As SecuritySettingOfObjectCollection
		' The CType casts pick the scope-and-options overload; a bare Nothing would match several
		' GetInstances overloads.
		Return SecuritySettingOfObject.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String) As SecuritySettingOfObjectCollection
		Return SecuritySettingOfObject.GetInstances(Nothing, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal selectedProperties() As String) As SecuritySettingOfObjectCollection
		Return SecuritySettingOfObject.GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SecuritySettingOfObjectCollection
		Return SecuritySettingOfObject.GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As SecuritySettingOfObjectCollection
		' Scope precedence: the argument first, then the shared StaticScope, then a new scope on
		' root\CimV2.
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As ManagementPath = New ManagementPath
		pathObj.ClassName = "Win32_SecuritySettingOfObject"
		pathObj.NamespacePath = "root\CimV2"
		Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
		' EnsureLocatable is set only when the caller passes no options, so each returned object
		' carries the path that Put and Delete need; options the caller passes are used unchanged.
		if (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions
			enumOptions.EnsureLocatable = true
		End If
		Return New SecuritySettingOfObjectCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As SecuritySettingOfObjectCollection
		Return SecuritySettingOfObject.GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As SecuritySettingOfObjectCollection
		Return SecuritySettingOfObject.GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SecuritySettingOfObjectCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' SelectQuery builds a WQL SELECT on the class; a Nothing condition adds no WHERE clause
		' and Nothing properties selects all of them.
		Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SecuritySettingOfObject", condition, selectedProperties))
		Dim enumOptions As EnumerationOptions = New EnumerationOptions
		' Unlike the scope-and-options overload, this one always supplies its own options, so
		' callers cannot change them here.
		enumOptions.EnsureLocatable = true
		ObjectSearcher.Options = enumOptions
		Return New SecuritySettingOfObjectCollection(ObjectSearcher.Get)
	End Function
	
	<Browsable(true)>  _
	Public Shared Function CreateInstance() As SecuritySettingOfObject
		Dim mgmtScope As ManagementScope = Nothing
		if (statMgmtScope Is Nothing) Then
			mgmtScope = New System.Management.ManagementScope
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
		' The class returns a new, unsaved ManagementObject, so the non-embedded constructor is
		' chosen and CommitObject can later save it with Put.
		Return New SecuritySettingOfObject(tmpMgmtClass.CreateInstance)
	End Function
	
	<Browsable(true)>  _
	Public Sub Delete()
		' Removes the instance that PrivateLateBoundObject's path identifies from WMI.
		PrivateLateBoundObject.Delete
	End Sub
End Class
