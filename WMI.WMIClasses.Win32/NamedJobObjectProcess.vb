' Wraps instances of the WMI association class Win32_NamedJobObjectProcess in a typed component
' built on System.Management. Each constructor either binds a ManagementObject by path, which can
' be built from the Collection and Member keys, or wraps an object already fetched. Before
' accepting one, it checks the class against __CLASS or __DERIVATION. Every property getter then
' reads through curObj, and isEmbedded marks a wrapped ManagementBaseObject that has no path or
' scope of its own. The shared GetInstances and CreateInstance methods pick a scope in this order:
' the argument, then StaticScope, then a new scope on root\CimV2. Results come back in a nested
' collection whose enumerator and CopyTo wrap each ManagementObject only as it is reached.
Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

' Functions, Enums and Structures for WMI Class: Win32_NamedJobObjectProcess
'--------------------------------------------------------------------------

Public Class NamedJobObjectProcess
    Inherits System.ComponentModel.Component

	''' <summary>
	''' System-property view built in every constructor over the same object that curObj refers to.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	
	''' <summary>
	''' Bound WMI instance for the path-based and ManagementObject constructors; it stays Nothing
	''' when a ManagementBaseObject is wrapped, which is why Scope, Path and CommitObject test
	''' isEmbedded before touching it.
	''' </summary>
	Private PrivateLateBoundObject As ManagementObject
	
	Private AutoCommitProp As Boolean = True
	
	Private embeddedObj As ManagementBaseObject
	
	''' <summary>
	''' Object that all property getters read: PrivateLateBoundObject or embeddedObj, whichever the
	''' constructor filled.
	''' </summary>
	Private curObj As ManagementBaseObject
	
	''' <summary>
	''' Set True only by the ManagementBaseObject constructor; then Scope and Path return Nothing,
	''' their setters do nothing, and CommitObject writes nothing.
	''' </summary>
	Private isEmbedded As Boolean = False
	
	' Static variable holding WMI namespace
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	' Static variable holding class name
	Private Shared CreatedClassName As String = "Win32_NamedJobObjectProcess"
	
	' Private property to hold the WMI namespace in which the class resides
	Private Shared statMgmtScope As ManagementScope = Nothing
	
	' Class constructor
	Public Sub New()
		' With every argument Nothing, the main constructor skips the class check and creates an
		' unbound ManagementObject.
		Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
	End Sub
	
	' Class constructor
	Public Sub New(ByVal keyCollection As ManagementPath, ByVal keyMember As ManagementPath)
		' The key pair becomes a full path string, which then goes through the same class check as
		' any explicit path.
		Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyCollection, keyMember)), CType(Nothing, ObjectGetOptions))
	End Sub
	
	' Class constructor
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyCollection As ManagementPath, ByVal keyMember As ManagementPath)
		Me.New(mgmtScope, New ManagementPath(ConstructPath(keyCollection, keyMember)), CType(Nothing, ObjectGetOptions))
	End Sub
	
	' Class constructor
	Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		Me.New(CType(Nothing, ManagementScope), path, getOptions)
	End Sub
	
	' Class constructor
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
		Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
	End Sub
	
	' Class constructor
	Public Sub New(ByVal path As ManagementPath)
		Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
	End Sub
	
	' Class constructor
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		MyBase.new
		' The class check runs only when a path is given; a Nothing path yields an object with no
		' path yet.
		If (Not (path) Is Nothing) Then
			' The check first compares the class name in the path; if that differs, it fetches the
			' object and looks at __CLASS and __DERIVATION, so a path to a class derived from this
			' one is still accepted.
			If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
				Throw New ArgumentException("Class name does not match.")
			End If
		End If
		' Creating the ManagementObject here does not fetch data yet; System.Management loads it
		' on first property access.
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub
	
	' Class constructor
	Public Sub New(ByVal theObject As ManagementObject)
		MyBase.new
		' Accepted when __CLASS or any entry of __DERIVATION matches the class name, ignoring
		' case.
		If (CheckIfProperClass(theObject) = True) Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	' Class constructor
	Public Sub New(ByVal theObject As ManagementBaseObject)
		MyBase.new
		If (CheckIfProperClass(theObject) = True) Then
			' A ManagementBaseObject is kept only as embeddedObj, so this instance cannot be
			' saved, deleted or rescoped.
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = True
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	' Gets the WMI namespace in which the class resides
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			Return "root\CimV2"
		End Get
	End Property
	
	' Gets the name of the WMI class
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Falls back to the fixed class name when there is no object, no class path, or an
			' empty __CLASS.
			Dim strRet As String = CreatedClassName
			If (Not (curObj) Is Nothing) Then
				If (Not (curObj.ClassPath) Is Nothing) Then
					' For a bound instance of a derived class, this returns the derived name, and
					' later class checks compare against it.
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
	
	' Gets the embedded object holding the WMI system properties
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property
	
	' Gets the underlying late bound WMI object
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property
	
	' Gets or sets the management scope in which the class resides
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() As ManagementScope
		Get
			' A wrapped ManagementBaseObject carries no scope, so Nothing is returned.
			If (isEmbedded = False) Then
				Return PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set
			' Assigning a scope to an embedded object is ignored without error.
			If (isEmbedded = False) Then
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	' Gets or sets the commit behavior flag of the WMI object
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
	
	' Gets or sets the ManagementPath of the object
	<Browsable(true)>  _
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
				' The new path is checked with the default scope and options before it replaces
				' the current one; an embedded object ignores the assignment.
				If (CheckIfProperClass(CType(Nothing, ManagementScope), value, CType(Nothing, ObjectGetOptions)) <> True) Then
					Throw New ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	' Static property declarations
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() As ManagementScope
		Get
			' Shared by all instances; GetInstances and CreateInstance use it whenever no scope is
			' passed.
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 DescriptionAttribute("This property is a reference to the instance of Win32_NamedJobObject in which the processes are contained.")>  _
	Public ReadOnly Property Collection() As ManagementPath
		Get
			' The reference is stored as an object-path string and is turned into a ManagementPath
			' on each read; a null property gives Nothing.
			If (Not (curObj("Collection")) Is Nothing) Then
				Return New ManagementPath(curObj("Collection").ToString)
			End If
			Return Nothing
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 DescriptionAttribute("This property is a reference to the instance of Win32_Process that is part of the job" & _ 
	"" & _ 
	" object.")>  _
	Public ReadOnly Property Member() As ManagementPath
		Get
			' Same conversion as Collection: the stored path string becomes a new ManagementPath
			' on every read, or Nothing when the property is null.
			If (Not (curObj("Member")) Is Nothing) Then
				Return New ManagementPath(curObj("Member").ToString)
			End If
			Return Nothing
		End Get
	End Property
	
	Private Overloads Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		' Quick accept when the path already names the class; the comparison ignores case under
		' the invariant culture, so "win32_namedjobobjectprocess" passes.
		If ((Not (path) Is Nothing)  _
					AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' Otherwise the object at the path is fetched and judged by its own __CLASS and
			' __DERIVATION through the other overload.
			Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	Private Overloads Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
		If ((Not (theObj) Is Nothing)  _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' __DERIVATION lists the ancestor classes, so a match on any of them also accepts the
			' object.
			Dim propValue As System.Array = CType(theObj("__DERIVATION"),System.Array)
			If (Not (propValue) Is Nothing) Then
				Dim i As Integer = 0
				For i = 0 To (propValue.Length - 1)
					If (String.Compare(CType(propValue.GetValue(i),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
				Next
			End If
		End If
		Return false
	End Function
	
	' Commits the object to WMI backend class
	<Browsable(true)>  _
	Public Sub CommitObject()
		' Put writes the current property values back to WMI; for an embedded object nothing is
		' written.
		If (isEmbedded = False) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	' Construct path from keys.
	Private Shared Function ConstructPath(ByVal keyCollection As ManagementPath, ByVal keyMember As ManagementPath) As String
		' Both keys must be non-null, since ToString is called on each. Example: keys A and
		' B give root\CimV2:Win32_NamedJobObjectProcess.Collection="A",Member="B". Each key is
		' inserted as its ToString text in double quotes, with backslashes and quotes escaped.
		Dim strPath As String = "root\CimV2:Win32_NamedJobObjectProcess"
		' Backslashes are doubled before quotes are escaped, so the backslash added for a quote is
		' not doubled again: a"b becomes a\"b, whereas the reverse order would give a\\"b and end
		' the quoted value early.
		strPath = String.Concat(strPath, String.Concat(".Collection=", String.Concat("""", keyCollection.ToString.Replace("\", "\\").Replace("""", "\"""), """")))
		strPath = String.Concat(strPath, String.Concat(",Member=", String.Concat("""", keyMember.ToString.Replace("\", "\\").Replace("""", "\"""), """")))
		Return strPath
	End Function
	
	' Enumerates all the instances of the WMI class
	Public Overloads Shared Function GetInstances() As NamedJobObjectProcessCollection
		' Passing Nothing for both scope and options lets the main overload supply its defaults.
		Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function
	
	' Enumerates all the instances of the WMI class
	Overloads Public Shared Function GetInstances(ByVal condition As String) As NamedJobObjectProcessCollection
		' The condition is the WHERE text of a WQL query; it goes to the query-based overload.
		Return GetInstances(Nothing, condition, Nothing)
	End Function
	
	' Enumerates all the instances of the WMI class
	Overloads Public Shared Function GetInstances(ByVal selectedProperties() As String) As NamedJobObjectProcessCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	' Enumerates all the instances of the WMI class
	Overloads Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As NamedJobObjectProcessCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	' Enumerates all the instances of the WMI class
	Overloads Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As NamedJobObjectProcessCollection
		' Scope resolution: the argument if given, else StaticScope, else a fresh scope on
		' root\CimV2.
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' The class path names Win32_NamedJobObjectProcess in root\CimV2, so
		' ManagementClass.GetInstances enumerates exactly that class.
		Dim ManagementClassPath As ManagementPath = New ManagementPath
		ManagementClassPath.ClassName = "Win32_NamedJobObjectProcess"
		ManagementClassPath.NamespacePath = "root\CimV2"
		Dim ManagementClassObject As ManagementClass = New ManagementClass(mgmtScope, ManagementClassPath, Nothing)
		' Default options set EnsureLocatable, so each returned object carries a full path that
		' can later be used for binding.
		If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions
			enumOptions.EnsureLocatable = true
		End If
		' The raw result is wrapped as is; no NamedJobObjectProcess exists until an item is
		' enumerated or copied.
		Return New NamedJobObjectProcessCollection(ManagementClassObject.GetInstances(enumOptions))
	End Function
	
	' Enumerates all the instances of the WMI class
	Overloads Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As NamedJobObjectProcessCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	' Enumerates all the instances of the WMI class
	Overloads Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As NamedJobObjectProcessCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	' Enumerates all the instances of the WMI class
	Overloads Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As NamedJobObjectProcessCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' SelectQuery builds WQL from the class name, the condition and the property list; a
		' Nothing condition selects every instance, and a Nothing list selects every property.
		Dim objectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_NamedJobObjectProcess", condition, selectedProperties))
		' Unlike the enumeration overload, callers cannot pass options here, and EnsureLocatable
		' is always set.
		Dim enumOptions As EnumerationOptions = New EnumerationOptions
		enumOptions.EnsureLocatable = true
		objectSearcher.Options = enumOptions
		Return New NamedJobObjectProcessCollection(objectSearcher.Get)
	End Function
	
	' Creates a new instance of the WMI class
	<Browsable(true)>  _
	Public Shared Function CreateInstance() As NamedJobObjectProcess
		Dim mgmtScope As ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		' The path holds only the class name; the namespace comes from the chosen scope.
		Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
		' CreateInstance returns a ManagementObject, so the non-embedded constructor is chosen;
		' nothing reaches WMI until CommitObject calls Put.
		Return New NamedJobObjectProcess(tmpMgmtClass.CreateInstance)
	End Function
	
	' Deletes the WMI object
	<Browsable(true)>  _
	Public Sub Delete()
		' Removes the bound instance from WMI itself, not just this wrapper.
		PrivateLateBoundObject.Delete
	End Sub
	
	' Strongly typed collection to enumerate instances of the class
	Public Class NamedJobObjectProcessCollection
		Implements ICollection
		
		''' <summary>
		''' Underlying WMI result set; every member of this collection delegates to it.
		''' </summary>
		Private ObjectCollection As ManagementObjectCollection
		
		' Create a collection of objects for WMI class
		Public Sub New(ByVal objCollection As ManagementObjectCollection)
			MyBase.new
			ObjectCollection = objCollection
		End Sub
		
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		' ICollection implementation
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
		
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
			' Raw ManagementObjects are copied first, and each copied slot is then replaced by a
			' wrapper; with index 2 and Count 3, slots 2, 3 and 4 are rewrapped, so the target
			' array must accept NamedJobObjectProcess values.
			ObjectCollection.CopyTo(array, index)
			Dim i As Integer = index
			Do While (i < (index + ObjectCollection.Count))
				array.SetValue(New NamedJobObjectProcess(CType(array.GetValue(i),ManagementObject)), i)
				i = (i + 1)
			Loop
		End Sub
		
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		' IEnumerable methods implementation
		' returns an implementation of IEnumerator
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			' The typed enumerator sits over the WMI enumerator, so iteration order and reset
			' behaviour are those of the WMI result.
			Return New NamedJobObjectProcessEnumerator(ObjectCollection.GetEnumerator)
		End Function
		
		' Strongly typed IEnumberator
		Public Class NamedJobObjectProcessEnumerator
			Implements IEnumerator
			
			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
			
			' Construct a class enumerator from an object enumerator
			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.new
				ObjectEnumerator = objEnum
			End Sub
			
			'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' IEnumerator methods implementation
			' returns a typed object
			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' Each read of Current builds a new wrapper around the same ManagementObject,
					' so two reads give distinct wrappers over one object.
					Return New NamedJobObjectProcess(CType(ObjectEnumerator.Current,ManagementObject))
				End Get
			End Property
			
			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				Return ObjectEnumerator.MoveNext
			End Function
			
			Public Sub Reset() Implements IEnumerator.Reset
				ObjectEnumerator.Reset
			End Sub
		End Class
	End Class
	
	' TypeConverter to handle null values for ValueType properties
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		''' <summary>
		''' Default converter for the wrapped type, found through TypeDescriptor; every override
		''' except ConvertTo simply forwards to it.
		''' </summary>
		Private baseConverter As TypeConverter
		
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
		
		Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
			Return Me.baseConverter.GetStandardValues(context)
		End Function
		
		Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetStandardValuesExclusive(context)
		End Function
		
		Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetStandardValuesSupported(context)
		End Function
		
		Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
			' When the property reports that its value should not be serialized, the result is an
			' empty string instead of the base conversion.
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
		
		''' <summary>
		''' Object whose double-underscore system properties are read; it is the same object the
		''' outer class reads through curObj.
		''' </summary>
		Private PrivateLateBoundObject As ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As ManagementBaseObject)
			MyBase.new
			PrivateLateBoundObject = ManagedObject
		End Sub
		
		<Browsable(true)>  _
		Public ReadOnly Property GENUS() As Integer
			Get
				' Each getter reads its system property from the object at call time and casts it
				' directly to the declared type.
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
				' __DERIVATION holds the superclass chain as a string array, starting from the
				' immediate superclass.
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
				' __PATH is the full path including server and namespace, while RELPATH holds only
				' the class and key part.
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
	
End Class
