' Wraps one WMI instance of Win32_COMApplicationSettings from root\CimV2 as a designer-visible
' Component and reads its properties late-bound by name. A constructor stores either a bound
' ManagementObject or an embedded ManagementBaseObject, and points curObj at whichever is live so
' every property getter reads the same way in both modes. Shared GetInstances and CreateInstance
' pick a scope (the caller's, then StaticScope, then a fresh root\CimV2 scope) and return wrapped
' instances. The nested collection and enumerator wrap each ManagementObject only when it is read.
' Changes reach WMI only through CommitObject, which does nothing for embedded objects.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom

Public Class COMApplicationSettings
	Inherits System.ComponentModel.Component

	''' <summary>
	''' Built over the same object that curObj points to, so the __ system properties always
	''' describe the wrapped instance; set by every constructor.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	''' <summary>
	''' Holds the bound instance only in non-embedded mode; it stays Nothing when the
	''' ManagementBaseObject constructor is used, which is why Scope, Path and CommitObject test
	''' isEmbedded before touching it.
	''' </summary>
	Private PrivateLateBoundObject As ManagementObject
	Private AutoCommitProp As Boolean = True
	Private embeddedObj As ManagementBaseObject
	''' <summary>
	''' The object every property getter reads from: PrivateLateBoundObject when bound, embeddedObj
	''' when embedded.
	''' </summary>
	Private curObj As ManagementBaseObject
	''' <summary>
	''' Set to True only by the ManagementBaseObject constructor; it makes Scope and Path return
	''' Nothing, ignores their setters and turns CommitObject into a no-op.
	''' </summary>
	Private isEmbedded As Boolean = False

	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	Private Shared CreatedClassName As String = "Win32_COMApplicationSettings"

	''' <summary>
	''' One value shared by all instances; when set, GetInstances and CreateInstance use it instead
	''' of creating a new root\CimV2 scope.
	''' </summary>
	Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

	''' <summary>
	''' With every argument Nothing the class check in the main constructor is skipped, leaving an
	''' unbound ManagementObject with no path.
	''' </summary>
	Public Sub New()
		Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
	End Sub

	Public Sub New(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
		' The key string from ConstructPath is parsed into a ManagementPath, then validated by the
		' main constructor like any other path.
		Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
	End Sub

	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
		Me.New(mgmtScope, New ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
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
	''' The class check runs only when a path is given. It first compares the path's class name and,
	''' if that differs, reads __CLASS through a new ManagementObject, which can contact WMI before
	''' this object is created.
	''' </summary>
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		MyBase.New()
		If (Not path Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
			Throw New ArgumentException("Class name does not match.")
		End If
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub

	Public Sub New(ByVal theObject As ManagementObject)
		MyBase.New()
		' A ManagementObject is accepted when its __CLASS matches, or when its __DERIVATION lists
		' Win32_COMApplicationSettings, so instances of derived classes pass too.
		If CheckIfProperClass(theObject) = True Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub

	''' <summary>
	''' Embedded mode: no ManagementObject is kept, so the object can be read but has no scope or
	''' path and cannot be committed.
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
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			Return "root\CimV2"
		End Get
	End Property

	<Browsable(true), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Falls back to the fixed class name while nothing is bound or __CLASS is empty.
			' During construction curObj is still Nothing, so class checks compare against
			' Win32_COMApplicationSettings; after binding, the Path setter compares against the
			' bound object's own __CLASS, which may be a derived class.
			Dim strRet As String = CreatedClassName
			If Not (curObj Is Nothing) Then
				If Not (curObj.ClassPath Is Nothing) Then
					strRet = CType(curObj("__CLASS"), String)
					If (strRet Is Nothing) OrElse (strRet = String.Empty) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property

	<Browsable(true), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property

	<Browsable(false), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property

	<Browsable(true), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property Scope() As ManagementScope
		Get
			' Embedded objects have no scope of their own, so Nothing is returned and a set value
			' is discarded.
			If isEmbedded = False Then
				Return PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set
			If isEmbedded = False Then
				PrivateLateBoundObject.Scope = Value
			End If
		End Set
	End Property

	<Browsable(false), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property

	<Browsable(true)> _
	Public Property Path() As System.Management.ManagementPath
		Get
			' Embedded objects report no path and silently ignore a new one.
			If isEmbedded = False Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			If isEmbedded = False Then
				' The check passes Nothing for scope and options, so a path whose class name does
				' not match directly is resolved through the default scope rather than this
				' object's Scope.
				If (CheckIfProperClass(Nothing, Value, Nothing) <> True) Then
					Throw New ArgumentException("Class name does not match.")
				Else
					PrivateLateBoundObject.Path = Value
				End If
			End If
		End Set
	End Property

	<Browsable(true), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Shared Property StaticScope() As ManagementScope
		Get
			' Changing this affects later GetInstances and CreateInstance calls made anywhere, not
			' objects that already exist.
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property

	#Region "Property Accessors"
	<Browsable(true), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Description("The Element reference represents the DCOM application where the settings are applied.")> _
	Public ReadOnly Property Element() As ManagementPath
		Get
			' The reference is held as a path string and parsed into a new ManagementPath on each
			' read, so altering the returned path does not change this object.
			If (curObj("Element") Is Nothing) Then
				Return Nothing
			Else
				Return New ManagementPath(curObj("Element").ToString)
			End If
		End Get
	End Property

	<Browsable(true), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Description("The Setting reference represents the configuration settings associated with the DCOM application.")> _
	Public ReadOnly Property Setting() As ManagementPath
		Get
			' Read the same way as Element; Nothing when the Setting reference is unset.
			If (curObj("Setting") Is Nothing) Then
				Return Nothing
			Else
				Return New ManagementPath(curObj("Setting").ToString)
			End If
		End Get
	End Property

	#End Region

	#Region "Static Methods"
	' Check the passed management object is of the correct class type
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		' Fast path without a WMI round trip. For example, a path whose ClassName is
		' "win32_comapplicationsettings" matches, because the comparison ignores case under the
		' invariant culture.
		If ((path Is Nothing = False) AndAlso (String.Compare(path.ClassName, ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return True
		Else
			Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function

	Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
		Dim arrClassName As System.Array

		' Check that the object is basically initialized
		If (theObj Is Nothing = False) AndAlso (String.Compare(CType(theObj("__CLASS"), String), ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
			Return True
		Else
			' Now check for derived classes
			arrClassName = CType(theObj("__DERIVATION"), System.Array)
			If Not (arrClassName Is Nothing) Then
				Dim i As Integer = 0
				For i = 0 To arrClassName.Length - 1
					If (String.Compare(CType(arrClassName.GetValue(i), String), ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
						Return True
					End If
				Next
			End If
			Return False
		End If
	End Function

	#End Region

	<Browsable(true)> _
	Public Sub CommitObject()
		If isEmbedded = False Then
			' Put writes the current property values of the bound object back to WMI.
			PrivateLateBoundObject.Put()
		End If
	End Sub

	#Region "Static VB NET Methods"

	Private Shared Function ConstructPath(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath) As String
		Dim strPath As String
		' Both keys must be non-Nothing. An Element path A and a Setting path B give
		' root\CimV2:Win32_COMApplicationSettings.Element="A",Setting="B", with backslashes
		' and double quotes inside A and B escaped by a backslash.
		strPath = "root\CimV2" + ":" + "Win32_COMApplicationSettings"
		' Backslashes are doubled before quotes are escaped so the backslash added for a quote is
		' not doubled again. For example, A\"B becomes A\\"B and then A\\\"B.
		strPath = strPath + ".Element=""" + keyElement.ToString().Replace("\", "\\").Replace("""", "\""") + """"
		strPath = strPath + ",Setting=""" + keySetting.ToString().Replace("\", "\\").Replace("""", "\""") + """"
		Return strPath
	End Function

	''' <summary>
	''' Overloads that take only a scope and enumeration options enumerate the class directly; those
	''' that take a condition or selected properties go through the searcher overload.
	''' </summary>
	Public Shared Function GetInstances() As COMApplicationSettingsCollection
		Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function

	Public Shared Function GetInstances(ByVal condition As String) As COMApplicationSettingsCollection
		Return GetInstances(Nothing, condition, Nothing)
	End Function

	Public Shared Function GetInstances(ByVal selectedProperties() As String) As COMApplicationSettingsCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function

	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As COMApplicationSettingsCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function

	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As COMApplicationSettingsCollection
		' Scope precedence is the argument, then StaticScope, then a new scope on root\CimV2.
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As New ManagementPath
		pathObj.ClassName = "Win32_COMApplicationSettings"
		pathObj.NamespacePath = "root\CimV2"
		Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
		If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions
			' Default options ask WMI to return objects that carry enough key information to be
			' addressed later, for example by Put or Delete; options supplied by the caller are
			' used unchanged.
			enumOptions.EnsureLocatable = true
		End If
		Return New COMApplicationSettingsCollection(clsObject.GetInstances(enumOptions))
	End Function

	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As COMApplicationSettingsCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function

	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As COMApplicationSettingsCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function

	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As COMApplicationSettingsCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' The condition becomes the WHERE part of the query as given. When condition is Nothing,
		' every instance is selected, and when selectedProperties is Nothing, every property is
		' selected.
		Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_COMApplicationSettings", condition, selectedProperties))
		Dim enumOptions As New EnumerationOptions
		enumOptions.EnsureLocatable = true
		' Unlike the enumeration overload, this one always builds its own options, so the caller
		' cannot change them.
		ObjectSearcher.Options = enumOptions
		Return New COMApplicationSettingsCollection(ObjectSearcher.Get)
	End Function

	<Browsable(true)> _
	Public Shared Function CreateInstance() As COMApplicationSettings
		Dim creatingMgmtScope As System.Management.ManagementScope = Nothing

		If (statMgmtScope Is Nothing) Then
			creatingMgmtScope = New ManagementScope
			creatingMgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			creatingMgmtScope = statMgmtScope
		End If
		Dim mgmtPath As New ManagementPath(CreatedClassName)
		Return New COMApplicationSettings(New ManagementClass(creatingMgmtScope, mgmtPath, Nothing).CreateInstance())
	End Function

	#End Region

	#Region "Instance Methods"

	<Browsable(true)> _
	Public Sub Delete()
		' Removes the instance from WMI through the bound object.
		PrivateLateBoundObject.Delete()
	End Sub

	#End Region

	#Region "Collection class that can be used for data binding"

	''' <summary>
	''' Wraps a WMI result set; no element is converted when the collection is built, only when it
	''' is copied or enumerated.
	''' </summary>
	Public Class COMApplicationSettingsCollection
		Implements System.Collections.ICollection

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
				' The wrapper itself is the lock object, not the underlying
				' ManagementObjectCollection.
				Return Me
			End Get
		End Property

		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
			' The raw ManagementObjects are copied first and each slot is then replaced in place
			' by a wrapper, so the array must accept both types, such as an Object array. With
			' index 2 and three results, slots 2, 3 and 4 are rewritten.
			ObjectCollection.CopyTo(array, index)
			For i As Integer = index To index + ObjectCollection.Count - 1
				array.SetValue(New COMApplicationSettings(CType(array.GetValue(i), ManagementObject)), i)
			Next
		End Sub

		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			' The enumerator forwards movement to the WMI enumerator and only wraps the element
			' when Current is read.
			Return New COMApplicationSettingsEnumerator(ObjectCollection.GetEnumerator)
		End Function

		Public Class COMApplicationSettingsEnumerator
			Implements System.Collections.IEnumerator

			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				ObjectEnumerator = objEnum
			End Sub

			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' A new wrapper is built on each read, so reading Current twice yields two
					' distinct COMApplicationSettings objects over the same element.
					Return CType(New COMApplicationSettings(CType(ObjectEnumerator.Current, ManagementObject)), Object)
				End Get
			End Property

			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				Return ObjectEnumerator.MoveNext()
			End Function

			Public Sub Reset() Implements IEnumerator.Reset
				ObjectEnumerator.Reset()
			End Sub
		End Class
	End Class

	#End Region

	#Region "Helper class for ValueType properties"

	''' <summary>
	''' Forwards every conversion to the default converter for the given type; only ConvertTo
	''' changes the result.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter

		Private baseConverter As TypeConverter

		Public Sub New(ByVal baseType As Type)
			' The base converter is chosen once from the type given at construction and used by
			' every override.
			Me.baseConverter = TypeDescriptor.GetConverter(baseType)
		End Sub

		Public Overloads Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
			Return baseConverter.CanConvertFrom(context, srcType)
		End Function

		Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
			Return baseConverter.CanConvertTo(context, destinationType)
		End Function

		Public Overloads Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
			Return baseConverter.ConvertFrom(context, culture, value)
		End Function

		Public Overloads Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
			Return baseConverter.CreateInstance(context, dictionary)
		End Function

		Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetCreateInstanceSupported(context)
		End Function

		Public Overloads Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
			Return baseConverter.GetProperties(context, value, attributeVar)
		End Function

		Public Overloads Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetPropertiesSupported(context)
		End Function

		Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
			Return baseConverter.GetStandardValues(context)
		End Function

		Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesExclusive(context)
		End Function

		Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesSupported(context)
		End Function

		Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
			If Not (context Is Nothing) Then
				' When a context is given and its property descriptor says the value should not be
				' serialized, the display text is an empty string instead of the converted value.
				If Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
					Return ""
				End If
			End If
			Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class

	#End Region

	#Region "ManagementSystemProperties class"

	' Property class for System properties in the instance
	<TypeConverter(GetType(ExpandableObjectConverter))> _
	Public Class ManagementSystemProperties
		''' <summary>
		''' Reads the WMI __ system properties of the given object by name on every access, so the
		''' values track that object rather than a snapshot.
		''' </summary>
		Private PrivateLateBoundObject As ManagementBaseObject

		Public Sub New(ByVal ManagedObject As ManagementBaseObject)
			PrivateLateBoundObject = ManagedObject
		End Sub

		<Browsable(true)> _
		Public ReadOnly Property GENUS() As Integer
			Get
				' CType of Nothing to Integer yields 0, so GENUS and PROPERTY_COUNT read 0 when
				' the value is absent, while the String getters return Nothing.
				Return CType(PrivateLateBoundObject("__GENUS"), Integer)
			End Get
		End Property

		<Browsable(true)> _
		Public ReadOnly Property [CLASS]() As String
			Get
				Return CType(PrivateLateBoundObject("__CLASS"), String)
			End Get
		End Property

		<Browsable(true)> _
		Public ReadOnly Property SUPERCLASS() As String
			Get
				Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
			End Get
		End Property

		<Browsable(true)> _
		Public ReadOnly Property DYNASTY() As String
			Get
				Return CType(PrivateLateBoundObject("__DYNASTY"), String)
			End Get
		End Property

		<Browsable(true)> _
		Public ReadOnly Property RELPATH() As String
			Get
				Return CType(PrivateLateBoundObject("__RELPATH"), String)
			End Get
		End Property

		<Browsable(true)> _
		Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
			End Get
		End Property

		<Browsable(true)> _
		Public ReadOnly Property DERIVATION() As String()
			Get
				' The cast succeeds only when the stored value is a String array; DERIVATION is
				' what CheckIfProperClass searches for subclass matches.
				Return CType(PrivateLateBoundObject("__DERIVATION"), String())
			End Get
		End Property

		<Browsable(true)> _
		Public ReadOnly Property [SERVER]() As String
			Get
				Return CType(PrivateLateBoundObject("__SERVER"), String)
			End Get
		End Property

		<Browsable(true)> _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
			End Get
		End Property

		<Browsable(true)> _
		Public ReadOnly Property PATH() As String
			Get
				Return CType(PrivateLateBoundObject("__PATH"), String)
			End Get
		End Property
	End Class

	#End Region

End Class
