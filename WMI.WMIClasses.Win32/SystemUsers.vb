Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

''' <summary>
''' Wraps one WMI Win32_SystemUsers association object. The object is either bound to a WMI path
''' through a ManagementObject or embedded as a ManagementBaseObject, and every getter reads through
''' curObj so both cases share one code path.
''' </summary>
Public Class SystemUsers
	Inherits System.ComponentModel.Component

	''' <summary>
	''' Wraps the same object as curObj so the system properties (__CLASS, __PATH and so on) are
	''' read from it on demand.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	''' <summary>
	''' Set only for bound instances; stays Nothing when the embedded-object constructor is used.
	''' </summary>
	Private PrivateLateBoundObject As System.Management.ManagementObject

	Private AutoCommitProp As Boolean = True

	''' <summary>
	''' Set only by the ManagementBaseObject constructor, together with isEmbedded.
	''' </summary>
	Private embeddedObj As ManagementBaseObject
	''' <summary>
	''' The object every property getter reads from: PrivateLateBoundObject for bound instances,
	''' embeddedObj for embedded ones.
	''' </summary>
	Private curObj As ManagementBaseObject
	''' <summary>
	''' When True, Scope and Path return Nothing, their setters do nothing, and CommitObject skips
	''' Put.
	''' </summary>
	Private isEmbedded As Boolean = False
	''' <summary>
	''' Namespace used by CreateInstance when no StaticScope is set.
	''' </summary>
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	''' <summary>
	''' Fallback class name for ManagementClassName when the wrapped object gives no __CLASS value.
	''' </summary>
	Private Shared CreatedClassName As String = "Win32_SystemUsers"

	' Scope shared by all instances when no explicit scope is given
	Private Shared statMgmtScope As ManagementScope = Nothing

	Public Sub New()
		Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
	End Sub

	Public Sub New(ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath)
		' Builds the full keyed object path from the two reference keys with ConstructPath, then
		' defers to the main constructor. Both keys must be non-Nothing.
		Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, ObjectGetOptions))
	End Sub

	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath)
		Me.New(mgmtScope, New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, ObjectGetOptions))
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

	''' <summary>
	''' All path-based constructors end here. The class check runs before curObj is set, so
	''' ManagementClassName falls back to CreatedClassName and the path is compared against
	''' "Win32_SystemUsers".
	''' </summary>
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		MyBase.New()
		If Not (path Is Nothing) Then
			If CheckIfProperClass(mgmtScope, path, getOptions) <> True Then
				Throw New ArgumentException("Class name does not match.")
			End If
		End If
		' Scope and options may be Nothing here and are passed to ManagementObject unchanged.
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		' curObj and PrivateLateBoundObject refer to the same object, so getters see what Put will
		' later write.
		curObj = PrivateLateBoundObject
	End Sub

	''' <summary>
	''' VB picks this overload over the ManagementBaseObject one for any ManagementObject argument,
	''' so results from GetInstances and CreateInstance become bound, committable wrappers.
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
	''' Used for objects that have no path of their own. Scope, Path and CommitObject become no-ops
	''' for the wrapper.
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

	<Browsable(True)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			' Always returns the fixed namespace string. SystemProperties.NAMESPACE reads the
			' wrapped object's own __NAMESPACE instead.
			Return "root\CimV2"
		End Get
	End Property

	<Browsable(True)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Returns the object's live __CLASS, falling back to CreatedClassName when there is no
			' object, no class path, or an empty or Nothing __CLASS value.
			Dim strRet As String = CreatedClassName
			If Not (curObj Is Nothing) Then
				If Not (curObj.ClassPath Is Nothing) Then
					strRet = (CType(curObj("__CLASS"), String))
					If ((strRet Is Nothing) _
								OrElse (strRet = String.Empty)) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property

	<Browsable(True)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property

	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property

	<Browsable(True)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property Scope() As ManagementScope
		Get
			' Embedded objects have no scope of their own, so Nothing is returned for them.
			If isEmbedded = False Then
				Return PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal Value As ManagementScope)
			' Assignments on embedded instances are ignored without an error.
			If isEmbedded = False Then
				PrivateLateBoundObject.Scope = Value
			End If
		End Set
	End Property

	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property AutoCommit() As Boolean
		Get
			' AutoCommitProp defaults to True and is stored as given. No member shown here reads
			' it.
			Return AutoCommitProp
		End Get
		Set(ByVal Value As Boolean)
			AutoCommitProp = value
		End Set
	End Property

	<Browsable(True)> _
	Public Property Path() As ManagementPath
		Get
			' Embedded objects have no path, so Nothing is returned for them.
			If isEmbedded = False Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal Value As ManagementPath)
			If isEmbedded = False Then
				' Validates with no scope or options, and throws before assigning, so on mismatch
				' the old path stays in place.
				If CheckIfProperClass(Nothing, Value, Nothing) <> True Then
					Throw New ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = Value
			End If
		End Set
	End Property

	<Browsable(True)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Shared Property StaticScope() As ManagementScope
		Get
			Return statMgmtScope
		End Get
		Set(ByVal Value As ManagementScope)
			' Setting this changes the scope that GetInstances and CreateInstance use for every
			' caller that passes no explicit scope.
			statMgmtScope = value
		End Set
	End Property

	<Browsable(True)> _
	<Description("The GroupComponent reference represents the computer system containing the user account."), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property GroupComponent() As ManagementPath
		Get
			' The reference property holds an object path string, and a new ManagementPath is
			' built from it on each read. A null property gives Nothing.
			If Not (curObj("GroupComponent") Is Nothing) Then
				Return New ManagementPath((curObj("GroupComponent").ToString))
			Else
				Return Nothing
			End If
		End Get
	End Property

	<Browsable(True), Description("The PartComponent reference represents the user account on the computer system."), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property PartComponent() As ManagementPath
		Get
			' Same pattern as GroupComponent. A new ManagementPath is parsed from the stored
			' string on every call.
			If Not (curObj("PartComponent") Is Nothing) Then
				Return New ManagementPath((curObj("PartComponent").ToString))
			Else
				Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' Passes cheaply when the path's own class name matches. Otherwise it binds a ManagementObject
	''' to the path and checks its real __CLASS and __DERIVATION.
	''' </summary>
	Private Function CheckIfProperClass( _
				ByVal mgmtScope As ManagementScope, _
				ByVal path As ManagementPath, _
				ByVal OptionsParam As ObjectGetOptions) As Boolean

		' The comparison ignores case under the invariant culture. For example, a path whose
		' ClassName is "win32_systemusers" matches "Win32_SystemUsers" and no WMI lookup is made.
		If (Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
			Return True
		Else
			Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function

	''' <summary>
	''' Accepts the object if its __CLASS matches, or if any entry in its __DERIVATION ancestor list
	''' matches, so instances of derived classes pass too.
	''' </summary>
	Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
		If ((Not (theObj) Is Nothing) AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
			Return True
		Else
			Dim parentArray As Array = CType(theObj("__DERIVATION"), Array)
			If (Not (parentArray) Is Nothing) Then
				Dim idx As Integer = 0
				' Scans ancestors in array order and returns True at the first case-insensitive
				' match. An empty or Nothing __DERIVATION gives False.
				Do While (idx < parentArray.Length)
					If (String.Compare(CType(parentArray.GetValue(idx), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
						Return True
					End If
					idx = idx + 1
				Loop
			End If

			Return False
		End If
	End Function

	<Browsable(True)> _
	Public Sub CommitObject()
		' Put writes the object's current property values back to WMI. Embedded instances are not
		' written.
		If (isEmbedded = False) Then
			PrivateLateBoundObject.Put()
		End If
	End Sub

	Private Overloads Shared Function ConstructPath( _
				ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath) As String
		' Both keys must be non-Nothing, or ToString throws. With key strings G and P, the
		' result is "root\CimV2:Win32_SystemUsers.GroupComponent="G",PartComponent="P"", with
		' backslashes and quotes inside G and P escaped with a backslash.
		Dim strPath As String = "root\CimV2:Win32_SystemUsers"
		' Backslashes are doubled before quotes are escaped, so the backslash added before each
		' quote is not doubled again. For example, a\b"c becomes a\\b\"c.
		strPath = String.Concat(strPath, (".GroupComponent=""" + keyGroupComponent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
		strPath = String.Concat(strPath, (",PartComponent=""" + keyPartComponent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
		Return strPath
	End Function

	Public Overloads Shared Function GetInstances() As SystemUsersCollection
		Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function

	Public Overloads Shared Function GetInstances(ByVal condition As String) As SystemUsersCollection
		Return GetInstances(Nothing, condition, Nothing)
	End Function

	Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As SystemUsersCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function

	Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SystemUsersCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function

	Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As SystemUsersCollection
		' Scope resolution order is: the explicit argument, then StaticScope, then a new scope on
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
		pathObj.ClassName = "Win32_SystemUsers"
		pathObj.NamespacePath = "root\CimV2"
		' Enumerates every instance of the class through the ManagementClass, with no filter.
		Dim classObj As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
		If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions
			' EnsureLocatable asks WMI to return objects carrying their paths, which bound
			' wrappers need for later Put or Delete. A caller-supplied options object is used
			' exactly as given.
			enumOptions.EnsureLocatable = True
		End If
		Return New SystemUsersCollection(classObj.GetInstances(enumOptions))
	End Function

	Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As SystemUsersCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function

	Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As SystemUsersCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function

	''' <summary>
	''' The other overloads with a condition or property list end here. Scope resolution is the same
	''' as in the enumeration overload.
	''' </summary>
	Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SystemUsersCollection
		If mgmtScope Is Nothing Then
			If statMgmtScope Is Nothing Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' SelectQuery turns the inputs into a WQL select on Win32_SystemUsers. A Nothing condition
		' means no WHERE clause, and a Nothing property list means all properties.
		Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SystemUsers", condition, selectedProperties))
		' Unlike the enumeration overload, this path always uses fresh options with
		' EnsureLocatable set. Callers cannot pass their own.
		Dim enumOptions As EnumerationOptions = New EnumerationOptions
		enumOptions.EnsureLocatable = True
		ObjectSearcher.Options = enumOptions
		Return New SystemUsersCollection(ObjectSearcher.Get)
	End Function

	<Browsable(True)> _
	Public Shared Function CreateInstance() As SystemUsers
		Dim mgmtScope As System.Management.ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New System.Management.ManagementScope()
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As System.Management.ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
		' The new instance exists only locally until CommitObject calls Put. Because its __CLASS
		' is the created class, the class check passes.
		Return New SystemUsers(tmpMgmtClass.CreateInstance)
	End Function

	<Browsable(True)> _
	Public Sub Delete()
		' Asks WMI to remove the instance the bound object points to.
		PrivateLateBoundObject.Delete()
	End Sub

	''' <summary>
	''' Adapts a ManagementObjectCollection, wrapping each ManagementObject in a SystemUsers only as
	''' it is copied or enumerated.
	''' </summary>
	Public Class SystemUsersCollection
		Implements ICollection

		Private ObjectCollection As ManagementObjectCollection

		Public Sub New(ByVal objCollection As ManagementObjectCollection)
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
				' The wrapper itself serves as the lock object, not the inner collection.
				Return Me
			End Get
		End Property

		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
			' The raw ManagementObjects are copied first, then each slot is replaced with a
			' wrapper. With index 2 and Count 3, slots 2, 3 and 4 are rewritten, so the array's
			' element type must accept both types, as Object does.
			ObjectCollection.CopyTo(array, index)
			Dim idx As Integer
			For idx = index To index + ObjectCollection.Count - 1
				array.SetValue(New SystemUsers((CType(array.GetValue(idx), System.Management.ManagementObject))), idx)
			Next idx
		End Sub

		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			' Enumeration order and reset behaviour come from the inner ManagementObjectCollection
			' enumerator.
			Return New SystemUsersEnumerator(ObjectCollection.GetEnumerator)
		End Function

		Public Class SystemUsersEnumerator
			Implements IEnumerator

			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				ObjectEnumerator = objEnum
			End Sub

			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' Each read builds a new SystemUsers, so two reads of Current return different
					' wrappers over the same ManagementObject.
					Return New SystemUsers(CType(ObjectEnumerator.Current, ManagementObject))
				End Get
			End Property

			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				Return ObjectEnumerator.MoveNext
			End Function

			Public Sub Reset() Implements IEnumerator.Reset
				ObjectEnumerator.Reset()
			End Sub

		End Class

	End Class

	''' <summary>
	''' A TypeConverter that forwards every operation to the converter TypeDescriptor finds for
	''' baseType. Only ConvertTo adds behaviour of its own.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter

		Private baseConverter As TypeConverter

		Public Sub New(ByVal baseType As Type)
			' The base converter is fixed at construction and is never replaced.
			Me.baseConverter = TypeDescriptor.GetConverter(baseType)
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

		Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
			' When a designer context is present and its property descriptor reports that the
			' value should not be serialized, an empty string is shown instead of the converted
			' value.
			If (Not (context) Is Nothing) Then
				If (Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance)) Then
					Return ""
				End If
			End If
			Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class

	''' <summary>
	''' ExpandableObjectConverter lets a property grid expand this object into its individual system
	''' properties.
	''' </summary>
	<TypeConverter(GetType(ExpandableObjectConverter))> Public Class ManagementSystemProperties

		''' <summary>
		''' Shares the object passed in. It is not a copy, so values reflect that object's state at
		''' the moment of each read.
		''' </summary>
		Private PrivateLateBoundObject As ManagementBaseObject

		Public Sub New(ByVal ManagedObject As ManagementBaseObject)
			PrivateLateBoundObject = ManagedObject
		End Sub

		<Browsable(True)> _
		Public ReadOnly Property GENUS() As Integer
			Get
				' Each getter reads the matching double-underscore WMI system property at call
				' time. A null value converts to 0 for the Integer properties.
				Return CType(PrivateLateBoundObject("__GENUS"), Integer)
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property [CLASS]() As String
			Get
				Return CType(PrivateLateBoundObject("__CLASS"), String)
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property SUPERCLASS() As String
			Get
				Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property DYNASTY() As String
			Get
				Return CType(PrivateLateBoundObject("__DYNASTY"), String)
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property RELPATH() As String
			Get
				Return CType(PrivateLateBoundObject("__RELPATH"), String)
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property DERIVATION() As String()
			Get
				' __DERIVATION lists the ancestor class names. CheckIfProperClass scans the same
				' property to accept derived classes.
				Return CType(PrivateLateBoundObject("__DERIVATION"), String())
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property SERVER() As String
			Get
				Return CType(PrivateLateBoundObject("__SERVER"), String)
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property PATH() As String
			Get
				' The full object path as a string, which is distinct from the ManagementPath
				' exposed by the outer Path property.
				Return CType(PrivateLateBoundObject("__PATH"), String)
			End Get
		End Property
	End Class
End Class
