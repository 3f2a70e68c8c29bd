Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization


'''<summary>
''' <para>Represents a generic event occurred to the IP Route Table for IPv4.</para>
''' <para>Early bound class for the WMI class 'Win32_IP4RouteTableEvent'.</para>
'''</summary>
Public Class IP4RouteTableEvent
	Inherits System.ComponentModel.Component
	
	'''****************************
	''' Private variables
	'''<summary>
	''' <para>Holds the System Properties.</para>
	'''</summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	
	'''<summary>
	''' <para>Holds the underlying management object.</para>
	'''</summary>
	Private PrivateLateBoundObject As ManagementObject
	
	'''<summary>
	''' <para>Specifies whether to automatically commit every change in property value.</para>
	'''</summary>
	Private AutoCommitProp As Boolean = True
	
	'''<summary>
	''' <para>Holds outer object, this object can be a parent of current object .</para>
	'''</summary>
	Private embeddedObj As System.Management.ManagementBaseObject
	
	'''<summary>
	''' <para>Holds a current object.</para>
	'''</summary>
	Private curObj As System.Management.ManagementBaseObject
	
	'''<summary>
	''' <para>Indicates if provided embedded object or not.</para>
	'''</summary>
	Private isEmbedded As Boolean = False
	
	'''****************************
	''' Constructors
	'''<summary>
	''' <para>Initializes a new instance using the default binding.</para>
	'''</summary>
	Public Sub New()
		' With no scope, path or options, the object starts unbound and no class check
		' happens.
		Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	'''<summary>
	''' <para>Initializes a new instance for the specified management path and options.</para>
	'''</summary>
	Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
	End Sub
	
	'''<summary>
	''' <para>Initializes a new instance for the specified management scope and path.</para>
	'''</summary>
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
		Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	'''<summary>
	''' <para>Initializes a new instance for the specified management path.</para>
	'''</summary>
	Public Sub New(ByVal path As System.Management.ManagementPath)
		Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	'''<summary>
	''' <para>Initializes a new instance for the specified management scope, path and options.</para>
	'''</summary>
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		MyBase.New
		' The class is checked only when a path is given. With no path, the ManagementObject
		' is created unbound and no check happens.
		If ((Not (path) Is Nothing)  _
					AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
			Throw New System.ArgumentException("Class name does not match.")
		End If
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		' curObj is what every property getter and setter reads. For a bound object it is the
		' same object as PrivateLateBoundObject.
		curObj = PrivateLateBoundObject
	End Sub
	
	'''<summary>
	''' <para>Initializes a new instance wrapping the given management object.</para>
	'''</summary>
	Public Sub New(ByVal theObject As System.Management.ManagementObject)
		MyBase.New
		If (CheckIfProperClass(theObject) = true) Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	'''<summary>
	''' <para>Initializes a new instance wrapping the given embedded object.</para>
	'''</summary>
	Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
		MyBase.New
		If (CheckIfProperClass(theObject) = true) Then
			' When wrapping an embedded object, PrivateLateBoundObject stays Nothing. Scope
			' and Path then return Nothing, their setters do nothing, and commits are skipped.
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			' Every property now reads and writes the embedded object, and isEmbedded turns
			' off all Put, Scope and Path access.
			curObj = embeddedObj
			isEmbedded = true
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	'''****************************
	''' Property sets and gets
	'''<summary>
	''' <para>Gets the namespace path.</para>
	'''</summary>
	'''<value>
	''' Always returns 'root\CimV2'.
	'''</value>
	<BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			' This is a constant and is not read from the wrapped object, so it stays the same
			' even for an object in another namespace.
			Return "root\CimV2"
		End Get
	End Property
	
	'''<summary>
	''' <para>Gets the name of the class.</para>
	'''</summary>
	'''<value>
	''' Defaults to 'Win32_IP4RouteTableEvent'.
	'''</value>
	<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), BrowsableAttribute(true)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' While a constructor is running, curObj is still Nothing, so the class checks
			' compare against CreatedClassName. After that, the name comes from the wrapped
			' object's __CLASS.
			Dim strRet As String = CreatedClassName
			If (Not (curObj) Is Nothing) Then
				If (Not (curObj.ClassPath) Is Nothing) Then
					strRet = CType(curObj("__CLASS"),String)
					' A missing or empty __CLASS falls back to the built-in class name instead
					' of returning Nothing.
					If ((strRet Is Nothing)  _
								OrElse (strRet = String.Empty)) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property
	
	'''<summary>
	''' <para>Gets the system properties collection, giving access to system properties 
	''' such as __GENUS, __CLASS, __SUPERCLASS, __DYNASTY, __RELPATH, __PROPERTY_COUNT, 
	''' __DERIVATION, __SERVER, __NAMESPACE and __PATH.</para>
	''' </summary>
	<BrowsableAttribute(true), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemProperties() As IP4RouteTableEvent.ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property
	
	'''<summary>
	''' <para>Gets the underlying late bound object.</para>
	'''</summary>
	<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
		Get
			' This returns the embedded object or the bound one, whichever this instance
			' wraps.
			Return curObj
		End Get
	End Property
	
	'''<summary>
	''' <para>Sets and gets the scope of the underlying object.</para>
	'''</summary>
	<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), BrowsableAttribute(true)>  _
	Public Property Scope() As System.Management.ManagementScope
		Get
			' An embedded object has no scope of its own, so Nothing is returned and a set is
			' ignored.
			If (isEmbedded = false) Then
				Return PrivateLateBoundObject.Scope
			End If
			Return Nothing
		End Get
		Set
			If (isEmbedded = false) Then
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	'''<summary>
	''' <para>Sets and gets the property value that specifies whether to automatically commit object changes.</para>
	'''</summary>
	<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), BrowsableAttribute(false)>  _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
	'''<summary>
	''' <para>Sets and gets the path of the object.</para>
	'''</summary>
	<BrowsableAttribute(true)>  _
	Public Property Path() As System.Management.ManagementPath
		Get
			' An embedded object has no path, so Nothing is returned, and a set is ignored
			' without any class check.
			If (isEmbedded = false) Then
				Return PrivateLateBoundObject.Path
			End If
			Return Nothing
		End Get
		Set
			If (isEmbedded = false) Then
				' The check passes a Nothing scope and options, not this object's current
				' Scope, so any fetch it needs uses the default scope.
				If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
					Throw New System.ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	'''<summary>
	''' <para>Sets and gets the static scope of the class.</para>
	'''</summary>
	<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), BrowsableAttribute(true)>  _
	Public Shared Property StaticScope() As System.Management.ManagementScope
		Get
			' This value is shared by every instance and thread. Only GetInstances and
			' CreateInstance read it, and only when no scope is passed. The constructors never
			' use it.
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property
	
	'''<summary>
	''' <para>Sets and gets the security descriptor of the event.</para>
	'''</summary>
	<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), BrowsableAttribute(true)>  _
	Public Property SECURITY_DESCRIPTOR() As Byte()
		Get
			' An unset descriptor comes back as Nothing, not as an empty array.
			Return CType(curObj("SECURITY_DESCRIPTOR"),Byte())
		End Get
		Set
			curObj("SECURITY_DESCRIPTOR") = value
			' A write reaches WMI only for a bound, non-embedded object with AutoCommit on.
			' Otherwise the value stays in curObj until CommitObject is called, and for an
			' embedded object this class never writes it.
			If ((isEmbedded = false)  _
						AndAlso (AutoCommitProp = true)) Then
				PrivateLateBoundObject.Put
			End If
		End Set
	End Property
	
	'''<summary>
	''' <para>Indicates that the TIME_CREATED property has a NULL value.</para>
	'''</summary>
	<BrowsableAttribute(false), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsTIME_CREATEDNull() As Boolean
		Get
			' This distinguishes a null TIME_CREATED from a value of 0, which the TIME_CREATED
			' getter cannot do.
			If (curObj("TIME_CREATED") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	'''<summary>
	''' <para>Sets and gets the property value that specifies when the event occurred.</para>
	'''</summary>
	<TypeConverterAttribute(GetType(IP4RouteTableEvent.WMIValueTypeConverter)), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), BrowsableAttribute(true)>  _
	Public Property TIME_CREATED() As ULong
		Get
			If (curObj("TIME_CREATED") Is Nothing) Then
				Return System.Convert.ToUInt64(0)
			Else
				' Reading a null TIME_CREATED yields 0, so callers must use IsTIME_CREATEDNull
				' to tell "unset" from a real zero. DirectCast needs the boxed value to be
				' exactly UInt64.
				Return DirectCast(curObj("TIME_CREATED"),ULong)
			End If
		End Get
		Set
			curObj("TIME_CREATED") = value
			If ((isEmbedded = false)  _
						AndAlso (AutoCommitProp = true)) Then
				PrivateLateBoundObject.Put
			End If
		End Set
	End Property
	
	'''****************************
	''' Private methods
	'''<summary>
	''' <para>Returns true if the object at the path is of the proper class or derived from it.</para>
	'''</summary>
	Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
		' This fast path needs no round trip when the path already names the class (compared
		' case-insensitively). Otherwise the object is fetched, so that a path to a derived
		' class can still pass through its __DERIVATION list.
		If ((Not (path) Is Nothing)  _
					AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	'''<summary>
	''' <para>Returns true if the object is of the proper class or derived from it.</para>
	'''</summary>
	Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
		If ((Not (theObj) Is Nothing)  _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' __DERIVATION lists the ancestor classes, so an instance of a class derived from
			' Win32_IP4RouteTableEvent is accepted as well.
			Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
			If ((Not (parentClasses) Is Nothing)) Then
				Dim i As Integer = 0
				For i = 0 To parentClasses.Length - 1
					If (String.Compare(CType(parentClasses.GetValue(i),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
				Next i
			End If
		End If
		Return false
	End Function
	
	'''<summary>
	''' <para>Resets the SECURITY_DESCRIPTOR property value to NULL.</para>
	'''</summary>
	Private Sub ResetSECURITY_DESCRIPTOR()
		' The designer finds this method by its name, ResetSECURITY_DESCRIPTOR, to clear the
		' value. Clearing also commits under the same AutoCommit rule as the setter.
		curObj("SECURITY_DESCRIPTOR") = Nothing
		If ((isEmbedded = false)  _
					AndAlso (AutoCommitProp = true)) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	'''<summary>
	''' <para>Indicates whether the TIME_CREATED property value should be persisted.</para>
	'''</summary>
	Private Function ShouldSerializeTIME_CREATED() As Boolean
		' The designer and PropertyGrid find ShouldSerializeTIME_CREATED and ResetTIME_CREATED
		' by name, even though they are private. Renaming either one stops the grid from using
		' it.
		If (Me.IsTIME_CREATEDNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	'''<summary>
	''' <para>Resets the TIME_CREATED property value to NULL.</para>
	'''</summary>
	Private Sub ResetTIME_CREATED()
		curObj("TIME_CREATED") = Nothing
		If ((isEmbedded = false)  _
					AndAlso (AutoCommitProp = true)) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	'''<summary>
	''' <para>Commits the changes to the hosted WMI object.</para>
	'''</summary>
	<BrowsableAttribute(true)>  _
	Public Sub CommitObject()
		' An embedded object cannot be saved through this class, so the call does nothing for
		' one.
		If ((isEmbedded = false)) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	Private Shared Function ConstructPath() As String
		Return "root\CimV2:Win32_IP4RouteTableEvent"
	End Function
	
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	Private Shared CreatedClassName As String = "Win32_IP4RouteTableEvent"
	
	Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
	
	'''****************************
	''' Public Static methods
	'''<summary>
	''' <para>Enumerates all the instances of this class.</para>
	'''</summary>
	Public Shared Function GetInstances() As IP4RouteTableEventCollection
		Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
	End Function
	
	'''<summary>
	''' <para>Enumerates the instances of this class that match the condition.</para>
	'''</summary>
	Public Shared Function GetInstances(ByVal condition As String) As IP4RouteTableEventCollection
		Return GetInstances(Nothing, condition, Nothing)
	End Function
	
	'''<summary>
	''' <para>Enumerates all the instances of this class, fetching the selected properties.</para>
	'''</summary>
	Public Shared Function GetInstances(ByVal selectedProperties() As String) As IP4RouteTableEventCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	'''<summary>
	''' <para>Enumerates the instances of this class that match the condition, fetching the selected properties.</para>
	'''</summary>
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As IP4RouteTableEventCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	'''<summary>
	''' <para>Enumerates all the instances of this class in the given scope with the given options.</para>
	'''</summary>
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As IP4RouteTableEventCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				' With no scope passed and no StaticScope set, the local root\CimV2 namespace
				' is used.
				mgmtScope = New ManagementScope()
				mgmtScope.Path.NamespacePath = CreatedWmiNamespace
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As New ManagementPath()
		pathObj.ClassName = "Win32_IP4RouteTableEvent"
		pathObj.NamespacePath = CreatedWmiNamespace
		Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
		If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions()
			' EnsureLocatable is set only when the caller passes no options, so the returned
			' objects carry a path and can later be Put or Deleted. Options passed in by the
			' caller are used as they are.
			enumOptions.EnsureLocatable = true
		End If
		' Every GetInstances overload returns a live wrapper over the WMI collection. Items
		' are wrapped one at a time as they are enumerated.
		Return New IP4RouteTableEventCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	'''<summary>
	''' <para>Enumerates the instances of this class in the given scope that match the condition.</para>
	'''</summary>
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As IP4RouteTableEventCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	'''<summary>
	''' <para>Enumerates all the instances of this class in the given scope, fetching the selected properties.</para>
	'''</summary>
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As IP4RouteTableEventCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	'''<summary>
	''' <para>Enumerates the instances of this class in the given scope that match the condition, fetching the selected properties.</para>
	'''</summary>
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As IP4RouteTableEventCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope()
				mgmtScope.Path.NamespacePath = CreatedWmiNamespace
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		
		Dim objectSearcher As ManagementObjectSearcher
		
		' A Nothing condition or property list selects every instance and property. When a
		' property list is given, the properties left out come back null, so their getters
		' return Nothing or 0.
		objectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_IP4RouteTableEvent", condition, selectedProperties))
		Dim enumOptions As EnumerationOptions = New EnumerationOptions()
		' These options are always replaced here, unlike the overload that takes enumOptions,
		' so that the results stay locatable.
		enumOptions.EnsureLocatable = true
		objectSearcher.Options = enumOptions
		Return New IP4RouteTableEventCollection(objectSearcher.Get)
	End Function
	
	'''<summary>
	''' <para>Creates a new instance of the WMI class.</para>
	'''</summary>
	<BrowsableAttribute(true)>  _
	Public Shared Function CreateInstance() As IP4RouteTableEvent
		Dim mgmtScope As ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope()
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
		' The new instance exists only in memory until a property setter auto-commits it or
		' CommitObject is called.
		Return New IP4RouteTableEvent(tmpMgmtClass.CreateInstance)
	End Function
	
	'''<summary>
	''' <para>Deletes the WMI object from the infrastructure.</para>
	'''</summary>
	<BrowsableAttribute(true)>  _
	Public Sub Delete()
		' This works only on a bound, non-embedded instance, because PrivateLateBoundObject is
		' not set for embedded ones. No AutoCommit check applies here.
		PrivateLateBoundObject.Delete
	End Sub
	
	'''****************************
	''' IP4RouteTableEventCollection class
	'''<summary>
	''' <para>Represents an array of 'Win32_IP4RouteTableEvent' instances 
	''' used to store the collection of results and 
	''' provide a strongly typed enumeration.</para>
	'''</summary>
	Public Class IP4RouteTableEventCollection
		Implements ICollection
		
		Private ObjectCollection As ManagementObjectCollection
		
		'''<summary>
		''' Creates an instance of the collection.
		'''</summary>
		Public Sub New(ByVal objCollection As ManagementObjectCollection)
			MyBase.New
			ObjectCollection = objCollection
		End Sub
		
		'''<summary>
		''' Returns the count of the collection.
		'''</summary>
		Public ReadOnly Property Count() As Integer Implements ICollection.Count
			Get
				Return ObjectCollection.Count
			End Get
		End Property
		
		'''<summary>
		''' Returns the synchronization property of the collection.
		'''</summary>
		Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
			Get
				Return ObjectCollection.IsSynchronized
			End Get
		End Property
		
		'''<summary>
		''' Returns the SyncRoot property of the collection.
		'''</summary>
		Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
			Get
				' This returns the wrapper itself, so locking on it does not lock the wrapped
				' ManagementObjectCollection.
				Return Me
			End Get
		End Property
		
		'''<summary>
		''' Copies the collection to an array.
		'''</summary>
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
			ObjectCollection.CopyTo(array, index)
			Dim i As Integer
			For i = index To index + ObjectCollection.Count - 1
				' Each element is replaced in place with a wrapper, so the target array must
				' accept both ManagementObject and IP4RouteTableEvent values, such as an
				' Object array.
				array.SetValue(New IP4RouteTableEvent(CType(array.GetValue(i),ManagementObject)), i)
			Next i
		End Sub
		
		'''<summary>
		''' Returns an enumerator for the collection.
		'''</summary>
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			Return New IP4RouteTableEventCollection.IP4RouteTableEventEnumerator(ObjectCollection.GetEnumerator)
		End Function
		
		'''<summary>
		''' Represents an enumerator for the collection.
		'''</summary>
		Public Class IP4RouteTableEventEnumerator
			Implements IEnumerator
			
			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
			
			'''<summary>
			''' Creates an instance of the enumerator.
			'''</summary>
			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New
				ObjectEnumerator = objEnum
			End Sub
			
			'''<summary>
			''' Returns the current object in the collection.
			'''</summary>
			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' Each read of Current builds a new wrapper, so two reads of the same
					' position return different IP4RouteTableEvent instances.
					Return New IP4RouteTableEvent(CType(ObjectEnumerator.Current,ManagementObject))
				End Get
			End Property
			
			'''<summary>
			''' Moves to the next object in the collection.
			'''</summary>
			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				Return ObjectEnumerator.MoveNext
			End Function
			
			'''<summary>
			''' Resets the enumerator to the start of the collection.
			'''</summary>
			Public Sub Reset() Implements IEnumerator.Reset
				ObjectEnumerator.Reset
			End Sub
		End Class
	End Class
	
	'''<summary>
	''' Type converter that delegates to the converter of the underlying value type.
	'''</summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		Private baseConverter As TypeConverter
		
		''' <summary>
		''' TypeDescriptor builds this converter through a constructor that takes the property's
		''' type. All conversions are then delegated to the standard converter for that type,
		''' for example UInt64 for TIME_CREATED.
		''' </summary>
		Public Sub New(ByVal baseType As System.Type)
			MyBase.New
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
			If (Not context Is Nothing) Then
				' For a property whose ShouldSerialize method says no (such as a null
				' TIME_CREATED), the grid shows an empty string instead of the 0 the getter
				' returns.
				If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
					Return ""
				End If
			End If
			Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	'''<summary>
	''' <para>Represents WMI system properties.</para>
	'''</summary>
	<TypeConverterAttribute(GetType(ExpandableObjectConverter))>  _
	Public Class ManagementSystemProperties
		
		Private PrivateLateBoundObject As System.Management.ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
			MyBase.New
			PrivateLateBoundObject = ManagedObject
		End Sub
		
		'''<summary>
		''' <para>Class genus.</para>
		'''</summary>
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property GENUS() As Integer
			Get
				Return CType(PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property
		
		'''<summary>
		''' <para>Object class.</para>
		'''</summary>
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property [CLASS]() As String
			Get
				Return CType(PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		'''<summary>
		''' <para>Object superclass.</para>
		'''</summary>
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property SUPERCLASS() As String
			Get
				Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		'''<summary>
		''' <para>Top-level class of the class hierarchy.</para>
		'''</summary>
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property DYNASTY() As String
			Get
				Return CType(PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		'''<summary>
		''' <para>Relative path of the object.</para>
		'''</summary>
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property RELPATH() As String
			Get
				Return CType(PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		'''<summary>
		''' <para>Number of non-system properties.</para>
		'''</summary>
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		'''<summary>
		''' <para>List of ancestor classes.</para>
		'''</summary>
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property [DERIVATION]() As String()
			Get
				Return CType(PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property
		
		'''<summary>
		''' <para>Local or remote server.</para>
		'''</summary>
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property SERVER() As String
			Get
				Return CType(PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property
		
		'''<summary>
		''' <para>Local or remote namespace.</para>
		'''</summary>
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property
		
		'''<summary>
		''' <para>Full path of the object.</para>
		'''</summary>
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property PATH() As String
			Get
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
End Class
