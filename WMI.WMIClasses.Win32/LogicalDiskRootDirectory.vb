' Wraps one instance of the WMI association Win32_LogicalDiskRootDirectory in the root\CimV2
' namespace as a component, and exposes its two reference properties as ManagementPath values. An
' instance comes from a constructor (by object path, by the two key references, or around an
' existing object), from CreateInstance, or from the shared GetInstances overloads. GetInstances
' returns a LogicalDiskRootDirectoryCollection, whose enumerator and CopyTo wrap each
' ManagementObject when it is reached. Every property read goes through curObj, which is either
' the bound ManagementObject or an embedded ManagementBaseObject. A shared StaticScope, when set,
' replaces the default local root\CimV2 scope in the shared methods.
Option Strict Off
Option Explicit On

Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Globalization
Imports System.Management
Imports System.Runtime.InteropServices


''' <summary>
''' The Win32_LogicalDiskRootDirectory WMI class represents the common base directory shared by file directory structures. This class associates a hierarchy of Win32_Directory objects with a Win32_LogicalDisk object.
''' </summary>
Public Class LogicalDiskRootDirectory
Inherits System.ComponentModel.Component

''' <summary>
''' Wraps the same WMI object that curObj points at, and is set by each constructor that gets past
''' the class check.
''' </summary>
Private PrivateSystemProperties As ManagementSystemProperties

' Private property to hold the WMI namespace in which the class resides.
Private Shared CreatedWmiNamespace As String = "root\CimV2"

' Private property to hold the name of WMI class which created this class.
Private Shared CreatedClassName As String = "Win32_LogicalDiskRootDirectory"

' Private member variable to hold the ManagementScope which is used by the various
' methods.
Private Shared statMgmtScope As ManagementScope = Nothing

''' <summary>
''' Stays Nothing when the wrapper is built from a ManagementBaseObject; the isEmbedded tests in
''' Scope, Path and CommitObject keep those members away from it.
''' </summary>
Private PrivateLateBoundObject As ManagementObject

Private AutoCommitProp As Boolean = true

' The ManagementBaseObject that is used to obtain lazy property values.
Private embeddedObj As ManagementBaseObject

' The current ManagementBaseObject that is used for property retrieval.
Private curObj As ManagementBaseObject

' Flag to indicate if the instance is an embedded object.
Private isEmbedded As Boolean = false

' Below are different overloads of constructors to initialize an instance of the class with
' a WMI object.
 
 Public Sub New()
' With every argument Nothing, the class check is skipped, so this yields an unbound
' ManagementObject over the default scope.
Me.New(CType(Nothing,ManagementScope), CType(Nothing,ManagementPath), CType(Nothing,ObjectGetOptions))
 End Sub
 
 Public Sub New(ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath)
' ConstructPath turns the two references into a full keyed object path, so the wrapper binds to
' the one association row linking that disk to that directory.
Me.New(CType(Nothing,ManagementScope), New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing,ObjectGetOptions))
 End Sub
 
 Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath)
Me.New(mgmtScope, New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing,ObjectGetOptions))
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
 
 ''' <summary>
 ''' Every other path-based constructor funnels into this one, so the class check and the binding
 ''' happen in a single place.
 ''' </summary>
 Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
MyBase.New
If (Not (path) Is Nothing) Then
' curObj is still Nothing here, so ManagementClassName yields the fixed class name and the check
' compares the path against Win32_LogicalDiskRootDirectory.
If CheckIfProperClass(mgmtScope, path, getOptions) <> true Then
	Throw New ArgumentException("Class name does not match.")
End If
End If
PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
' curObj and PrivateLateBoundObject refer to one object, so property reads, CommitObject and
' Delete all act on the same instance.
curObj = PrivateLateBoundObject
 End Sub
 
 Public Sub New(ByVal theObject As ManagementObject)
MyBase.New()
' Accepts an object whose __CLASS, or any entry of its __DERIVATION, equals the class name,
' ignoring case.
If CheckIfProperClass(theObject) Then
PrivateLateBoundObject = theObject
PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
curObj = PrivateLateBoundObject
Else
Throw New ArgumentException("Class name does not match.")
End If
 End Sub

 ''' <summary>
 ''' The embedded form is read-only toward WMI: with no ManagementObject, Scope and Path return
 ''' Nothing and CommitObject does nothing.
 ''' </summary>
 Public Sub New(ByVal theObject As ManagementBaseObject)
MyBase.New()
If CheckIfProperClass(theObject) Then
embeddedObj = theObject
PrivateSystemProperties = New ManagementSystemProperties(theObject)
curObj = embeddedObj
isEmbedded = true
Else
Throw New ArgumentException("Class name does not match.")
End If
 End Sub

<Browsable(true),  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property OriginatingNamespace() As String
Get
Return "root\CimV2"
End Get
End Property

<Browsable(true),  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property ManagementClassName() As String
Get
' Falls back to the fixed class name when there is no object, no class path, or an empty or
' missing __CLASS value, so callers always get a non-empty name.
Dim strRet As String = CreatedClassName
If Not (curObj Is Nothing) Then
	If Not (curObj.ClassPath Is Nothing) Then
		strRet = CType(curObj("__CLASS"),String)
		If ((strRet Is Nothing)  _
					OrElse (strRet = String.Empty)) Then
			strRet = CreatedClassName
		End If
	End If
End If
Return strRet
End Get
End Property

<Browsable(true),  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property SystemProperties() As ManagementSystemProperties
Get
Return PrivateSystemProperties
End Get
End Property

<Browsable(false),  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property LateBoundObject() As ManagementBaseObject
Get
' Returns whichever object backs the wrapper, the bound ManagementObject or the embedded one, for
' access to properties this class does not surface.
Return curObj
End Get
End Property

<Browsable(true),  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
Public Property Scope() As ManagementScope
Get
' An embedded object has no scope of its own, so reads give Nothing and writes are ignored.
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

<Browsable(false),  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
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
If (isEmbedded = false) Then
	Return PrivateLateBoundObject.Path
Else
	Return Nothing
End If
End Get
Set
If (isEmbedded = false) Then
	' Here curObj is set, so the new path is compared against the current object's __CLASS, and a
	' path naming another class is rejected before the binding changes.
	If CheckIfProperClass(Nothing, value, Nothing) <> true Then
		Throw New ArgumentException("Class name does not match.")
	End If
	PrivateLateBoundObject.Path = value
End If
End Set
End Property

<Browsable(true),  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
Public Shared Property StaticScope() As ManagementScope
Get
' One value for the whole process, read by GetInstances and CreateInstance whenever they get no
' scope of their own.
Return statMgmtScope
End Get
Set
statMgmtScope = value
End Set
End Property

<Browsable(true),  Description("The GroupComponent reference represents the properties of the logical disk in"& _
" the Win32_LogicalDiskRootDirectory association."),  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property GroupComponent() As ManagementPath
Get
' WMI holds a reference as object-path text; that text is parsed into a ManagementPath, and a null
' reference yields Nothing.
If (Not (curObj("GroupComponent")) Is Nothing) Then
	Return New ManagementPath(curObj("GroupComponent").ToString)
Else
	Return Nothing
End If
End Get
End Property

<Browsable(true),  Description("The PartComponent reference represents the properties of the file directory st"& _
"ructure in the Win32_LogicalDiskRootDirectory association."),  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
Public ReadOnly Property PartComponent() As ManagementPath
Get
' Same conversion as GroupComponent, for the directory side of the association.
If (Not (curObj("PartComponent")) Is Nothing) Then
	Return New ManagementPath(curObj("PartComponent").ToString)
Else
	Return Nothing
End If
End Get
End Property

Private Overloads Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
' Comparing the path's class name first avoids a WMI round trip; only a mismatch falls through to
' building a ManagementObject and reading its class data.
If ((Not (path) Is Nothing)  _
		AndAlso (String.Compare(path.ClassName, ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
Return true
Else
Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
End If
End Function

Private Overloads Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
If ((Not (theObj) Is Nothing)  _
		AndAlso (String.Compare(CType(theObj("__CLASS"),String), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
Return true
Else
' __DERIVATION lists the ancestor classes, so an instance of a class derived from
' Win32_LogicalDiskRootDirectory is still accepted. For example, __CLASS "Sub" with __DERIVATION
' {"Win32_LogicalDiskRootDirectory"} returns True on the first loop pass.
Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
If (Not (parentClasses) Is Nothing) Then
	Dim count As Integer = 0
	count = 0
	Do While (count < parentClasses.Length)
		If (String.Compare(CType(parentClasses.GetValue(count),String), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
			Return true
		End If
		count = (count + 1)
	Loop
End If
End If
Return false
End Function

<Browsable(true)>  _
Public Sub CommitObject()
If (isEmbedded = false) Then
' Put writes the local property values back to WMI; embedded objects have no binding to write
' through, so they are skipped.
PrivateLateBoundObject.Put
End If
End Sub

Private Shared Function ConstructPath(ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath) As String
Dim strPath As String = "root\CimV2:Win32_LogicalDiskRootDirectory"
' The key is built from the two references' ToString text, escaped and quoted, giving
' "root\CimV2:Win32_LogicalDiskRootDirectory.GroupComponent="<disk
' path>",PartComponent="<directory path>"". Both arguments must be non-Nothing, or
' ToString throws.
strPath = (strPath & (".GroupComponent=""" & keyGroupComponent.ToString.Replace("\", "\\").Replace("""", "\""") & """"))
strPath = (strPath & (",PartComponent=""" & keyPartComponent.ToString.Replace("\", "\\").Replace("""", "\""") & """"))
Return strPath
End Function

' Different overloads of GetInstances() help in enumerating instances of the WMI class.
Public Overloads Shared Function GetInstances() As LogicalDiskRootDirectoryCollection
' This overload enumerates the class directly rather than building a WQL query like the condition
' and property overloads.
Return GetInstances(CType(Nothing,ManagementScope), CType(Nothing,EnumerationOptions))
End Function

Public Overloads Shared Function GetInstances(ByVal condition As String) As LogicalDiskRootDirectoryCollection
' The condition is the text of a WQL WHERE clause; Nothing for it, or for the property list, means
' no filter or all properties.
Return GetInstances(Nothing, condition, Nothing)
End Function

Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As LogicalDiskRootDirectoryCollection
Return GetInstances(Nothing, Nothing, selectedProperties)
End Function

Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As LogicalDiskRootDirectoryCollection
Return GetInstances(Nothing, condition, selectedProperties)
End Function

Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As LogicalDiskRootDirectoryCollection
' Scope precedence is the argument, then StaticScope, then a fresh local scope on root\CimV2.
If (mgmtScope Is Nothing) Then
If (statMgmtScope Is Nothing) Then
	mgmtScope = New ManagementScope
	mgmtScope.Path.NamespacePath = "root\CimV2"
Else
	mgmtScope = statMgmtScope
End If
End If
Dim clsObject As ManagementClass
Dim pathObj As ManagementPath = New ManagementPath
pathObj.ClassName = "Win32_LogicalDiskRootDirectory"
pathObj.NamespacePath = "root\CimV2"
clsObject = New ManagementClass(mgmtScope, pathObj, Nothing)
' Caller-supplied options are used as given; only the default options set EnsureLocatable, which
' asks WMI to return objects that carry their path, as Delete and CommitObject need.
If (enumOptions Is Nothing) Then
enumOptions = New EnumerationOptions
enumOptions.EnsureLocatable = true
End If
' The raw collection is wrapped without copying, so instances are converted to
' LogicalDiskRootDirectory only as they are enumerated.
Return New LogicalDiskRootDirectoryCollection(clsObject.GetInstances(enumOptions))
End Function

Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As LogicalDiskRootDirectoryCollection
Return GetInstances(mgmtScope, condition, Nothing)
End Function

Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As LogicalDiskRootDirectoryCollection
Return GetInstances(mgmtScope, Nothing, selectedProperties)
End Function

Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As LogicalDiskRootDirectoryCollection
If (mgmtScope Is Nothing) Then
If (statMgmtScope Is Nothing) Then
	mgmtScope = New ManagementScope
	mgmtScope.Path.NamespacePath = "root\CimV2"
Else
	mgmtScope = statMgmtScope
End If
End If
Dim enumOptions As EnumerationOptions
' SelectQuery builds "SELECT <properties> FROM Win32_LogicalDiskRootDirectory WHERE <condition>",
' dropping the WHERE when condition is Nothing.
Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_LogicalDiskRootDirectory", condition, selectedProperties))
' Unlike the enumeration overload, this one always uses fresh options with EnsureLocatable set.
enumOptions = New EnumerationOptions
enumOptions.EnsureLocatable = true
ObjectSearcher.Options = enumOptions
Return New LogicalDiskRootDirectoryCollection(ObjectSearcher.Get)
End Function

<Browsable(true)>  _
Public Shared Function CreateInstance() As LogicalDiskRootDirectory
Dim mgmtPath As ManagementPath
Dim mgmtScope As ManagementScope = Nothing
If (statMgmtScope Is Nothing) Then
mgmtScope = New ManagementScope
mgmtScope.Path.NamespacePath = CreatedWmiNamespace
Else
mgmtScope = statMgmtScope
End If
mgmtPath = New ManagementPath(CreatedClassName)
' The new instance exists only on the client until CommitObject calls Put.
Return New LogicalDiskRootDirectory(New ManagementClass(mgmtScope, mgmtPath, Nothing).CreateInstance)
End Function

<Browsable(true)>  _
Public Sub Delete()
' Acts on the bound ManagementObject through its path.
PrivateLateBoundObject.Delete
End Sub

' Enumerator implementation for enumerating instances of the class.
Public Class LogicalDiskRootDirectoryCollection
Implements ICollection

''' <summary>
''' The underlying WMI result set; Count, IsSynchronized, CopyTo and enumeration all delegate to it.
''' </summary>
Private ObjectCollection As ManagementObjectCollection

' Internal constructor.  Use LogicalDiskRootDirectorys.GetInstances()
' from the enclosing class to get collection objects
     Public Sub New(objCollection As ManagementObjectCollection)
MyBase.New
         ObjectCollection = objCollection
End Sub

<Browsable(false)> _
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
             ' Returns the wrapper itself rather than the inner collection's root, so callers lock
             ' on this object.
             Return Me
         End Get
     End Property
     
     Public Sub CopyTo(array As Array, index As Integer) Implements ICollection.CopyTo
         ' Works in two passes: the raw ManagementObjects are copied in first, then each slot is
         ' replaced in place by its wrapper, so the target array must accept both types. For
         ' example, index 2 and Count 3 rewrap slots 2, 3 and 4.
         ObjectCollection.CopyTo(array, index)
         Dim nCtr As Integer
         For nCtr = index To index + ObjectCollection.Count - 1
             array.SetValue(New LogicalDiskRootDirectory(CType(array.GetValue(nCtr),ManagementObject)),nCtr)
         Next
     End Sub

Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
' Each enumerator wraps a fresh enumerator of the underlying collection.
Return New LogicalDiskRootDirectoryCollection.LogicalDiskRootDirectoryEnumerator(ObjectCollection.GetEnumerator)
End Function

Public Class LogicalDiskRootDirectoryEnumerator
Implements IEnumerator

Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

' Internal constructor.  Use LogicalDiskRootDirectorys.GetInstances()
' from the enclosing class to get this object
         Public Sub New(objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
	MyBase.New
             ObjectEnumerator = objEnum
End Sub

         Public ReadOnly Property Current() As Object Implements IEnumerator.Current
             Get
                 ' A new wrapper is built on every read, so two reads of Current at one position
                 ' give distinct objects over the same ManagementObject.
                 Return New LogicalDiskRootDirectory(CType(ObjectEnumerator.Current(),ManagementObject))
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
''' The converter registered for the wrapped type, to which every operation here is passed.
''' </summary>
Private baseConverter As TypeConverter

Public Sub New(ByVal baseType As System.Type)
MyBase.New
Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
End Sub

Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
Return Me.baseConverter.CanConvertFrom(context, srcType)
End Function

Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
Return Me.baseConverter.CanConvertTo(context, destinationType)
End Function

Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal Value As Object) As Object
Return Me.baseConverter.ConvertFrom(context, culture, Value)
End Function

Public Overloads Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
Return Me.baseConverter.CreateInstance(context, dictionary)
End Function

Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
Return Me.baseConverter.GetCreateInstanceSupported(context)
End Function

Public Overloads Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal Value As Object, ByVal attributeVar() As Attribute) As System.ComponentModel.PropertyDescriptorCollection
Return Me.baseConverter.GetProperties(context, Value, attributeVar)
End Function

Public Overloads Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
Return Me.baseConverter.GetPropertiesSupported(context)
End Function

Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
Return Me.baseConverter.GetStandardValues(context)
End Function

Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
Return Me.baseConverter.GetStandardValuesExclusive(context)
End Function

Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
Return Me.baseConverter.GetStandardValuesSupported(context)
End Function

Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal Value As Object, ByVal destinationType As System.Type) As Object
' When a context is present and its property descriptor reports that the value should not be
' serialized, an empty string is returned instead of converting; without a context, conversion
' always goes to the base converter.
If Not (context Is Nothing) Then
	If Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
		Return ""
	End If
End If
Return Me.baseConverter.ConvertTo(context, culture, Value, destinationType)
End Function
End Class

''' <summary>
''' The ExpandableObjectConverter lets a property grid open this object and show each system
''' property beneath the owning wrapper.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))>  _
Public Class ManagementSystemProperties

''' <summary>
''' Holds the object passed in; each property indexes it afresh, so values follow later changes to
''' that object.
''' </summary>
Private PrivateLateBoundObject As ManagementBaseObject

Public Sub New(ByVal ManagedObject As ManagementBaseObject)
MyBase.New
PrivateLateBoundObject = ManagedObject
End Sub

<Browsable(true)>  _
Public ReadOnly Property GENUS() As Integer
Get
	' CType converts a null WMI value to 0, so a missing __GENUS reads as 0 rather than throwing.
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
	' As with GENUS, a null __PROPERTY_COUNT reads as 0.
	Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
End Get
End Property

<Browsable(true)>  _
Public ReadOnly Property DERIVATION() As String()
Get
	' Cast to String() here, whereas CheckIfProperClass reads the same property as a plain
	' System.Array.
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
	' The system __PATH string, distinct from the wrapper's Path property, which returns the
	' ManagementPath of the bound object.
	Return CType(PrivateLateBoundObject("__PATH"),String)
End Get
End Property
End Class

End Class
