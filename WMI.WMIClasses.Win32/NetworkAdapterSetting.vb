Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom


''' <summary>
''' Component wrapper around one Win32_NetworkAdapterSetting instance in root\CimV2. It holds
''' either a bound ManagementObject or an embedded ManagementBaseObject. Property reads go
''' through curObj, so they work in both modes, while Scope, Path and CommitObject only act on a
''' bound object.
''' </summary>
Public Class NetworkAdapterSetting
	Inherits System.ComponentModel.Component
	
	'''<summary>
	''' Wraps the system properties of the WMI object.
	'''</summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	
	''' <summary>
	''' Set only by the path and ManagementObject constructors. It stays Nothing when an
	''' embedded object is wrapped, which is why Scope, Path and CommitObject test isEmbedded
	''' first.
	''' </summary>
	Private PrivateLateBoundObject As ManagementObject
	
	''' <summary>
	''' This value is stored and returned but not read anywhere in this class. Changes are
	''' written only when CommitObject is called.
	''' </summary>
	Private AutoCommitProp As Boolean = true
	
	'''<summary>
	''' The ManagementBaseObject that is being wrapped.
	'''</summary>
	Private embeddedObj As ManagementBaseObject
	
	''' <summary>
	''' Points at either PrivateLateBoundObject or embeddedObj, and is set once by the
	''' constructor. Element, Setting and LateBoundObject all read from here.
	''' </summary>
	Private curObj As ManagementBaseObject
	
	''' <summary>
	''' Indicates if the object was created using an embedded
	''' <see cref="ManagementBaseObject"/> object.
	''' </summary>
	Private isEmbedded As Boolean = false
	
	'''<summary>
	''' Private property to hold the WMI namespace in which the class resides.
	'''</summary>
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	'''<summary>
	''' Private property to hold the name of WMI class which created this class.
	'''</summary>
	Private Shared CreatedClassName As String = "Win32_NetworkAdapterSetting"
	
	'''<summary>
	''' Private member variable to hold the ManagementScope which is used by the various methods.
	'''</summary>
	Private Shared statMgmtScope As ManagementScope = Nothing
	
	Public Sub New()
		' Because the path is Nothing, the class check is skipped and the wrapper holds a
		' ManagementObject with no path.
		Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
	End Sub
	
	'''<summary>
	''' Initializes a new <see cref=" NetworkAdapterSetting"/> class to be bound to a specified WMI object.
	'''</summary>
	'''<param name="keyElement"> The key value of the "Element" part in the ManagementPath.</param>
	'''<param name="keySetting"> The key value of the "Setting" part in the ManagementPath.</param>
	Public Sub New(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
		' The two references become the composite key of the instance path built by
		' ConstructPath.
		Me.New(CType(Nothing, ManagementScope), New ManagementPath(NetworkAdapterSetting.ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
	End Sub
	
	'''<summary>
	''' Initializes a new <see cref=" NetworkAdapterSetting"/> class to be bound to a specified WMI object.
	'''</summary>
	'''<param name="mgmtScope"> The scope of this ManagementPath.</param>
	'''<param name="keyElement"> The key value of the "Element" part in the ManagementPath.</param>
	'''<param name="keySetting"> The key value of the "Setting" part in the ManagementPath.</param>
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
		Me.New(mgmtScope, New ManagementPath(NetworkAdapterSetting.ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
	End Sub
	
	''' <summary>
	''' Initializes a new <see cref=" NetworkAdapterSetting"/> class to be bound to a specified WMI object.
	''' </summary>
	''' <param name="path">Path to instance object.</param>
	''' <param name="getOptions">Options used for retrieval of object.</param>
	Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		Me.New(CType(Nothing, ManagementScope), path, getOptions)
	End Sub
	
	''' <summary>
	''' Initializes a new <see cref=" NetworkAdapterSetting"/> class to be bound to a specified WMI object.
	''' </summary>
	''' <param name="mgmtScope">The scope of this ManagementPath.</param>
	''' <param name="path">Path to instance object.</param>
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
		Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
	End Sub
	
	''' <summary>
	''' Initializes a new <see cref=" NetworkAdapterSetting"/> class to be bound to a specified WMI object.
	''' </summary>
	''' <param name="path">Path to instance object.</param>
	Public Sub New(ByVal path As ManagementPath)
		Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
	End Sub
	
	''' <summary>
	''' Initializes a new <see cref=" NetworkAdapterSetting"/> class to be bound to a specified WMI object.
	''' </summary>
	''' <param name="mgmtScope">The scope of this ManagementPath.</param>
	''' <param name="path">Path to instance object.</param>
	''' <param name="getOptions">Options used for retrieval of object.</param>
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		MyBase.New
		' A Nothing path skips the check entirely. When the path's class name matches, no WMI
		' call is made. Otherwise the check binds a ManagementObject and reads its __CLASS and
		' __DERIVATION, which contacts the WMI service before this constructor has finished.
		If ((Not (path) Is Nothing)  _
					AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
			Throw New ArgumentException("Class name does not match.")
		End If
		' Creating the ManagementObject does not write anything to the repository. Nothing is
		' saved until Put runs in CommitObject.
		Me.PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
		Me.curObj = Me.PrivateLateBoundObject
	End Sub
	
	''' <summary>
	''' Initializes a new <see cref=" NetworkAdapterSetting"/> class to be bound to a specified WMI object.
	''' </summary>
	''' <param name="theObject">An <see cref="ManagementObject"/> instance representing the WMI object.</param>
	Public Sub New(ByVal theObject As ManagementObject)
		MyBase.New
		If (Me.CheckIfProperClass(theObject) = true) Then
			Me.PrivateLateBoundObject = theObject
			Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
			Me.curObj = Me.PrivateLateBoundObject
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	''' <summary>
	''' Initializes a new <see cref=" NetworkAdapterSetting"/> class to wrap an embedded WMI object.
	''' </summary>
	Public Sub New(ByVal theObject As ManagementBaseObject)
		MyBase.New
		If (Me.CheckIfProperClass(theObject) = true) Then
			Me.embeddedObj = theObject
			Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
			Me.curObj = Me.embeddedObj
			' From here on, Scope and Path return Nothing, their setters do nothing, and
			' CommitObject skips Put.
			Me.isEmbedded = true
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	''' <summary>
	''' The name of the WMI namespace used while generating this class.
	''' </summary>
	<BrowsableAttribute(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			Return "root\CimV2"
		End Get
	End Property
	
	'''<summary>
	''' Returns the name of the WMI class used to generate this class.
	'''</summary>
	<BrowsableAttribute(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			Dim strRet As String = CreatedClassName
			If ((Not (curObj) Is Nothing)  _
						AndAlso (Not (curObj.ClassPath) Is Nothing)) Then
				' Uses the live object's __CLASS so that a subclass instance reports its own
				' name. While a constructor runs, curObj is still Nothing, so the class checks
				' compare against the fixed Win32_NetworkAdapterSetting name. The fixed name
				' is also used when __CLASS is Nothing or String.Empty.
				strRet = CType(curObj("__CLASS"),String)
				If ((strRet Is Nothing)  _
							OrElse (strRet = String.Empty)) Then
					strRet = CreatedClassName
				End If
			End If
			Return strRet
		End Get
	End Property
	
	'''<summary>
	''' Property returning the ManagementSystemProperties object containing the system properties of this WMI object.
	'''</summary>
	<BrowsableAttribute(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return Me.PrivateSystemProperties
		End Get
	End Property
	
	'''<summary>
	''' Property returning the underlying WMI object.
	'''</summary>
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			Return Me.curObj
		End Get
	End Property
	
	'''<summary>
	''' The ManagementScope of the object. Returns Nothing for an embedded object.
	'''</summary>
	<BrowsableAttribute(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() As ManagementScope
		Get
			If (Me.isEmbedded = false) Then
				Return Me.PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set
			If (Me.isEmbedded = false) Then
				' For an embedded object the new scope is silently ignored.
				Me.PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	'''<summary>
	''' Property to show the commit behavior for the WMI object.
	'''</summary>
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property AutoCommit() As Boolean
		Get
			Return Me.AutoCommitProp
		End Get
		Set
			Me.AutoCommitProp = value
		End Set
	End Property
	
	'''<summary>
	''' The ManagementPath of the WMI object. Returns Nothing for an embedded object.
	'''</summary>
	<BrowsableAttribute(true)>  _
	Public Property Path() As ManagementPath
		Get
			If (Me.isEmbedded = false) Then
				Return Me.PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			If (Me.isEmbedded = false) Then
				' This runs the same class check as the constructor, so a path of another
				' class throws before the bound object changes.
				If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
					Throw New ArgumentException("Class name does not match.")
				End If
				Me.PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	'''<summary>
	''' Shared property holding the ManagementScope used by the shared methods.
	'''</summary>
	<BrowsableAttribute(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() As ManagementScope
		Get
			Return NetworkAdapterSetting.statMgmtScope
		End Get
		Set
			' The value is shared by every instance in the process. Once it is set,
			' GetInstances and CreateInstance use it whenever no scope is passed.
			NetworkAdapterSetting.statMgmtScope = value
		End Set
	End Property
	
	'''<summary>
	''' Dependency part
	'''</summary>
	<BrowsableAttribute(true),  _
	 DescriptionAttribute("The Element reference represents the properties of anetwork adapter that is using a particular network adapter setting."),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Element() As ManagementPath
		Get
			' The stored reference is parsed into a new ManagementPath on every read. Nothing
			' is returned when the reference is not set.
			If (Not (Me.curObj("Element")) Is Nothing) Then
				Return New ManagementPath(Me.curObj("Element").ToString)
			End If
			Return Nothing
		End Get
	End Property
	
	'''<summary>
	''' Dependency part
	'''</summary>
	<BrowsableAttribute(true),  _
	 DescriptionAttribute("The Setting reference represents the configuration settings used on the network adapter."),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Setting() As ManagementPath
		Get
			' Same rule as Element: a new ManagementPath on each read, or Nothing when unset.
			If (Not (Me.curObj("Setting")) Is Nothing) Then
				Return New ManagementPath(Me.curObj("Setting").ToString)
			End If
			Return Nothing
		End Get
	End Property
	
	'''<summary>
	''' Private method to perform the object path check
	'''</summary>
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		' This is the fast path: a class name already on the path avoids a round trip. Any
		' other path is resolved to a ManagementObject so that derived classes can still pass
		' through the __DERIVATION check.
		If ((Not (path) Is Nothing)  _
					AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			Return Me.CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	''' <summary>
	''' Private method to perform the object class check
	''' </summary>
	Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
		If ((Not (theObj) Is Nothing)  _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' __DERIVATION lists the object's superclasses. An instance of a class derived
			' from Win32_NetworkAdapterSetting is accepted here, with the names compared
			' case-insensitively in the invariant culture.
			Dim parents As System.Array = CType(theObj("__DERIVATION"),System.Array)
			If (Not (parents) Is Nothing) Then
				Dim i As Integer = 0
				For i = 0 To (parents.Length - 1)
					If (String.Compare(CStr(parents.GetValue(i)), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
				Next i
			End If
		End If
		Return false
	End Function
	
	''' <summary>
	''' Saves the WMI object to the WMI repository, unless it is embedded.
	''' </summary>
	<BrowsableAttribute(true)>  _
	Public Sub CommitObject()
		If (Me.isEmbedded = false) Then
			' Put writes the whole object back. For an instance from CreateInstance, this is
			' the call that creates it in the repository.
			Me.PrivateLateBoundObject.Put
		End If
	End Sub
	
	'''<summary>
	''' Private method to compose the WMI path use for initializing the lateBoundObject.
	'''</summary>
	Private Shared Function ConstructPath(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath) As String
		' Worked example: for keys P1 and P2 the result is
		' root\CimV2:Win32_NetworkAdapterSetting.Element="P1",Setting="P2", with backslashes
		' and quotes inside each key escaped. Both keys are
		' required, because ToString is called on each of them.
		Dim strPath As String = "root\CimV2:Win32_NetworkAdapterSetting"
		strPath = (strPath + (".Element=""" + keyElement.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
		strPath = (strPath + (",Setting=""" + keySetting.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
		Return strPath
	End Function
	
	'''<summary>
	''' Returns a collection of NetworkAdapterSetting objects corresponding to the WMI class
	'''</summary>
	Public Shared Function GetInstances() As NetworkAdapterSettingCollection
		Return NetworkAdapterSetting.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function
	
	'''<summary>
	''' Returns a collection of NetworkAdapterSetting objects corresponding to the WMI class
	''' that satisfy the condition specified by the <i>condition</i> parameter.
	'''</summary>
	Public Shared Function GetInstances(ByVal condition As String) As NetworkAdapterSettingCollection
		Return NetworkAdapterSetting.GetInstances(Nothing, condition, Nothing)
	End Function
	
	'''<summary>
	''' Returns a collection of NetworkAdapterSetting objects corresponding to the WMI class,
	''' loading the properties named in <i>selectedProperties</i>.
	'''</summary>
	Public Shared Function GetInstances(ByVal selectedProperties() As String) As NetworkAdapterSettingCollection
		Return NetworkAdapterSetting.GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	'''<summary>
	''' Returns a collection of NetworkAdapterSetting objects corresponding to the WMI class
	''' that satisfy the condition specified by the <i>condition</i> parameter,
	''' loading the properties named in <i>selectedProperties</i>.
	'''</summary>
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As NetworkAdapterSettingCollection
		Return NetworkAdapterSetting.GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	'''<summary>
	''' Returns a collection of NetworkAdapterSetting objects corresponding to the WMI class
	''' in the given scope. The <i>enumOptions</i> parameter is used when further characteristics
	''' of the WMI query are required.
	'''</summary>
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As NetworkAdapterSettingCollection
		' The scope is chosen in this order: the argument, then StaticScope, then a new scope
		' on root\CimV2 of the local computer.
		If (mgmtScope Is Nothing) Then
			If (NetworkAdapterSetting.statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = NetworkAdapterSetting.statMgmtScope
			End If
		End If
		Dim classObj As ManagementClass
		Dim pathObj As ManagementPath = New ManagementPath()
		pathObj.ClassName = "Win32_NetworkAdapterSetting"
		pathObj.NamespacePath = "root\CimV2"
		classObj = New ManagementClass(mgmtScope, pathObj, Nothing)
		If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions()
			' EnsureLocatable is applied only when the caller passes no options, so the
			' returned objects carry path information for later Put or Delete. Options
			' supplied by the caller are used unchanged.
			enumOptions.EnsureLocatable = true
		End If
		Return New NetworkAdapterSettingCollection(classObj.GetInstances(enumOptions))
	End Function
	
	'''<summary>
	''' Returns a collection of NetworkAdapterSetting objects corresponding to the WMI class
	''' in the given scope that satisfy the condition specified by the <i>condition</i> parameter.
	'''</summary>
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As NetworkAdapterSettingCollection
		Return NetworkAdapterSetting.GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	'''<summary>
	''' Returns a collection of NetworkAdapterSetting objects corresponding to the WMI class
	''' in the given scope, loading the properties named in <i>selectedProperties</i>.
	'''</summary>
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As NetworkAdapterSettingCollection
		Return NetworkAdapterSetting.GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	'''<summary>
	''' Returns a collection of NetworkAdapterSetting objects corresponding to the WMI class
	''' in the given scope that satisfy the condition specified by the <i>condition</i> parameter,
	''' loading the properties named in <i>selectedProperties</i>.
	'''</summary>
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As NetworkAdapterSettingCollection
		If (mgmtScope Is Nothing) Then
			If (NetworkAdapterSetting.statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = NetworkAdapterSetting.statMgmtScope
			End If
		End If
		Dim enumOptions As EnumerationOptions
		' SelectQuery turns condition into the WHERE part and selectedProperties into the
		' column list. Nothing for either means no filter or all properties.
		Dim objectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_NetworkAdapterSetting", condition, selectedProperties))
		enumOptions = New EnumerationOptions()
		' Unlike the overload above, this one always builds its own options and always sets
		' EnsureLocatable.
		enumOptions.EnsureLocatable = true
		objectSearcher.Options = enumOptions
		Return New NetworkAdapterSettingCollection(objectSearcher.Get)
	End Function
	
	'''<summary>
	''' Creates a new, uncommitted instance of the WMI class.
	'''</summary>
	<BrowsableAttribute(true)>  _
	Public Shared Function CreateInstance() As NetworkAdapterSetting
		Dim mgmtPath As ManagementPath
		Dim mgmtScope As ManagementScope = Nothing
		If (NetworkAdapterSetting.statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope()
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = NetworkAdapterSetting.statMgmtScope
		End If
		mgmtPath = New ManagementPath(CreatedClassName)
		' The new instance lives only in memory until CommitObject calls Put.
		Return New NetworkAdapterSetting(New ManagementClass(mgmtScope, mgmtPath, Nothing).CreateInstance)
	End Function
	
	'''<summary>
	''' Delete the WMI object from the WMI repository.
	'''</summary>
	<BrowsableAttribute(true)>  _
	Public Sub Delete()
		' This acts on the repository at once, whatever the AutoCommit setting.
		Me.PrivateLateBoundObject.Delete
	End Sub
	
	'''<summary>
	''' Enumerator implementation for enumerating instances of the class.
	'''</summary>
	Public Class NetworkAdapterSettingCollection
		Inherits Object
		Implements ICollection
		
		''' <summary>
		''' Rows are wrapped on demand: the enumerator and CopyTo create a new
		''' NetworkAdapterSetting for each access. Two reads of the same row therefore give
		''' distinct wrappers over their objects.
		''' </summary>
		Private ObjectCollection As ManagementObjectCollection
		
		Public Sub New(ByVal objCollection As ManagementObjectCollection)
			MyBase.New
			Me.ObjectCollection = objCollection
		End Sub
		
		Public ReadOnly Property Count() As Integer Implements ICollection.Count
			Get
				Return Me.ObjectCollection.Count
			End Get
		End Property
		
		Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
			Get
				Return Me.ObjectCollection.IsSynchronized
			End Get
		End Property
		
		Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
			Get
				' Returns this wrapper rather than the inner collection's SyncRoot. Locking on
				' it does not coordinate with code that uses the ManagementObjectCollection
				' directly.
				Return Me
			End Get
		End Property
		
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
			' Raw ManagementObjects are copied in first, then array slots are overwritten with
			' wrappers. The array must therefore accept NetworkAdapterSetting values.
			Me.ObjectCollection.CopyTo(array, index)
			Dim i As Integer = 0
			For i = index To (index + Me.ObjectCollection.Count - 1)
				array.SetValue(New NetworkAdapterSetting(CType(array.GetValue(i),ManagementObject)), i)
			Next i
		End Sub
		
		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			Return New NetworkAdapterSettingEnumerator(Me.ObjectCollection.GetEnumerator)
		End Function
		
		Public Class NetworkAdapterSettingEnumerator
			Inherits Object
			Implements IEnumerator
			
			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New
				Me.ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' A new wrapper, including its class check, is built on every read of
					' Current.
					Return New NetworkAdapterSetting(CType(ObjectEnumerator.Current, ManagementObject))
				End Get
			End Property
			
			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				Return Me.ObjectEnumerator.MoveNext
			End Function
			
			Public Sub Reset() Implements IEnumerator.Reset
				Me.ObjectEnumerator.Reset
			End Sub
		End Class
	End Class
	
	'''<summary>
	''' TypeConverter to handle null values for ValueType properties
	'''</summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		''' <summary>
		''' Every member delegates to the converter for baseType. Only ConvertTo adds a rule of
		''' its own.
		''' </summary>
		Private baseConverter As TypeConverter
		
		Public Sub New(ByVal baseType As Type)
			MyBase.New
			Me.baseConverter = TypeDescriptor.GetConverter(baseType)
		End Sub
		
		Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
			Return Me.baseConverter.CanConvertFrom(context, srcType)
		End Function
		
		Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
			Return Me.baseConverter.CanConvertTo(context, destinationType)
		End Function
		
		Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
			Return Me.baseConverter.ConvertFrom(context, culture, value)
		End Function
		
		Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
			Return Me.baseConverter.CreateInstance(context, dictionary)
		End Function
		
		Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetCreateInstanceSupported(context)
		End Function
		
		Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As PropertyDescriptorCollection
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
		
		Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
			' When a context is given and its property reports that it should not be
			' serialized, an empty string is returned instead of the converted value. Without
			' a context, the call always goes to the base converter.
			If ((Not (context) Is Nothing)  _
						AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
				Return ""
			End If
			Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	''' <summary>
	''' Read-only view of the WMI system properties of the wrapped object.
	''' ExpandableObjectConverter lets a property grid expand it in place.
	''' </summary>
	<TypeConverter(GetType(ExpandableObjectConverter))>  _
	Public Class ManagementSystemProperties
		
		Private PrivateLateBoundObject As ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As ManagementBaseObject)
			MyBase.New
			Me.PrivateLateBoundObject = ManagedObject
		End Sub
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property [GENUS]() As Integer
			Get
				Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property [CLASS]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property [SUPERCLASS]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property [DYNASTY]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property [RELPATH]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property [PROPERTY_COUNT]() As Integer
			Get
				Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property [DERIVATION]() As String()
			Get
				' __DERIVATION arrives as an array and is cast straight to String().
				Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property [SERVER]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property [PATH]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
End Class
