Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDOM
Imports System.Reflection

'''<summary>
'''The Win32_DCOMApplicationLaunchAllowedSetting WMI class represents the setting of a user who is
'''allowed to launch a component of a Win32_DCOMApplication. The Element reference represents the role of the Win32_DCOMApplication and the Setting reference represents the role of a user that can launch that component.
'''</summary>
Public Class DCOMApplicationLaunchAllowedSetting
	Inherits System.ComponentModel.Component
	
	'''<summary>
	'''Private property to hold the WMI namespace in which the class resides.
	'''</summary>
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	'''<summary>
	'''Private property to hold the name of WMI class which created this class.
	'''</summary>
	Private Shared CreatedClassName As String = "Win32_DCOMApplicationLaunchAllowedSetting"
	
	'''<summary>
	'''Private member variable to hold the ManagementScope which is used by the various
	'''methods.
	'''</summary>
	Private Shared statMgmtScope As ManagementScope = Nothing
	
	Private PrivateSystemProperties As ManagementSystemProperties
	
	Private PrivateLateBoundObject As ManagementObject
	
	Private AutoCommitProp As Boolean
	
	'''<summary>
	'''The embedded WMI object
	'''</summary>
	Private embeddedObj As ManagementBaseObject
	
	Private curObj As ManagementBaseObject
	
	Private isEmbedded As Boolean
	
	Public Sub New()
		' This builds an unbound object with no scope, path or options. It must be given a path
		' before it can be read, saved or deleted.
		Me.New(CType(Nothing,ManagementScope), CType(Nothing,ManagementPath), CType(Nothing,ObjectGetOptions))
	End Sub
	
	'''<summary>
	'''This Constructor is used if an abstract path is known
	'''</summary>
	Public Sub New(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
		Me.New(CType(Nothing,ManagementScope), New ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing,ObjectGetOptions))
	End Sub
	
	'''<summary>
	'''This Constructor is used if an abstract path is known
	'''</summary>
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath)
		Me.New(mgmtScope, New ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing,ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		Me.New(CType(Nothing,ManagementScope), path, getOptions)
	End Sub
	
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
		Me.New(mgmtScope, path, CType(Nothing,ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal path As ManagementPath)
		Me.New(CType(Nothing,ManagementScope), path, CType(Nothing,ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		MyBase.New
		AutoCommitProp = true
		isEmbedded = false
		' A Nothing path skips the class check, so the parameterless constructor yields an unbound
		' object. Any other path must name this WMI class or a class derived from it. At this
		' point curObj is still Nothing, so the check compares against the fixed class name.
		If ((Not (path) Is Nothing)  _
					AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
			Throw New System.ArgumentException("Class name does not match.")
		End If
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub
	
	'''<summary>
	'''This Constructor can be used to initialize an object using a ManagementObject
	'''</summary>
	Public Sub New(ByVal theObject As ManagementObject)
		MyBase.New
		AutoCommitProp = true
		isEmbedded = false
		' Only objects of this class or a derived class are accepted. Any other object raises
		' ArgumentException before any field is set.
		If (CheckIfProperClass(theObject) = True) Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	'''<summary>
	'''This Constructor can be used to initialize an object using a ManagementBaseObject
	'''</summary>
	Public Sub New(ByVal theObject As ManagementBaseObject)
		MyBase.New
		AutoCommitProp = true
		isEmbedded = false
		If (CheckIfProperClass(theObject) = True) Then
			embeddedObj = theObject
			' In embedded mode only curObj and the system properties are set.
			' PrivateLateBoundObject stays Nothing, so Scope, Path, CommitObject and Delete cannot
			' reach WMI.
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = true
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	'''<summary>
	'''Property returns the namespace of the WMI class.
	'''</summary>
	<Browsable(true)>  _
	<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			' This is the fixed namespace, even when the object was bound through a scope on
			' another namespace.
			Return "root\CimV2"
		End Get
	End Property
	
	'''<summary>
	'''Property returns the Class name of the WMI class.
	'''</summary>
	<Browsable(true)>  _
	<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			Dim strRet As String = CreatedClassName
			' The fixed class name is returned when there is no object, no class path, or an empty
			' __CLASS. Only a populated __CLASS overrides it.
			If (curObj Is Nothing) = false Then
				If (curObj.ClassPath Is Nothing) = false Then
					strRet = CType(curObj("__CLASS"),String)
					If (((strRet Is Nothing)  _
								OrElse (strRet = String.Empty)) = true) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property
	
	'''<summary>
	'''Property pointing to an embedded object to get System properties of the WMI object.
	'''</summary>
	<Browsable(true)>  _
	<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property
	
	'''<summary>
	'''Property returning the underlying lateBound object.
	'''</summary>
	<Browsable(false)>  _
	<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property
	
	<Browsable(true)>  _
	<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() As ManagementScope
		Get
			' An embedded object has no scope, so Nothing is returned and the setter ignores the
			' value.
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
	
	'''<summary>
	'''Property to show the commit behavior for the WMI object. If true, WMI object will be
	'''automatically saved after each property modification.(ie. Put() is called after modification of a property).
	'''</summary>
	<Browsable(false)>  _
	<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
	'''<summary>
	'''Property pointing to the WMI object path.
	'''</summary>
	<Browsable(true)>  _
	Public Property Path() As ManagementPath
		Get
			' An embedded object has no path, so Nothing is returned and assignments are ignored.
			If (isEmbedded = false) Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			If (isEmbedded = false) Then
				' A new path is checked against the class before it is applied. A path naming
				' another class may query WMI through the default scope.
				If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
					Throw New System.ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	'''<summary>
	'''Public static scope property which is used by the various methods.
	'''</summary>
	<Browsable(true)>  _
	<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() As ManagementScope
		Get
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property
	
	'''<summary>
	'''The Element reference represents the role of the Win32_DCOMApplication
	'''</summary>
	<Browsable(true)>  _
	<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	<DescriptionAttribute("The Element reference represents the role of the Win32_DCOMApplication")>  _
	Public ReadOnly Property Element() As ManagementPath
		Get
			' The reference is stored as a path string. Each read builds a new ManagementPath, so
			' changing the returned path does not change the object.
			If ((Not (curObj("Element")) Is Nothing)  _
						= true) Then
				Return New ManagementPath(curObj("Element").ToString())
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	'''<summary>
	'''The Setting reference represents the role of a user that can launch a component grouped under 
	'''the associated Win32_DCOMApplication
	'''</summary>
	<Browsable(true)>  _
	<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	<DescriptionAttribute("The Setting reference represents the role of a user that can launch a componen" &  _
		"t grouped under the associated Win32_DCOMApplication")>  _
	Public ReadOnly Property Setting() As ManagementPath
		Get
			If ((Not (curObj("Setting")) Is Nothing)  _
						= true) Then
				' Each read builds a new ManagementPath, so changing the returned path does not
				' change the object.
				Return New ManagementPath(curObj("Setting").ToString())
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	'''<summary>
	'''Method checking if passed path matches an existing className.
	'''</summary>
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal [path] As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		' A path whose class name matches, ignoring case and using the invariant culture, is
		' accepted without contacting WMI. Any other path is fetched through the given scope and
		' options, and the fetched object's __CLASS and __DERIVATION decide. That fallback needs a
		' working connection.
		If ((Not ([path] Is Nothing)) _
					AndAlso (String.Compare([path].ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			Return Me.CheckIfProperClass(New ManagementObject(mgmtScope, [path], OptionsParam))
		End If
	End Function
	
	'''<summary>
	'''Method checking if passed path matches an existing className.
	'''</summary>
	Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
		If ((Not (theObj) Is Nothing)  _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' __DERIVATION lists the ancestor classes of the object. A match here accepts
			' instances of classes derived from Win32_DCOMApplicationLaunchAllowedSetting, not
			' only the class itself.
			Dim arrClassNames As Array = CType(theObj("__DERIVATION"),Array)
			If ((Not (arrClassNames) Is Nothing)  _
						AndAlso (0 < arrClassNames.Length)) Then
				Dim strClass As String
				For Each strClass In arrClassNames
					If (String.Compare(strClass, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
				Next
			End If
		End If
		Return false
	End Function
	
	'''<summary>
	'''In Place Save WMI object attributes to the WMI system.
	'''</summary>
	<Browsable(true)>  _
	Public Sub CommitObject()
		' An embedded object has no path of its own to save to, so nothing is written for it.
		If (isEmbedded = false) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	'''<summary>
	'''Private method to Construct path.
	'''</summary>
	Private Shared Function ConstructPath(ByVal keyElement As ManagementPath, ByVal keySetting As ManagementPath) As String
		' Worked example: keys "A" and "B" give
		' "root\CimV2:Win32_DCOMApplicationLaunchAllowedSetting.Element="A",Setting="B"". Each key
		' is appended as its ToString text in double quotes, with backslashes and quotes escaped,
		' and both keys must be non-Nothing.
		Dim RetStr As String = "root\CimV2:Win32_DCOMApplicationLaunchAllowedSetting"
		RetStr = (RetStr + ".Element=")
		RetStr = (RetStr + """" + keyElement.ToString.Replace("\", "\\").Replace("""", "\""") + """")
		RetStr = (RetStr + ",Setting=")
		RetStr = (RetStr + """" + keySetting.ToString.Replace("\", "\\").Replace("""", "\""") + """")
		Return RetStr
	End Function
	
	'''<summary>
	'''Static method to get a collection that contains all the instances of this WMI class on the management path
	'''</summary>
	Public Shared Function GetInstances() As DCOMApplicationLaunchAllowedSettingCollection
		Return DCOMApplicationLaunchAllowedSetting.GetInstances(CType(Nothing,ManagementScope), CType(Nothing,EnumerationOptions))
	End Function
	
	'''<summary>
	'''Static method to get a collection that contains all the instances of this WMI class on the management path
	'''</summary>
	Public Shared Function GetInstances(ByVal condition As String) As DCOMApplicationLaunchAllowedSettingCollection
		Return DCOMApplicationLaunchAllowedSetting.GetInstances(Nothing, condition, Nothing)
	End Function
	
	'''<summary>
	'''Static method to get a collection that contains all the instances of this WMI class on the management path
	'''</summary>
	Public Shared Function GetInstances(ByVal selectedProperties() As String) As DCOMApplicationLaunchAllowedSettingCollection
		Return DCOMApplicationLaunchAllowedSetting.GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	'''<summary>
	'''Static method to get a collection that contains all the instances of this WMI class on the management path
	'''</summary>
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As DCOMApplicationLaunchAllowedSettingCollection
		Return DCOMApplicationLaunchAllowedSetting.GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	'''<summary>
	'''Static method to get a collection that contains all the instances of this WMI class on the management path
	'''</summary>
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As DCOMApplicationLaunchAllowedSettingCollection
		' The scope is chosen in this order: the argument, then StaticScope, then a new local
		' scope on root\CimV2. The same order is used by every GetInstances overload and by
		' CreateInstance.
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As ManagementPath = New ManagementPath()
		pathObj.ClassName = "Win32_DCOMApplicationLaunchAllowedSetting"
		pathObj.NamespacePath = "root\CimV2"
		Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
		' EnsureLocatable makes WMI return each instance with its path, so items can later be
		' saved or deleted. This default applies only when the caller passes Nothing. Caller
		' options are used exactly as given.
		If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions()
			enumOptions.EnsureLocatable = true
		End If
		Return New DCOMApplicationLaunchAllowedSettingCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	'''<summary>
	'''Static method to get a collection that contains all the instances of this WMI class on the management path
	'''</summary>
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As DCOMApplicationLaunchAllowedSettingCollection
		Return DCOMApplicationLaunchAllowedSetting.GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	'''<summary>
	'''Static method to get a collection that contains all the instances of this WMI class on the management path
	'''</summary>
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As DCOMApplicationLaunchAllowedSettingCollection
		Return DCOMApplicationLaunchAllowedSetting.GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	'''<summary>
	'''Static method to get a collection that contains all the instances of this WMI class on the management path
	'''</summary>
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As DCOMApplicationLaunchAllowedSettingCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' The condition is the WHERE text without the keyword, and Nothing or empty means no
		' filter. A Nothing selectedProperties selects every property.
		Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_DCOMApplicationLaunchAllowedSetting", condition, selectedProperties))
		' These options replace the searcher defaults, so this overload always requests locatable
		' objects and takes no caller options.
		Dim enumOptions As EnumerationOptions = New EnumerationOptions()
		enumOptions.EnsureLocatable = true
		ObjectSearcher.Options = enumOptions
		Return New DCOMApplicationLaunchAllowedSettingCollection(ObjectSearcher.Get)
	End Function
	
	<Browsable(true)>  _
	Public Shared Function CreateInstance() As DCOMApplicationLaunchAllowedSetting
		Dim mgmtScope As ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope()
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
		' The new instance exists only in memory until CommitObject is called. Because it is a
		' ManagementObject, the non-embedded constructor is used, so Put and Path work on it.
		Return New DCOMApplicationLaunchAllowedSetting(tmpMgmtClass.CreateInstance)
	End Function
	
	<Browsable(true)>  _
	Public Sub Delete()
		' This requires an object built from a path or a ManagementObject. An embedded wrapper has
		' no late-bound object to delete.
		PrivateLateBoundObject.Delete
	End Sub
	
	'''<summary>
	'''Enumerator implementation enabling enumeration of instances of a WMI class.
	'''</summary>
	Public Class DCOMApplicationLaunchAllowedSettingCollection
		Implements ICollection
		
		Private ObjectCollection As ManagementObjectCollection
		
		Public Sub New(ByVal objCollection As ManagementObjectCollection)
			MyBase.New
			Me.ObjectCollection = objCollection
		End Sub
		
		Public ReadOnly Property Count() As Integer Implements ICollection.Count
			Get
				' Count on a ManagementObjectCollection walks the results to count them, so it can
				' cost a round of enumeration.
				Return Me.ObjectCollection.Count
			End Get
		End Property
		
		Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
			Get
				Return Me.ObjectCollection.IsSynchronized
			End Get
		End Property
		
		''' <summary>
		''' The lock object is this wrapper, not the inner collection.
		''' </summary>
		Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
			Get
				Return Me
			End Get
		End Property
		
		''' <summary>
		''' The raw ManagementObjects are copied first and then replaced by wrappers in the same
		''' array. The array's element type must accept both, for example Object().
		''' </summary>
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
			Me.ObjectCollection.CopyTo(array, index)
			Dim i As Integer
			For i = index To (index + Me.ObjectCollection.Count - 1)
				array.SetValue(New DCOMApplicationLaunchAllowedSetting(CType(array.GetValue(i),ManagementObject)), i)
			Next
		End Sub
		
		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			Return New DCOMApplicationLaunchAllowedSettingEnumerator(Me.ObjectCollection.GetEnumerator)
		End Function
		
		'''<summary>
		'''Enumerator implementation for enumeration of instances of a WMI class.
		'''</summary>
		Public Class DCOMApplicationLaunchAllowedSettingEnumerator
			Implements IEnumerator
			
			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New
				Me.ObjectEnumerator = objEnum
			End Sub
			
			''' <summary>
			''' Each read of Current builds a new wrapper. Two reads give distinct objects over the
			''' same ManagementObject.
			''' </summary>
			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					Return New DCOMApplicationLaunchAllowedSetting(CType(ObjectEnumerator.Current,ManagementObject))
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
	
	'''<summary>
	'''TypeConverter to handle null values for ValueType properties
	'''</summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		Private baseConverter As TypeConverter
		
		''' <summary>
		''' The converter for the property's type is fixed here, and every member except ConvertTo
		''' delegates to it.
		''' </summary>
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
		
		Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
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
		
		'''<summary>
		'''Converts the given value object to the specified type, using the arguments
		'''</summary>
		Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
			' When the designer says the property should not be serialized, an empty string is
			' shown. This keeps a null value-type property blank instead of displaying a default
			' such as 0 or False.
			If ((Not (context) Is Nothing)  _
						AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
				Return ""
			End If
			Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	'''<summary>
	'''Embedded class to represent WMI system Properties.
	'''</summary>
	<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
	Public Class ManagementSystemProperties
		
		Private PrivateLateBoundObject As ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As ManagementBaseObject)
			MyBase.New
			PrivateLateBoundObject = ManagedObject
		End Sub
		
		'''<summary>
		'''Property to expose the TYPE of WMI object.
		'''Name		: __GENUS
		'''SystemProperty	: TYPE
		''' </summary>
		<Browsable(true)>  _
		ReadOnly Property GENUS() As Integer
			Get
				Return CType(PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property
		
		'''<summary>
		'''Property to expose the CLASS of WMI object.
		'''Name		: __CLASS
		'''SystemProperty	: CLASS
		''' </summary>
		<Browsable(true)>  _
		ReadOnly Property [CLASS]() As String
			Get
				Return CType(PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		'''<summary>
		'''Property to expose the SUPERCLASS of WMI object.
		'''Name		: __SUPERCLASS
		'''SystemProperty	: SUPERCLASS
		''' </summary>
		<Browsable(true)>  _
		ReadOnly Property SUPERCLASS() As String
			Get
				Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		'''<summary>
		'''Property to expose the DYNASTY of WMI object.
		'''Name		: __DYNASTY
		'''SystemProperty	: DYNASTY
		''' </summary>
		<Browsable(true)>  _
		ReadOnly Property DYNASTY() As String
			Get
				Return CType(PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		'''<summary>
		'''Property to expose the RELPATH of WMI object.
		'''Name		: __RELPATH
		'''SystemProperty	: RELPATH
		''' </summary>
		<Browsable(true)>  _
		ReadOnly Property RELPATH() As String
			Get
				Return CType(PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		'''<summary>
		'''Property to expose the PROPERTY_COUNT of WMI object.
		'''Name		: __PROPERTY_COUNT
		'''SystemProperty	: PROPERTY_COUNT
		''' </summary>
		<Browsable(true)>  _
		ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		'''<summary>
		'''Property to expose the DERIVATION of WMI object.
		'''Name		: __DERIVATION
		'''SystemProperty	: DERIVATION
		''' </summary>
		<Browsable(true)>  _
		ReadOnly Property DERIVATION() As String()
			Get
				Return CType(PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property
		
		'''<summary>
		'''Property to expose the SERVER of WMI object.
		'''Name		: __SERVER
		'''SystemProperty	: SERVER
		''' </summary>
		<Browsable(true)>  _
		ReadOnly Property SERVER() As String
			Get
				Return CType(PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property
		
		'''<summary>
		'''Property to expose the NAMESPACE of WMI object.
		'''Name		: __NAMESPACE
		'''SystemProperty	: NAMESPACE
		''' </summary>
		<Browsable(true)>  _
		ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property
		
		'''<summary>
		'''Property to expose the PATH of WMI object.
		'''Name		: __PATH
		'''SystemProperty	: PATH
		''' </summary>
		<Browsable(true)>  _
		ReadOnly Property PATH() As String
			Get
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
End Class
