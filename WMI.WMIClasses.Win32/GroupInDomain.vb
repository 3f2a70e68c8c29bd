' Wraps one Win32_GroupInDomain association instance from the root\CimV2 WMI namespace as a
' component, and exposes its two reference keys as ManagementPath values. Each constructor either
' binds a live ManagementObject through a scope, path and options, or wraps an embedded
' ManagementBaseObject; curObj holds whichever object the property getters read. For an embedded
' object isEmbedded is True, and Scope, Path and CommitObject then do nothing. The shared
' GetInstances overloads resolve a scope (the argument, else StaticScope, else a new root\CimV2
' scope) and return a nested collection whose enumerator wraps each ManagementObject only when it
' is read.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Collections
Imports System.Globalization
Imports System.Management
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.Reflection


Public Class GroupInDomain
	Inherits System.ComponentModel.Component
	
	'Private property to hold the WMI namespace in which the class resides.
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	'Private property to hold the name of WMI class which created this class.
	Private Shared CreatedClassName As String = "Win32_GroupInDomain"
	
	'Private member variable to hold the ManagementScope which is used by the various methods.
	Private Shared statMgmtScope As ManagementScope = Nothing
	
       ''' <summary>
       ''' It is built over the same object that curObj points to, so system property reads follow
       ''' the bound object or the embedded one.
       ''' </summary>
       Private PrivateSystemProperties As ManagementSystemProperties
	
	''' <summary>
	''' Only the scope/path constructor and the ManagementObject constructor set this field, which
	''' is why Scope, Path and CommitObject check isEmbedded before they touch it.
	''' </summary>
	Private PrivateLateBoundObject As ManagementObject
	
	Private AutoCommitProp As Boolean = True
	
	'The default Constructor
	Public Sub New()
		' With a Nothing path the full constructor skips the class check, so the result is a
		' component that is not bound to any instance path.
		Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
	End Sub
	
	'The Constructor when the key ManagementPath objects are passed in
	Public Sub New(ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath)
		' ConstructPath puts Win32_GroupInDomain in the path, and curObj is still Nothing during
		' construction, so the check compares against CreatedClassName. It matches on the cheap
		' name comparison and never fetches the object.
		Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, ObjectGetOptions))
	End Sub
	
	'The Constructor when the key ManagementPath objects and a ManagementScope are passed in
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath)
		Me.New(mgmtScope, New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, ObjectGetOptions))
	End Sub
	
	'The Constructor when a ManagementPath object and an ObjectGetOptions object are passed in
	Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		Me.New(CType(Nothing, ManagementScope), path, getOptions)
	End Sub
	
	'The Constructor when a ManagementScope object and a ManagementPath object are passed in
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
		Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
	End Sub
	
	'The Constructor when a ManagementPath is passed in
	Public Sub New(ByVal path As ManagementPath)
		Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
	End Sub
	
	'The Constructor when a ManagementPath, ManagementScope, and ObjectGetOptions are passed in
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		MyBase.New()
		' The check runs only when a path is given. An unbound object built from a Nothing path is
		' accepted without one.
		If (path Is Nothing) = False Then
			' The check runs before anything is stored, so a mismatch throws and leaves the
			' component with no bound object.
			If CheckIfProperClass(mgmtScope, path, getOptions) <> True Then
				Throw New ArgumentException("Class name does not match.")
			End If
		End If
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		' curObj is set last and points to the same reference as PrivateLateBoundObject. Every
		' property getter reads through it.
		curObj = PrivateLateBoundObject
	End Sub
	
	'The Constructor when a ManagementObject is passed in
	Public Sub New(ByVal theObject As ManagementObject)
		MyBase.New()
		' The check accepts the exact class, or any class whose __DERIVATION list contains it.
		If CheckIfProperClass(theObject) = True Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
               Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
       ''' <summary>
       ''' embeddedObj is set only by the ManagementBaseObject constructor. curObj holds whichever
       ''' object the getters read, and isEmbedded becomes True only in that same constructor.
       ''' </summary>
       Dim embeddedObj As ManagementBaseObject
       Dim curObj As ManagementBaseObject
	Dim isEmbedded As Boolean = False
	
	'The Constructor when a ManagementBaseObject is passed in
	Public Sub New(ByVal theObject As ManagementBaseObject)
		MyBase.New()
		If CheckIfProperClass(theObject) = True Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			' From here on Scope and Path return Nothing, their setters are ignored and
			' CommitObject writes nothing, because there is no instance path to act on.
			isEmbedded = True
		Else
               Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	'The property that returns the namespace
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property OriginatingNamespace() As String
		Get
			' The value is a fixed literal, not the bound scope's namespace, so it stays
			' root\CimV2 even when the object was reached through another scope.
			OriginatingNamespace = "root\CimV2"
		End Get
	End Property
	
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(True)> Public ReadOnly Property ManagementClassName() As String
		Get
			' During construction curObj is Nothing, so class checks made then compare against
			' Win32_GroupInDomain.
			If curObj Is Nothing = True Then
				ManagementClassName = CreatedClassName
			Else
				If (Not curObj.ClassPath Is Nothing) Then
					' Once the component is bound, the instance's own __CLASS is returned. A later
					' check in the Path setter therefore compares against that name, which can be
					' a derived class name.
					ManagementClassName = CType(curObj("__CLASS"), String)
					If ((ManagementClassName Is Nothing) OrElse (ManagementClassName Is System.String.Empty)) = True Then
						ManagementClassName = CreatedClassName
					End If
				Else
					ManagementClassName = CreatedClassName
				End If
			End If
		End Get
	End Property
	
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			SystemProperties = PrivateSystemProperties
		End Get
	End Property
	
	''' <summary>
	''' The getter returns curObj, so callers get the embedded object or the bound ManagementObject,
	''' whichever the constructor stored.
	''' </summary>
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			'return the lateBoundObject
			LateBoundObject = curObj
		End Get
	End Property
	
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property Scope() As ManagementScope
		Get
			' An embedded object has no scope of its own, so Nothing is returned rather than
			' reading the unset PrivateLateBoundObject.
			If isEmbedded = False Then
				Scope = PrivateLateBoundObject.Scope
			Else
				Scope = Nothing
			End If
		End Get
		Set(ByVal value As ManagementScope)
			If isEmbedded = False Then
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property AutoCommit() As Boolean
		Get
			AutoCommit = AutoCommitProp
		End Get
		Set(ByVal value As Boolean)
			AutoCommitProp = value
		End Set
	End Property
	
	<Browsable(True)> Public Property Path() As ManagementPath
		Get
			If isEmbedded = False Then
				Path = PrivateLateBoundObject.Path
			Else
				Path = Nothing
			End If
		End Get
		Set(ByVal value As ManagementPath)
			If isEmbedded = False Then
				' The check uses the current class name. If the new path names a different class
				' or no class, CheckIfProperClass fetches the object with the default scope to
				' read its __CLASS and __DERIVATION before the path is accepted.
				If CheckIfProperClass(Nothing, value, Nothing) <> True Then
					Throw New ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	''' <summary>
	''' Setting this changes the default scope for every later GetInstances and CreateInstance call
	''' that passes no scope.
	''' </summary>
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Shared Property StaticScope() As ManagementScope
		Get
			StaticScope = statMgmtScope
		End Get
		Set(ByVal value As ManagementScope)
			statMgmtScope = value
		End Set
	End Property
	
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The Antecedent reference represents the domain the user account exists in.")> Public ReadOnly Property GroupComponent() As ManagementPath
		Get
			' The reference property holds a WMI object path string, which is parsed into a new
			' ManagementPath on each read. Changing the returned path does not change the
			' instance, and both keys are read-only here.
			If curObj("GroupComponent") Is Nothing = False Then
				GroupComponent = New ManagementPath(curObj("GroupComponent").ToString())
			Else
				GroupComponent = Nothing
			End If
		End Get
	End Property
	
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The Dependent reference represents the group accounts that exists on the domain.")> Public ReadOnly Property PartComponent() As ManagementPath
		Get
			' This works the same way as GroupComponent: each read parses the stored reference
			' string again, and the getter returns Nothing when the property has no value.
			If curObj("PartComponent") Is Nothing = False Then
				PartComponent = New ManagementPath(curObj("PartComponent").ToString())
			Else
				PartComponent = Nothing
			End If
		End Get
	End Property
	
	''' <summary>
	''' The first step is a case-insensitive compare of the path's class name, so
	''' "win32_groupindomain.GroupComponent=..." matches. Only when that fails is a ManagementObject
	''' built and its class data inspected.
	''' </summary>
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		If (path Is Nothing) = False Then
			If String.Compare(path.ClassName, ManagementClassName, True, CultureInfo.InvariantCulture) = 0 Then
				CheckIfProperClass = True
				Exit Function
			End If
		End If
		' Indexing the new ManagementObject in the other overload makes the library fetch it from
		' WMI, so this branch needs the path to resolve to a real instance.
		CheckIfProperClass = CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
	End Function
	
	'Returns true if the passed ManagementBaseObject is derived from the class represented by this class
	Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
		Dim DerivationList As System.Array
		If (theObj Is Nothing) = False Then
			' CType of a missing __CLASS gives Nothing, which String.Compare never reports as
			' equal to a non-empty name, so control falls through to the derivation list.
			If String.Compare(CType(theObj("__CLASS"), String), ManagementClassName, True, CultureInfo.InvariantCulture) = 0 Then
				CheckIfProperClass = True
				Exit Function
			End If
		End If
		DerivationList = CType(theObj("__DERIVATION"), System.Array)
		If (DerivationList Is Nothing) = False Then
			Dim i As Integer = 0
			' The loop stops at the first case-insensitive match. An empty list leaves the result
			' False.
			For i = 0 To DerivationList.Length - 1
				If String.Compare(CType(DerivationList.GetValue(i), String), ManagementClassName, True, CultureInfo.InvariantCulture) = 0 Then
					CheckIfProperClass = True
					Exit Function
				End If
			Next i
		End If
		CheckIfProperClass = False
	End Function
	
	<Browsable(True)> Public Sub CommitObject()
		If isEmbedded = False Then
			' Put writes the object's current property values back to WMI at its path. Embedded
			' objects are skipped because they have no path.
			PrivateLateBoundObject.Put()
		End If
	End Sub
	
	Private Shared Function ConstructPath(ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath) As String
		' For example, keys G and P give
		' "root\CimV2:Win32_GroupInDomain.GroupComponent="G",PartComponent="P"", with
		' backslashes and quotes inside each key escaped. ToString is
		' called on both keys, so neither may be Nothing.
		Dim strPath As String = "root\CimV2:Win32_GroupInDomain"
		' Backslashes are escaped before quotes so that the backslash added before a quote is not
		' doubled. A key a"b becomes a\"b, while the reverse order would give a\\"b.
		strPath = strPath & ".GroupComponent=" & Chr(34) & keyGroupComponent.ToString().Replace("\", "\\").Replace(Chr(34), "\" & Chr(34)) & Chr(34)
		strPath = strPath & ",PartComponent=" & Chr(34) & keyPartComponent.ToString().Replace("\", "\\").Replace(Chr(34), "\" & Chr(34)) & Chr(34)
		ConstructPath = strPath
	End Function
	
	Public Shared Function GetInstances() As GroupInDomainCollection
		' With no scope and no options, this enumerates every instance in the resolved scope with
		' no filter.
		GetInstances = GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String) As GroupInDomainCollection
		' A Nothing selectedProperties list means all properties are selected.
		GetInstances = GetInstances(Nothing, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal selectedProperties() As String) As GroupInDomainCollection
		GetInstances = GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As GroupInDomainCollection
		GetInstances = GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	''' <summary>
	''' The scope is resolved in this order: the argument, then StaticScope, then a new scope.
	''' Caller-supplied options are used as given.
	''' </summary>
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As GroupInDomainCollection
		If mgmtScope Is Nothing Then
			If statMgmtScope Is Nothing Then
				' The new scope is not stored in statMgmtScope, so each such call creates a fresh
				' one.
				mgmtScope = New ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As New ManagementPath()
		pathObj.ClassName = "Win32_GroupInDomain"
		pathObj.NamespacePath = "root\CimV2"
		Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
		If enumOptions Is Nothing Then
			enumOptions = New EnumerationOptions()
			' EnsureLocatable makes each returned object carry its path, which Path, CommitObject
			' and Delete depend on.
			enumOptions.EnsureLocatable = True
		End If
		GetInstances = New GroupInDomainCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As GroupInDomainCollection
		GetInstances = GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As GroupInDomainCollection
		GetInstances = GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	''' <summary>
	''' Unlike the class enumeration overload, this one takes no options; EnsureLocatable is always
	''' set here.
	''' </summary>
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As GroupInDomainCollection
		If mgmtScope Is Nothing Then
			If statMgmtScope Is Nothing Then
				mgmtScope = New ManagementScope()
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' SelectQuery builds WQL from the parts. With condition and selectedProperties both
		' Nothing it selects every property of every instance, much like the class enumeration.
		Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_GroupInDomain", condition, selectedProperties))
		Dim enumOptions As New EnumerationOptions()
		enumOptions.EnsureLocatable = True
		ObjectSearcher.Options = enumOptions
		GetInstances = New GroupInDomainCollection(ObjectSearcher.Get())
	End Function
	
	''' <summary>
	''' A new instance is created in memory from the class definition and wrapped through the
	''' ManagementObject constructor, which passes because its __CLASS is Win32_GroupInDomain.
	''' Nothing is written to WMI until CommitObject runs.
	''' </summary>
	<Browsable(True)> Public Shared Function CreateInstance() As GroupInDomain
		Dim mgmtScope As ManagementScope = Nothing
		If statMgmtScope Is Nothing Then
			mgmtScope = New ManagementScope()
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		' The path holds only the class name; the namespace comes from the scope.
		Dim mgmtPath As New ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
		CreateInstance = New GroupInDomain(tmpMgmtClass.CreateInstance())
	End Function
	
	<Browsable(True)> Public Sub Delete()
		' This removes the instance from WMI through its path.
		PrivateLateBoundObject.Delete()
	End Sub
	
       ''' <summary>
       ''' The collection wraps a ManagementObjectCollection without copying it. Wrappers are
       ''' created only when items are enumerated or copied out.
       ''' </summary>
       Public Class GroupInDomainCollection
           Implements System.Collections.ICollection
           Private ObjectCollection As ManagementObjectCollection
		
           Public Sub New(ByVal objCollection As ManagementObjectCollection)
               ObjectCollection = objCollection
           End Sub
		
           Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
               Get
                   Count = ObjectCollection.Count
               End Get
           End Property
		
           Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
               Get
                   IsSynchronized = ObjectCollection.IsSynchronized
               End Get
           End Property
		
           Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
               Get
                   ' It returns the wrapper itself rather than the inner collection's root, so
                   ' locking it does not synchronise with code that locks the
                   ' ManagementObjectCollection.
                   SyncRoot = Me
               End Get
           End Property
		
           ''' <summary>
           ''' Raw ManagementObjects are copied first, and then each slot from index onward is
           ''' replaced by a wrapper. The array must therefore accept both types, for example
           ''' Object(). With index 2 and three items, slots 2 to 4 are filled and then wrapped.
           ''' </summary>
           Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
               ObjectCollection.CopyTo(array, index)
               Dim i As Integer
               For i = index To index + ObjectCollection.Count - 1 Step 1
                   array.SetValue(New GroupInDomain(CType(array.GetValue(i), ManagementObject)), i)
               Next i
           End Sub
		
           Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.ICollection.GetEnumerator
               ' The inner enumerator is wrapped so that callers receive GroupInDomain values
               ' instead of raw ManagementObjects.
               GetEnumerator = New GroupInDomainCollection.GroupInDomainEnumerator(ObjectCollection.GetEnumerator())
           End Function
		
           Public Class GroupInDomainEnumerator
               Implements System.Collections.IEnumerator
               Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
			
               Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                   ObjectEnumerator = objEnum
               End Sub
			
               Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                   Get
                       ' A new wrapper is built on every read of Current, and it runs the class
                       ' check each time. Two reads at the same position give distinct wrappers
                       ' over one ManagementObject.
                       Current = New GroupInDomain(CType(ObjectEnumerator.Current, _
                                                         ManagementObject))
                   End Get
               End Property
			
               Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                   MoveNext = ObjectEnumerator.MoveNext()
               End Function
			
               Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                   ObjectEnumerator.Reset()
               End Sub
           End Class
       End Class
	
	''' <summary>
	''' Every member passes straight through to the converter of the base type, except ConvertTo.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		Private baseConverter As TypeConverter
		
		Public Sub New(ByVal baseType As Type)
			MyBase.New()
			' The base converter is chosen once, from the type given at construction.
			baseConverter = TypeDescriptor.GetConverter(baseType)
		End Sub
		
		Public Overrides Function CanConvertFrom(ByVal context As  _
																							  ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
			CanConvertFrom = baseConverter.CanConvertFrom(context, _
																				srcType)
		End Function
		
		Public Overrides Function CanConvertTo(ByVal context As  _
																							ITypeDescriptorContext, ByVal destinationType As  _
																							System.Type) As Boolean
			CanConvertTo = baseConverter.CanConvertTo(context, destinationType)
		End Function
		
		Public Overrides Function ConvertFrom(ByVal context As  _
																							  ITypeDescriptorContext, ByVal culture As  _
																							CultureInfo, ByVal value As Object) As Object
			ConvertFrom = baseConverter.ConvertFrom(context, culture, _
													 value)
		End Function
		
		Public Overrides Function CreateInstance(ByVal context As  _
																							ITypeDescriptorContext, ByVal dictionary As IDictionary) As  _
																							Object
			CreateInstance = baseConverter.CreateInstance(context, dictionary)
		End Function
		
		Public Overrides Function GetCreateInstanceSupported(ByVal  _
																							  context As ITypeDescriptorContext) As Boolean
			GetCreateInstanceSupported = baseConverter.GetCreateInstanceSupported( _
																				   context)
		End Function
		
		Public Overrides Function GetProperties(ByVal context As  _
																							ITypeDescriptorContext, ByVal value As Object, ByVal  _
																							attributeVar() As Attribute) As PropertyDescriptorCollection
			GetProperties = baseConverter.GetProperties(context, value, _
													  attributeVar)
		End Function
		
		Public Overrides Function GetPropertiesSupported(ByVal context  _
																								 As ITypeDescriptorContext) As Boolean
			GetPropertiesSupported = baseConverter.GetPropertiesSupported( _
																								context)
		End Function
		
		Public Overrides Function GetStandardValues(ByVal context  _
																							  As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
			GetStandardValues = baseConverter.GetStandardValues(context)
		End Function
		
		Public Overrides Function GetStandardValuesExclusive(ByVal  _
																							  context As ITypeDescriptorContext) As Boolean
			GetStandardValuesExclusive = baseConverter. _
																	  GetStandardValuesExclusive(context)
		End Function
		
		Public Overrides Function GetStandardValuesSupported(ByVal  _
																								 context As ITypeDescriptorContext) As Boolean
			GetStandardValuesSupported = baseConverter. _
																				 GetStandardValuesSupported(context)
		End Function
		
		Public Overrides Function ConvertTo(ByVal context As  _
																						  ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal  _
																						value As Object, ByVal destinationType As System.Type) As Object
			' When a context is supplied and its property reports that its value should not be
			' serialized, an empty string is returned instead of converting the value.
			If (Not (context) Is Nothing) AndAlso (Not  _
											(context.PropertyDescriptor.ShouldSerializeValue( _
											context.Instance))) Then
				Return ""
			End If
			ConvertTo = baseConverter.ConvertTo(context, culture, value, _
													destinationType)
		End Function
	End Class
	
	''' <summary>
	''' This class gives a typed, read-only view of the WMI system properties. Each getter reads the
	''' wrapped object live, with no caching, and the ExpandableObjectConverter lets a property grid
	''' expand it.
	''' </summary>
	<TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> Public Class ManagementSystemProperties
		Private PrivateLateBoundObject As System.Management.ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
			MyBase.New()
			PrivateLateBoundObject = ManagedObject
		End Sub
		
		<Browsable(True)> Public ReadOnly Property GENUS() As Integer
			Get
				' In Visual Basic, CType of Nothing to Integer gives 0, so a missing __GENUS reads
				' as 0. PROPERTY_COUNT behaves the same way.
				Return CType(PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property
		
		<Browsable(True)> Public ReadOnly Property [CLASS]() As String
			Get
				Return CType(PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		<Browsable(True)> Public ReadOnly Property SUPERCLASS() As String
			Get
				Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		<Browsable(True)> Public ReadOnly Property DYNASTY() As String
			Get
				Return CType(PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		<Browsable(True)> Public ReadOnly Property RELPATH() As String
			Get
				Return CType(PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		<Browsable(True)> Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				Return Ctype(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		<Browsable(True)> Public ReadOnly Property DERIVATION() As String()
			Get
				' These are the ancestor class names that CheckIfProperClass scans as an Array.
				Return CType(PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property
		
		<Browsable(True)> Public ReadOnly Property [SERVER]() As String
			Get
				Return CType(PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property
		
		<Browsable(True)> Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property
		
		<Browsable(True)> Public ReadOnly Property PATH() As String
			Get
				' __PATH is the full object path including server and namespace, while RELPATH
				' holds only the class and keys.
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
End Class
