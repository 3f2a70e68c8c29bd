' Wraps one instance of the WMI class Win32_BootConfiguration in the root\CimV2 namespace as a
' designer-visible component with typed, read-only properties. The constructors either bind a new
' ManagementObject from a scope, path or key, or adopt an object the caller already holds, and
' they reject anything whose class does not match. Every typed property reads through the shared
' curObj field, so bound and embedded instances behave alike for reading. The shared GetInstances
' and CreateInstance methods pick a scope in the same order: the argument, then StaticScope, then
' a new scope on root\CimV2. Results come back in a nested collection that wraps each raw object
' only when it is read.
Imports System.ComponentModel
Imports System.Management
Imports System.ComponentModel.Design.Serialization
Imports System.Reflection
Imports System.ComponentModel.Design
Imports System.Globalization

Public Class BootConfiguration
	Inherits System.ComponentModel.Component

	''' <summary>
	''' Reads the WMI double-underscore system properties of the same object that curObj points to.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	''' <summary>
	''' Set only when the wrapper is bound rather than embedded. Scope, Path, CommitObject and
	''' Delete act on this object.
	''' </summary>
	Private PrivateLateBoundObject As ManagementObject
	Private AutoCommitProp As Boolean = True
	''' <summary>
	''' Set only by the ManagementBaseObject constructor. isEmbedded then turns Scope, Path and
	''' CommitObject into no-ops.
	''' </summary>
	Private embeddedObj As ManagementBaseObject
	''' <summary>
	''' Points at the backing object, whichever way it was supplied. ManagementClassName and all
	''' typed properties read from here.
	''' </summary>
	Private curObj As ManagementBaseObject
	Private isEmbedded As Boolean = False
	Private Shared CreatedWmiNamespace As [String] = "root\CimV2"
	Private Shared CreatedClassName As [String] = "Win32_BootConfiguration"
	''' <summary>
	''' Shared by every instance and set through StaticScope. It is used by CreateInstance and
	''' GetInstances when no scope is passed.
	''' </summary>
	Private Shared statMgmtScope As ManagementScope = Nothing

	Public Sub New()
		' The DirectCast calls type each Nothing so the three-argument constructor is chosen over
		' the other overloads.
		MyClass.New(DirectCast(Nothing, ManagementScope), DirectCast(Nothing, ManagementPath), DirectCast(Nothing, ObjectGetOptions))
	End Sub
	Public Sub New(ByVal keyName As [String])
		' The key becomes a full object path through ConstructPath, so New("abc") binds to
		' Win32_BootConfiguration.Name="abc" in the default scope.
		MyClass.New(DirectCast(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyName)), DirectCast(Nothing, ObjectGetOptions))
	End Sub
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyName As [String])
		MyClass.New(mgmtScope, New ManagementPath(ConstructPath(keyName)), DirectCast(Nothing, ObjectGetOptions))
	End Sub
	Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		MyClass.New(DirectCast(Nothing, ManagementScope), path, getOptions)
	End Sub
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
		MyClass.New(mgmtScope, path, DirectCast(Nothing, ObjectGetOptions))
	End Sub
	Public Sub New(ByVal path As ManagementPath)
		MyClass.New(DirectCast(Nothing, ManagementScope), path, DirectCast(Nothing, ObjectGetOptions))
	End Sub
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		' The class check runs before curObj is set, so ManagementClassName still returns the
		' built-in class name at this point. A null path skips the check and yields an unbound
		' ManagementObject.
		If (Not path Is Nothing) AndAlso (Not CheckIfProperClass(mgmtScope, path, getOptions)) Then
			Throw New ArgumentException("Class name does not match.")
		End If
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub

	Public Sub New(ByVal theObject As ManagementObject)
		If CheckIfProperClass(theObject) Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub

	''' <summary>
	''' Adopts a plain base object, for example one embedded in another object's property. It has no
	''' path of its own, so Scope and Path return Nothing here.
	''' </summary>
	Public Sub New(ByVal theObject As ManagementBaseObject)
		If CheckIfProperClass(theObject) Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = True
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property OriginatingNamespace As [String]
		Get
			Return "root\CimV2"
		End Get
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ManagementClassName As [String]
		Get
			Dim strRet As String = CreatedClassName
			' Prefers the live __CLASS value when the object has a class path. It falls back to
			' Win32_BootConfiguration when that value is null or empty, or when nothing is bound
			' yet.
			If (Not curObj Is Nothing) AndAlso (Not curObj.ClassPath Is Nothing) Then
				strRet = CStr(curObj("__CLASS"))
				If (strRet Is Nothing) OrElse strRet = String.Empty Then
					strRet = CreatedClassName
				End If
			End If
			Return strRet
		End Get
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property SystemProperties As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property LateBoundObject As ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property Scope As ManagementScope
		Get
			' An embedded object has no ManagementObject of its own, so it reports no scope, and
			' setting a scope on it is ignored.
			If Not isEmbedded Then
				Return PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As ManagementScope)
			If Not isEmbedded Then
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property AutoCommit As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set(ByVal value As Boolean)
			AutoCommitProp = value
		End Set
	End Property

	<Browsable(True)> _
	Public Property Path As ManagementPath
		Get
			If Not isEmbedded Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As ManagementPath)
			If Not isEmbedded Then
				' A new path must name this class or a subclass. Otherwise the setter throws
				' before the bound object changes.
				If Not CheckIfProperClass(DirectCast(Nothing, ManagementScope), value, DirectCast(Nothing, ObjectGetOptions)) Then
					Throw New ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Shared Property StaticScope As ManagementScope
		Get
			Return statMgmtScope
		End Get
		Set(ByVal value As ManagementScope)
			statMgmtScope = value
		End Set
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The BootDirectory property indicates the path to the system files required for booting the system. " & vbLf & "Example: C:\Windows.")> _
	Public ReadOnly Property BootDirectory As [String]
		Get
			' CStr turns a missing or null WMI value into Nothing rather than throwing. The same
			' holds for each string property below.
			Return CStr(curObj("BootDirectory"))
		End Get
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("A short textual description (one-line string) of the CIM_Setting object.")> _
	Public ReadOnly Property Caption As [String]
		Get
			Return CStr(curObj("Caption"))
		End Get
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The ConfigurationPath property indicates the path to the configuration files. This value may be similar to the value in the BootDirectory.")> _
	Public ReadOnly Property ConfigurationPath As [String]
		Get
			Return CStr(curObj("ConfigurationPath"))
		End Get
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("A textual description of the CIM_Setting object.")> _
	Public ReadOnly Property Description As [String]
		Get
			Return CStr(curObj("Description"))
		End Get
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The LastDrive property indicates the last drive letter to which a physical drive is assigned." & vbLf & "Example: E:")> _
	Public ReadOnly Property LastDrive As [String]
		Get
			Return CStr(curObj("LastDrive"))
		End Get
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The Name property indicates the name of the boot configuration. It is an identifier for the boot configuration.")> _
	Public ReadOnly Property Name As [String]
		Get
			Return CStr(curObj("Name"))
		End Get
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The ScratchDirectory property indicates the directory where temporary files can reside during boot time.")> _
	Public ReadOnly Property ScratchDirectory As [String]
		Get
			Return CStr(curObj("ScratchDirectory"))
		End Get
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The identifier by which the CIM_Setting object is known.")> _
	Public ReadOnly Property SettingID As [String]
		Get
			Return CStr(curObj("SettingID"))
		End Get
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The TempDirectory property indicates the directory where temporary files are stored." & vbLf & "Example: C:\TEMP")> _
	Public ReadOnly Property TempDirectory As [String]
		Get
			Return CStr(curObj("TempDirectory"))
		End Get
	End Property

	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		' The fast path compares class names without regard to case under the invariant culture,
		' so a path naming win32_bootconfiguration passes without a WMI round trip. Any other
		' class name falls through to binding the object and inspecting it.
		If (Not path Is Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
			Return True
		Else
			' Reading a property of this new ManagementObject makes the library fetch it from WMI.
			' The check can therefore fail with a WMI exception when the path does not resolve.
			Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function

	Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
		If (Not theObj Is Nothing) AndAlso (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
			Return True
		Else
			' __DERIVATION lists the ancestor classes of the object, so an instance of a class
			' derived from Win32_BootConfiguration is accepted too. The loop returns on the first
			' case-insensitive match and otherwise falls through to False.
			Dim parents As Array = DirectCast(theObj("__DERIVATION"), Array)
			If Not parents Is Nothing Then
				Dim i As Integer = 0
				i = 0
				Do While i < parents.Length
					If String.Compare(CStr(parents.GetValue(i)), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0 Then
						Return True
					End If
					i += 1
				Loop
			End If
		End If
		Return False
	End Function

	<Browsable(True)> _
	Public Sub CommitObject()
		' Put sends the current property values of the bound object back to WMI. For embedded
		' wrappers nothing is written.
		If Not isEmbedded Then
			PrivateLateBoundObject.Put()
		End If
	End Sub

	''' <summary>
	''' Builds a path keyed on Name; for example, keyName abc gives
	''' root\CimV2:Win32_BootConfiguration.Name="abc". The key is inserted between the quotes,
	''' with backslashes and quotes escaped.
	''' </summary>
	Private Shared Function ConstructPath(ByVal keyName As [String]) As [String]
		Dim strPath As String = "root\CimV2:Win32_BootConfiguration"
		strPath = [String].Concat(strPath, ".Name=")
		strPath = [String].Concat(strPath, """")
		' Backslashes are doubled before quotes are escaped. Otherwise the backslash added for a
		' quote would be doubled as well: a"b becomes a\"b as intended, not a\\"b. Calling Replace
		' on a null keyName throws.
		strPath = [String].Concat(strPath, keyName.Replace("\", "\\").Replace("""", "\"""))
		strPath = [String].Concat(strPath, """")
		Return strPath
	End Function

	Public Shared Function GetInstances() As BootConfigurationCollection
		' Both Nothing arguments are typed so that the scope/EnumerationOptions overload is
		' picked, which enumerates all instances of the class.
		Return BootConfiguration.GetInstances(DirectCast(Nothing, ManagementScope), DirectCast(Nothing, EnumerationOptions))
	End Function
	Public Shared Function GetInstances(ByVal condition As [String]) As BootConfigurationCollection
		' Condition-only, property-only and mixed calls all route to the three-argument query
		' overload, with Nothing standing in for the parts not given.
		Return BootConfiguration.GetInstances(DirectCast(Nothing, ManagementScope), condition, DirectCast(Nothing, String()))
	End Function
	Public Shared Function GetInstances(ByVal selectedProperties As [String]()) As BootConfigurationCollection
		Return BootConfiguration.GetInstances(DirectCast(Nothing, ManagementScope), DirectCast(Nothing, [String]), selectedProperties)
	End Function
	Public Shared Function GetInstances(ByVal condition As [String], ByVal selectedProperties As [String]()) As BootConfigurationCollection
		Return BootConfiguration.GetInstances(DirectCast(Nothing, ManagementScope), condition, selectedProperties)
	End Function

	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As BootConfigurationCollection
		' Scope resolution order is: the caller's scope, then StaticScope, then a fresh scope
		' pointed at root\CimV2.
		If DirectCast(mgmtScope, Object) Is Nothing Then
			If statMgmtScope Is Nothing Then
				mgmtScope = New ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As New ManagementPath()
		pathObj.ClassName = "Win32_BootConfiguration"
		pathObj.NamespacePath = "root\CimV2"
		' Enumerates the class itself rather than running a query, so no condition or property
		' list applies on this path.
		Dim clsObject As New ManagementClass(mgmtScope, pathObj, DirectCast(Nothing, ObjectGetOptions))
		If DirectCast(enumOptions, Object) Is Nothing Then
			enumOptions = New EnumerationOptions()
			' Defaults are used only when the caller gives no options. EnsureLocatable asks WMI to
			' return objects that carry their paths, so each wrapped result can later be Put or
			' deleted.
			enumOptions.EnsureLocatable = True
		End If
		Return New BootConfigurationCollection(clsObject.GetInstances(enumOptions))
	End Function
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As [String]) As BootConfigurationCollection
		Return BootConfiguration.GetInstances(mgmtScope, condition, DirectCast(Nothing, [String]()))
	End Function
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties As [String]()) As BootConfigurationCollection
		Return BootConfiguration.GetInstances(mgmtScope, DirectCast(Nothing, [String]), selectedProperties)
	End Function
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As [String], ByVal selectedProperties As [String]()) As BootConfigurationCollection
		If DirectCast(mgmtScope, Object) Is Nothing Then
			If statMgmtScope Is Nothing Then
				mgmtScope = New ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' The class name, condition and property list are passed straight to SelectQuery. The
		' searcher then runs that query in the resolved scope.
		Dim objectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_BootConfiguration", condition, selectedProperties))

		Dim enumOptions As New EnumerationOptions()
		enumOptions.EnsureLocatable = True
		' Caller-supplied options are not accepted on this path. The searcher always uses fresh
		' options with EnsureLocatable set.
		objectSearcher.Options = enumOptions
		Return New BootConfigurationCollection(objectSearcher.[Get]())
	End Function

	<Browsable(True)> _
	Public Shared Function CreateInstance() As BootConfiguration
		Dim mgmtScope As ManagementScope = Nothing
		If statMgmtScope Is Nothing Then
			mgmtScope = New ManagementScope()
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As New ManagementPath(CreatedClassName)
		' The class is bound from the class name alone, relative to the chosen scope.
		' CreateInstance on it returns a new, unsaved instance.
		Dim tmpMgmtClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
		' Because CreateInstance returns a ManagementObject, the more specific constructor is
		' chosen and the wrapper is not embedded. Its values stay local until CommitObject calls
		' Put.
		Return New BootConfiguration(tmpMgmtClass.CreateInstance())
	End Function

	<Browsable(True)> _
	Public Sub Delete()
		PrivateLateBoundObject.Delete()
	End Sub

	''' <summary>
	''' Adapts a ManagementObjectCollection so that callers see BootConfiguration wrappers instead
	''' of raw ManagementObjects. Count and IsSynchronized come from the underlying collection.
	''' </summary>
	Public Class BootConfigurationCollection
		Implements ICollection

		Private ObjectCollection As ManagementObjectCollection

		Public Sub New(ByVal objCollection As ManagementObjectCollection)
			ObjectCollection = objCollection
		End Sub

		Public ReadOnly Property Count As Integer Implements ICollection.Count
			Get
				Return ObjectCollection.Count
			End Get
		End Property

		Public ReadOnly Property IsSynchronized As Boolean Implements ICollection.IsSynchronized
			Get
				Return ObjectCollection.IsSynchronized
			End Get
		End Property

		Public ReadOnly Property SyncRoot As Object Implements ICollection.SyncRoot
			Get
				' Locking goes through this wrapper, not through the inner
				' ManagementObjectCollection.
				Return Me
			End Get
		End Property

		Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
			' First copies the raw objects, then replaces each copied slot in place with a
			' wrapper. With index 2 and a Count of 3, slots 2 through 4 are rewritten. The target
			' array must therefore accept both ManagementObject and BootConfiguration values.
			ObjectCollection.CopyTo(array, index)
			Dim i As Integer
			For i = index To index + ObjectCollection.Count - 1
				array.SetValue(New BootConfiguration(DirectCast(array.GetValue(i), ManagementObject)), i)
			Next i
		End Sub
		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			Return New BootConfigurationEnumerator(ObjectCollection.GetEnumerator())
		End Function

		''' <summary>
		''' Forwards MoveNext and Reset to the library enumerator and wraps only the current
		''' element.
		''' </summary>
		Public Class BootConfigurationEnumerator
			Implements IEnumerator

			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				ObjectEnumerator = objEnum
			End Sub

			Public ReadOnly Property Current As Object Implements IEnumerator.Current
				Get
					' A new wrapper is built on every read of Current. Two reads at the same
					' position give different BootConfiguration objects over the same
					' ManagementObject.
					Return New BootConfiguration(DirectCast(ObjectEnumerator.Current, ManagementObject))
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

	''' <summary>
	''' Delegates every conversion and standard-value query to the converter that TypeDescriptor
	''' returns for the given base type. Only ConvertTo adds behaviour of its own.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter

		Private baseConverter As TypeConverter

		Public Sub New(ByVal baseType As Type)
			baseConverter = TypeDescriptor.GetConverter(baseType)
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
			If Not context Is Nothing Then
				' When a context is supplied and its property descriptor reports that the value
				' should not be serialized, the result is an empty string. In that case the base
				' converter is not consulted.
				If Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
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
	<TypeConverter(GetType(ExpandableObjectConverter))> _
	Public Class ManagementSystemProperties
		''' <summary>
		''' Holds the same object that the outer wrapper reads from. Every getter reads live from
		''' it, so values track that object.
		''' </summary>
		Private PrivateLateBoundObject As ManagementBaseObject

		Public Sub New(ByVal ManagedObject As ManagementBaseObject)
			PrivateLateBoundObject = ManagedObject
		End Sub

		<Browsable(True)> _
		Public ReadOnly Property GENUS As Integer
			Get
				' CInt turns a missing value into 0, while string getters below return Nothing.
				Return CInt(PrivateLateBoundObject("__GENUS"))
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property [CLASS] As [String]
			Get
				Return CStr(PrivateLateBoundObject("__CLASS"))
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property SUPERCLASS As [String]
			Get
				Return CStr(PrivateLateBoundObject("__SUPERCLASS"))
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property DYNASTY As [String]
			Get
				Return CStr(PrivateLateBoundObject("__DYNASTY"))
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property RELPATH As [String]
			Get
				Return CStr(PrivateLateBoundObject("__RELPATH"))
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property PROPERTY_COUNT As Integer
			Get
				Return CInt(PrivateLateBoundObject("__PROPERTY_COUNT"))
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property [DERIVATION] As [String]()
			Get
				' DirectCast requires the stored value to already be a String array. Any other
				' non-null type throws InvalidCastException.
				Return DirectCast(PrivateLateBoundObject("__DERIVATION"), [String]())
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property [SERVER] As [String]
			Get
				Return CStr(PrivateLateBoundObject("__SERVER"))
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property [NAMESPACE] As [String]
			Get
				Return CStr(PrivateLateBoundObject("__NAMESPACE"))
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property [PATH] As [String]
			Get
				Return CStr(PrivateLateBoundObject("__PATH"))
			End Get
		End Property
	End Class
End Class
