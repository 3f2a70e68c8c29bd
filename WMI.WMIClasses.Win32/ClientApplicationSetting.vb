' Wraps the WMI class Win32_ClientApplicationSetting in the root\CimV2 namespace as a strongly
' typed component. An instance is bound either to a live ManagementObject, found by path, by its
' Application and Client key pair, or passed in directly, or to an embedded ManagementBaseObject.
' Whichever object is active is held in curObj, and every data property reads through it, while
' isEmbedded turns off scope, path and commit handling. Shared GetInstances and CreateInstance
' methods resolve a scope in a fixed order: the argument, then StaticScope, then a new root\CimV2
' scope. They return wrappers, or a collection that wraps each raw object as it is enumerated or
' copied. Nested classes expose the double-underscore system properties and a type converter that
' forwards to the converter of another type.
Imports System.ComponentModel
Imports System.Management

#Region " Win32_ClientApplicationSetting "
Public Class ClientApplicationSetting
	Inherits Component
	''' <summary>
	''' System-property view over the same object that curObj points to; every constructor builds
	''' it, so SystemProperties is available whichever constructor ran.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	''' <summary>
	''' Live WMI object for non-embedded instances; the ManagementBaseObject constructor leaves it
	''' Nothing.
	''' </summary>
	Private PrivateLateBoundObject As ManagementObject
	Private AutoCommitProp As Boolean = True
	Private embeddedObj As ManagementBaseObject

       ''' <summary>
       ''' Single object that ManagementClassName, Application and Client read from: the late-bound
       ''' object, or the embedded one when isEmbedded is True.
       ''' </summary>
       Private curObj As ManagementBaseObject
	''' <summary>
	''' Set to True only by the ManagementBaseObject constructor; after that Scope and Path return
	''' Nothing, their setters do nothing, and CommitObject skips Put.
	''' </summary>
	Private isEmbedded As Boolean = False
	Private Shared CreatedWmiNamespace As String= "root\CimV2"
	Private Shared CreatedClassName As String= "Win32_ClientApplicationSetting"
	''' <summary>
	''' Shared default scope, set through StaticScope and used by all the shared factory methods
	''' when they get no scope of their own.
	''' </summary>
	Private Shared statMgmtScope As ManagementScope = Nothing
	
	'-------------------------------------------------------------
	Public Sub New()
           ' With every argument Nothing the class check is skipped, because path is Nothing, and
           ' an unbound ManagementObject is created.
           Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
	End Sub 

	'-------------------------------------------------------------
	Public Sub New(ByVal keyApplication As ManagementPath,ByVal keyClient As ManagementPath)
           ' ConstructPath turns the two key references into a full object path string, which the
           ' main constructor then checks and binds.
           Me.New(CType(Nothing, ManagementScope), New ManagementPath(ClientApplicationSetting.ConstructPath(keyApplication,keyClient)), CType(Nothing, ObjectGetOptions))
	End Sub

	'-------------------------------------------------------------
	Public Sub New(ByVal mgmtScope As ManagementScope,ByVal keyApplication As ManagementPath,ByVal keyClient As ManagementPath)
           Me.New(mgmtScope, New ManagementPath(ClientApplicationSetting.ConstructPath(keyApplication,keyClient)), CType(Nothing, ObjectGetOptions))
	End Sub

	'-------------------------------------------------------------
	Public Sub New(ByVal path As ManagementPath,ByVal getOptions As ObjectGetOptions)
           Me.New(CType(Nothing, ManagementScope), path, getOptions)
	End Sub 

	'-------------------------------------------------------------
	Public Sub New(ByVal mgmtScope As ManagementScope,ByVal path As ManagementPath)
           Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
	End Sub 
	
	'-------------------------------------------------------------
	Public Sub New(ByVal path As ManagementPath)
           Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
	End Sub 
	
	'-------------------------------------------------------------
	Public Sub New(ByVal mgmtScope As ManagementScope,ByVal path As ManagementPath,ByVal getOptions As ObjectGetOptions)
		' The class check runs before binding, and while it runs curObj is still Nothing, so
		' ManagementClassName falls back to Win32_ClientApplicationSetting as the name to compare
		' against.
		MyBase.New()
		If Not (path Is Nothing) Then
			' A path whose class name matches passes on the name alone; any other path makes
			' CheckIfProperClass fetch the object and inspect __CLASS and __DERIVATION, so a path
			' to a derived class is also accepted.
			If CheckIfProperClass(mgmtScope, path, getOptions) <> True Then
				Throw New ArgumentException("Class name does not match.")
			End If
		End If
		' The object is built from the same scope, path and options that were used for the check.
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub 

	'-------------------------------------------------------------
	Public Sub New(ByVal theObject As ManagementObject)
		MyBase.New()
		' Accepts the object if its own class or any class in its __DERIVATION list matches,
		' ignoring case.
		If CheckIfProperClass(theObject) = True Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
               curObj = PrivateLateBoundObject
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub

	'-------------------------------------------------------------
	Public Sub New(ByVal theObject As ManagementBaseObject)
		MyBase.New()
		If CheckIfProperClass(theObject) = True Then
			' The embedded object becomes both the system-property source and curObj;
			' PrivateLateBoundObject is left unset.
			embeddedObj = theObject
			PrivateSystemProperties= New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = True
		Else 
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub

	'-------------------------------------------------------------
	<browsable(True), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			' Fixed text, not read from the wrapped object.
			Return "root\CimV2"
		End Get
	End Property
	
	'-------------------------------------------------------------
	<browsable(True), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Falls back to the fixed class name when there is no object, the object has no class
			' path, or __CLASS is Nothing or empty; an unbound object created with no path
			' therefore reports Win32_ClientApplicationSetting.
			Dim strRet As String = CreatedClassName				
			If Not (curObj Is Nothing) Then
				If Not (curObj.ClassPath Is Nothing) Then
					strRet = CStr(curObj("__CLASS"))
					If (((strRet Is Nothing) OrElse (strRet = String.Empty))) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property	

	'-------------------------------------------------------------
	<browsable(True), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties 
		Get
			Return PrivateSystemProperties
		End Get
	End Property

	'-------------------------------------------------------------
	<browsable(False), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As ManagementBaseObject 
		Get
			Return curObj
		End Get
	End Property

	'-------------------------------------------------------------
	<browsable(True), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() As ManagementScope
		Get
			' Embedded objects carry no scope of their own, so Nothing is returned here and the
			' setter ignores the value it is given.
			If (isEmbedded = False) Then
				Return PrivateLateBoundObject.Scope
			Else 
				Return Nothing
			End If
		End Get
		Set 
			If (isEmbedded = False) Then
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	'-------------------------------------------------------------
	<browsable(False), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property

	'-------------------------------------------------------------
	<browsable(true)>  _
	Public Property Path() As ManagementPath
		Get
			' Embedded objects have no path; the getter returns Nothing and the setter leaves
			' everything unchanged.
			If (isEmbedded = False) Then
				Return PrivateLateBoundObject.Path
			Else 
				Return Nothing
			End If
		End Get
		Set
			If (isEmbedded = False) Then
				' The new path is validated with the default scope and options before it is
				' assigned; a mismatch throws and leaves the old path in place.
				If (CheckIfProperClass(Nothing, value, Nothing) = True) Then
					PrivateLateBoundObject.Path = value
				Else 
					Throw New ArgumentException("Class name does not match.")
				End If
			End If
		End Set
	End Property

	'-------------------------------------------------------------
	<browsable(true), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() As ManagementScope 
		Get
			' Shared across all instances; changing it affects later GetInstances and
			' CreateInstance calls that pass no scope.
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property

	'-------------------------------------------------------------
	<browsable(True), _
	Description("The Application reference represents the DCOM application containing configuration options of the executable."), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Application() As ManagementPath 
		Get
			' The reference is stored as path text, so a new ManagementPath is parsed from it on
			' each read; an unset reference gives Nothing.
			If(Not(curObj("Application") Is Nothing)) Then
				Return New ManagementPath(curObj("Application").ToString())
			Else
				Return Nothing
			End If
		End Get
	End Property

	'-------------------------------------------------------------
	<browsable(True), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("The Client reference represents an executable that uses DCOM settings.")>  _
	Public ReadOnly Property Client() As ManagementPath 
		Get
			' Parsed the same way as Application, with a new ManagementPath on each read and
			' Nothing when the value is unset.
			If(Not(curObj("Client") Is Nothing)) Then
				Return New ManagementPath(curObj("Client").ToString())
			Else
				Return Nothing
			End If
		End Get
	End Property

	'-------------------------------------------------------------
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope,ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		' Fast path: matches path.ClassName against the expected name, ignoring case under the
		' invariant culture, so a path such as
		' root\CimV2:Win32_ClientApplicationSetting.Application="A",Client="B" passes without
		' contacting WMI. Any other path is turned into a ManagementObject and handed to the
		' object overload.
		If ((Not (path Is Nothing)) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return True
           Else
               Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function

	'--------------------------------------------------------------
	Private Function CheckIfProperClass(ByVal theObj as ManagementBaseObject) As Boolean
		' Compares __CLASS first, then each entry of __DERIVATION, the list of ancestor classes,
		' so an object of a subclass whose ancestors include Win32_ClientApplicationSetting
		' returns True.
		If ((Not(theObj Is Nothing)) AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, True, Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return True
		Else 
			Dim parentClasses As Array = CType(theObj("__DERIVATION"), Array)
			If (Not(parentClasses Is Nothing)) Then
				Dim count As Integer = 0
				For count = 0 To parentClasses.Length - 1
					If (String.Compare(CType(parentClasses.GetValue(count) ,String), Me.ManagementClassName, True, Globalization.CultureInfo.InvariantCulture) = 0) Then
						Return True
					End If
				Next
			End If
		End If
		Return False
	End Function

	'--------------------------------------------------------------
	<browsable(True)>  _
	Public Sub CommitObject()
		' Put writes the current property values of the bound object back to WMI; an embedded
		' object has nothing of its own to write back to.
		If (isEmbedded = False) Then
			PrivateLateBoundObject.Put()
		End If
	End Sub

	'--------------------------------------------------------------
	Private shared Function ConstructPath(ByVal keyApplication As ManagementPath,ByVal keyClient As ManagementPath) As String
		Dim strPath As String = "root\CimV2:Win32_ClientApplicationSetting"
		' Keys are inserted as their ToString text, with backslashes and double quotes escaped,
		' enclosed in double quotes. For example, Application A and Client B give
		' root\CimV2:Win32_ClientApplicationSetting.Application="A",Client="B". Both keys must
		' be non-Nothing, or ToString throws.
		strPath = String.Concat(strPath, String.Concat(".Application=", String.Concat("""", keyApplication.ToString().Replace("\", "\\").Replace("""", "\"""), """")))
		strPath = String.Concat(strPath, String.Concat(",Client=", String.Concat("""", keyClient.ToString().Replace("\", "\\").Replace("""", "\"""), """")))
		Return strPath
	End Function

	'--------------------------------------------------------------
	Public Class ClientApplicationSettingCollection
		Implements ICollection
		''' <summary>
		''' Underlying collection; its items stay raw ManagementObjects until they are enumerated or
		''' copied.
		''' </summary>
		Private ObjectCollection As ManagementObjectCollection

		'--------------------------------------------------------------
		Public Sub New(ByVal objCollection as ManagementObjectCollection)
			MyBase.New()
			ObjectCollection = objCollection
		End Sub

		'--------------------------------------------------------------
		Public ReadOnly Property Count() As Integer Implements ICollection.Count
			Get
				Return ObjectCollection.Count
			End Get
		End Property
	
		'--------------------------------------------------------------
		Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
			Get
				Return ObjectCollection.IsSynchronized
			End Get
		End Property

		'--------------------------------------------------------------
		Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
			Get
				' Returns this wrapper, not the underlying collection, as the lock object.
				Return Me
			End Get
		End Property

		'--------------------------------------------------------------
		Public Sub CopyTo(ByVal array As Array,ByVal index As Integer) Implements ICollection.CopyTo
			Dim I As Integer = 0
			' Raw objects are copied first, then each slot from index to index plus Count minus
			' one is overwritten with a wrapper; with index 2 and Count 3, slots 2, 3 and 4 are
			' replaced. The array must therefore accept both ManagementObject and
			' ClientApplicationSetting values.
			ObjectCollection.CopyTo(array, index)
			For I = index To index + ObjectCollection.Count - 1
				array.SetValue(New ClientApplicationSetting(CType(array.GetValue(I), ManagementObject)), I)
			Next I
		End Sub 
  
		'--------------------------------------------------------------
		Public Function GetEnumerator() As IEnumerator Implements ICollection.GetEnumerator 
			' Wraps the underlying enumerator so that callers see ClientApplicationSetting items.
			Return New ClientApplicationSettingEnumerator(ObjectCollection.GetEnumerator)
		End Function

		'--------------------------------------------------------------
		Public Class ClientApplicationSettingEnumerator
			Implements IEnumerator
			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New()
				ObjectEnumerator = objEnum
			End Sub

			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' A new wrapper is built on every read of Current, so two reads at the same
					' position give distinct wrappers over the same ManagementObject.
					Return New ClientApplicationSetting(CType(ObjectEnumerator.Current, ManagementObject))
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

	'--------------------------------------------------------------
	Public Shared Function GetInstances() As ClientApplicationSettingCollection 
		' Passing Nothing for both defers the scope and options choice to the overload below.
		Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function
	Public Shared Function GetInstances(ByVal condition As String) As ClientApplicationSettingCollection
		Return GetInstances(Nothing, condition, Nothing)
	End Function
	Public Shared Function GetInstances(Byval selectedProperties As String()) As ClientApplicationSettingCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	Public Shared Function GetInstances(byval condition As String, Byval selectedProperties As String()) As ClientApplicationSettingCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope,ByVal enumOptions As EnumerationOptions) As ClientApplicationSettingCollection
		' Scope resolution order: the argument, then StaticScope, then a new scope on root\CimV2.
		If mgmtScope Is Nothing Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope()
                   mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
           Dim pathObj As ManagementPath = New ManagementPath()
		pathObj.ClassName = "Win32_ClientApplicationSetting"
		pathObj.NamespacePath = "root\CimV2"
		Dim classObj As New ManagementClass(mgmtScope, pathObj, Nothing)
		' Default options set EnsureLocatable, so each returned object carries a path that later
		' Put or Delete calls can use; options passed in by the caller are used unchanged.
		If (enumOptions Is Nothing) Then
               enumOptions = New EnumerationOptions()
			enumOptions.EnsureLocatable = True
		End If
		Return New ClientApplicationSettingCollection(classObj.GetInstances(enumOptions))
	End Function
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope,  ByVal condition As String) As ClientApplicationSettingCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope,  ByVal selectedProperties As String()) As ClientApplicationSettingCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope,  ByVal condition As String, ByVal selectedProperties As String()) As ClientApplicationSettingCollection
		' Same scope resolution as the enumeration overload.
		If mgmtScope Is Nothing Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope()
                   mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
           ' The condition becomes the WHERE clause of a SelectQuery and selectedProperties limits
           ' the columns returned.
           Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_ClientApplicationSetting", condition, selectedProperties))
		Dim enumOptions As New EnumerationOptions()
		enumOptions.EnsureLocatable = True
		' These query overloads always use their own EnsureLocatable options; a caller has no way
		' to supply different ones.
		ObjectSearcher.Options = enumOptions
		Return New ClientApplicationSettingCollection(ObjectSearcher.Get())
	End Function
	
	'-------------------------------------------------------------
	<browsable(True)>  _
	Public Shared Function CreateInstance() As ClientApplicationSetting 
		Dim mgmtScope As ManagementScope = Nothing
		' Same scope choice as GetInstances, but without a scope argument: StaticScope if set,
		' otherwise a new scope on root\CimV2.
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope()
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
           Dim pathObj As New ManagementPath(CreatedClassName)
           Dim classObj As New ManagementClass(mgmtScope, pathObj, Nothing)
           ' ManagementClass.CreateInstance returns a ManagementObject, so the non-embedded
           ' constructor is used; the new instance exists only locally until CommitObject calls
           ' Put.
           Return New ClientApplicationSetting(classObj.CreateInstance())
	End Function

	'-------------------------------------------------------------
	<browsable(True)>  _
	Public Sub Delete()
		' Removes the bound instance from WMI through the live object.
		PrivateLateBoundObject.Delete()
	End Sub

	'---------------------------------------------------------------
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		''' <summary>
		''' Converter for the type passed to the constructor; every override except ConvertTo
		''' forwards to it unchanged.
		''' </summary>
		Dim baseConverter As TypeConverter

		Public Sub New(ByVal baseType As Type)
			MyBase.New()
               baseConverter = TypeDescriptor.GetConverter(baseType)
		End Sub

		Public Overloads Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
               Return baseConverter.CanConvertFrom(context, srcType)
		End Function 

		Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
               Return baseConverter.CanConvertTo(context, destinationType)
		End Function

		Public Overloads Overrides Function ConvertFrom( _
			ByVal context As ITypeDescriptorContext, _
			ByVal culture As Globalization.CultureInfo,  _
			ByVal value As Object) As Object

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

		Public Overloads Overrides Function ConvertTo( _
			ByVal context As ITypeDescriptorContext, _
			ByVal culture As Globalization.CultureInfo, _
			ByVal value As Object, _
			ByVal destinationType As Type) As Object

			' When a context is given and its property descriptor reports that the value should
			' not be serialized, an empty string is returned instead of the converted value.
			If Not(context Is Nothing) AndAlso Not(context.PropertyDescriptor.ShouldSerializeValue(context.Instance)) Then
				Return ""
			End If
               Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class

	'---------------------------------------------------------------
	<TypeConverter(GetType(ExpandableObjectConverter))> _
	Public Class ManagementSystemProperties 
		''' <summary>
		''' Reads the double-underscore system properties of the wrapped object on each access;
		''' nothing is cached.
		''' </summary>
		Private PrivateLateBoundObject As ManagementBaseObject

		Public Sub New(ByVal ManagedObject As ManagementBaseObject) 
			MyBase.New()
			PrivateLateBoundObject = ManagedObject
		End Sub

		<browsable(True)>  _
		Public ReadOnly Property GENUS() As Integer 
			Get
				Return CType(PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property
		
		<browsable(True)>  _
		Public ReadOnly Property [CLASS]() As String 
			Get
				Return CType(PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		<browsable(True)>  _
		Public ReadOnly Property SUPERCLASS() As String 
			Get
				Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property

		<browsable(True)>  _
		Public ReadOnly Property DYNASTY() As String 
			Get
				Return CType(PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		<browsable(True)>  _
		Public ReadOnly Property RELPATH() As String 
			Get
				Return CType(PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		<browsable(True)>  _
		Public ReadOnly Property PROPERTY_COUNT() As Integer 
			Get
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property

		''' <summary>
		''' Ancestor class names, the same array that CheckIfProperClass scans for a match.
		''' </summary>
		<browsable(True)>  _
		Public ReadOnly Property DERIVATION() As String() 
			Get
				Return CType(PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property

		<browsable(True)>  _
		Public ReadOnly Property SERVER() As String 
			Get
				Return CType(PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property
		
		<browsable(True)>  _
		Public ReadOnly Property [NAMESPACE]() As String 
			Get
				Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property

		''' <summary>
		''' Full object path text as reported by the object, unlike the Path property of the outer
		''' class, which returns a ManagementPath.
		''' </summary>
		<browsable(True)>  _
		Public ReadOnly Property PATH() As String 
			Get
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
End Class
#End Region
