' Wraps one instance of the WMI association class Win32_MemoryDeviceArray in root\CimV2 as a
' designer-friendly component and exposes its two reference keys as ManagementPath values.
' Constructors either bind a live ManagementObject (by path, by key pair or from an existing
' object) or hold an embedded ManagementBaseObject, and curObj points at whichever is in use, so
' the class-name and key reads all go through it. Shared GetInstances and CreateInstance choose a
' scope in this order: the argument, then the shared StaticScope, then a new scope on root\CimV2.
' Query results come back in MemoryDeviceArrayCollection, which wraps each raw object only when it
' is reached. The nested ManagementSystemProperties reads the double-underscore system properties
' of the same object, and WMIValueTypeConverter forwards conversions to the default converter of a
' given type.
Imports System
Imports System.ComponentModel
Imports System.Collections
Imports System.Management
Imports System.ComponentModel.Design.Serialization
Imports System.Reflection
Imports System.Globalization

Public Class MemoryDeviceArray
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Built in each constructor over the same object that curObj refers to, so its values track
    ''' that object.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Set only by the constructors that bind a ManagementObject and left Nothing for an embedded
    ''' instance, which is why Scope, Path and CommitObject test isEmbedded before touching it.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    
    ''' <summary>
    ''' Starts True in each constructor and is read and written only through AutoCommit.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor.
    ''' </summary>
    Private embeddedObj As ManagementBaseObject
    
    ''' <summary>
    ''' The object all key and class-name reads use; it equals PrivateLateBoundObject when bound and
    ''' embeddedObj when embedded.
    ''' </summary>
    Private curObj As ManagementBaseObject
    
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor accepts its object; then Scope and Path
    ''' return Nothing, their setters do nothing and CommitObject skips Put.
    ''' </summary>
    Private isEmbedded As Boolean
    
    ''' <summary>
    ''' Used as the namespace of the fallback scope in CreateInstance.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Fallback answer of ManagementClassName and the class CreateInstance builds from.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_MemoryDeviceArray"
    
    ''' <summary>
    ''' Shared by all instances; set through StaticScope and used only by the shared GetInstances
    ''' and CreateInstance when no scope is passed, never by the constructors.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    Public Sub New()
        ' With a Nothing path the class check is skipped, so the wrapped ManagementObject stays
        ' unbound until Path is set.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal keyGroupComponent As [ManagementPath], ByVal keyPartComponent As [ManagementPath])
        ' ConstructPath turns the two keys into a full object path; a Nothing key fails there when
        ' ToString is called on it.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyGroupComponent As [ManagementPath], ByVal keyPartComponent As [ManagementPath])
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As [ManagementPath], ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As [ManagementPath])
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As [ManagementPath])
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Main constructor, to which all the scope/path/options overloads lead.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As [ManagementPath], ByVal getOptions As ObjectGetOptions)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' At this point curObj is still Nothing, so ManagementClassName yields CreatedClassName; a
        ' path whose ClassName is Win32_MemoryDeviceArray passes without contacting WMI, while any
        ' other name makes CheckIfProperClass fetch the object to inspect its class and ancestors.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' curObj is set last, once the object and its system properties exist.
        curObj = PrivateLateBoundObject
    End Sub
    
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' A ManagementObject reaches the ManagementBaseObject overload, which also accepts
        ' instances whose __DERIVATION names this class.
        If CheckIfProperClass(theObject) = true Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Holds an object that has no scope or path of its own; ManagementClass.CreateInstance results
    ''' do not come here, because a ManagementObject argument picks the more specific constructor
    ''' above.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If CheckIfProperClass(theObject) = true Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Fixed text, not read from the wrapped object.
            Return "root\CimV2"
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Reads __CLASS from the object when it has a class path, and falls back to
            ' CreatedClassName when curObj or its ClassPath is Nothing or __CLASS is empty.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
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
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(false)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Returns the wrapped object itself, so changes made through it are seen by this
            ' wrapper.
            Return curObj
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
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
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(false)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <BrowsableAttribute(true)>  _
    Public Property Path() As ManagementPath
        Get
            ' Nothing for an embedded object, matching Scope.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' The new path is checked before it is assigned, so a rejected path leaves the old one
            ' in place; here curObj is set, so the name it is compared with comes from the
            ' object's current __CLASS.
            If (isEmbedded = false) Then
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' Changing this affects later shared calls on every thread that use this class.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The GroupComponent reference represents the memory array part of the Win32_MemoryDeviceArr"& _ 
        "ay association.")>  _
    Public ReadOnly Property GroupComponent() As ManagementPath
        Get
            ' WMI stores the reference as path text; each read parses it into a new
            ' ManagementPath, so editing the returned path does not change the object. A null
            ' reference gives Nothing.
            If (Not (curObj("GroupComponent")) Is Nothing) Then
                Return New ManagementPath(curObj("GroupComponent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The PartComponent reference represents a memory device part of the Win32_MemoryDeviceArr"& _ 
        "ay association.")>  _
    Public ReadOnly Property PartComponent() As ManagementPath
        Get
            ' Same conversion as GroupComponent, for the memory device side of the association.
            If (Not (curObj("PartComponent")) Is Nothing) Then
                Return New ManagementPath(curObj("PartComponent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Fast path compares class names only. If the name differs, or path is Nothing, it builds a
    ''' ManagementObject from the arguments and defers to the object check, whose reads of __CLASS
    ''' and __DERIVATION fetch the instance from WMI.
    ''' </summary>
    Private Overloads Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    Private Overloads Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' Comparison ignores case under the invariant culture, so "win32_memorydevicearray"
        ' matches.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists the class's ancestors; a match on any of them accepts the object,
            ' so instances of subclasses pass.
            Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                For count = 0 To parentClasses.Length - 1
                    If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next
            End If
        End If
        ' Reached when neither the class nor any ancestor matches, including when __DERIVATION is
        ' Nothing.
        Return false
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' Put writes the object's current property values back to WMI; embedded objects have no
        ' path to write to, so nothing happens.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Shared Function ConstructPath(ByVal keyGroupComponent As [ManagementPath], ByVal keyPartComponent As [ManagementPath]) As String
        ' Example: keys G and P give
        ' "root\CimV2:Win32_MemoryDeviceArray.GroupComponent="G",PartComponent="P"". Key text is
        ' quoted, with backslashes and double quotes in it escaped.
        Dim strPath As String = "root\CimV2:Win32_MemoryDeviceArray"
        ' Backslashes are escaped before quotes; reversing the order would double the backslash
        ' just added before each quote. Example: key text a\b"c becomes "a\\b\"c".
        strPath = String.Concat(strPath, String.Concat(".GroupComponent=", String.Concat("""", keyGroupComponent.ToString.Replace("\", "\\").Replace("""", "\"""), """")))
        strPath = String.Concat(strPath, String.Concat(",PartComponent=", String.Concat("""", keyPartComponent.ToString.Replace("\", "\\").Replace("""", "\"""), """")))
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As MemoryDeviceArrayCollection
        ' Passes no scope and no options, so all instances are enumerated with the default options
        ' of the two-argument overload.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As MemoryDeviceArrayCollection
        ' The three-argument call with Nothing scope and Nothing properties selects the
        ' SelectQuery overload.
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As MemoryDeviceArrayCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As MemoryDeviceArrayCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Enumerates every instance of the class through ManagementClass.GetInstances rather than a
    ''' query.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As MemoryDeviceArrayCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath
        pathObj.ClassName = "Win32_MemoryDeviceArray"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Caller options are used exactly as given; only the default set gets EnsureLocatable,
        ' which asks WMI to return objects carrying enough path data to be found again.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        ' The raw collection is wrapped, not copied, so results are turned into MemoryDeviceArray
        ' objects as they are read.
        Return New MemoryDeviceArrayCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As MemoryDeviceArrayCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As MemoryDeviceArrayCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ''' <summary>
    ''' The condition becomes the WHERE text of a WQL query and selectedProperties limits the
    ''' columns; Nothing for either means no filter or all properties. Example: condition "X" with
    ''' properties {"GroupComponent"} asks for SELECT GroupComponent FROM Win32_MemoryDeviceArray
    ''' WHERE X.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As MemoryDeviceArrayCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim objectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_MemoryDeviceArray", condition, selectedProperties))
        ' A fresh EnsureLocatable options object is used on every call; this overload accepts no
        ' caller options.
        Dim enumOptions As New EnumerationOptions
        enumOptions.EnsureLocatable = true
        objectSearcher.Options = enumOptions
        Return New MemoryDeviceArrayCollection(objectSearcher.Get)
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As MemoryDeviceArray
        ' Builds a new instance in memory only; nothing reaches WMI until CommitObject calls Put.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the bound constructor is
        ' chosen and the result is not embedded.
        Return New MemoryDeviceArray(tmpMgmtClass.CreateInstance)
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' Removes the WMI instance named by the wrapped object's path.
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Read-only view over a ManagementObjectCollection that hands out MemoryDeviceArray wrappers
    ''' instead of raw objects.
    ''' </summary>
    Public Class MemoryDeviceArrayCollection
        Implements ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New
            ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                ' Passed through to the inner collection.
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
                ' Returns this wrapper rather than the inner collection's sync root, so locks on
                ' it do not coordinate with code locking the inner collection.
                Return Me
            End Get
        End Property
        
        ''' <summary>
        ''' Two passes: copy the raw ManagementObject items, then replace each copied slot with a
        ''' wrapper around the value in it.
        ''' </summary>
        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' The destination's element type must accept both ManagementObject and
            ' MemoryDeviceArray, since the same slots hold one and then the other, so an Object
            ' array works.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            ' Example: index 2 with three items touches slots 2, 3 and 4.
            For i = index To index + ObjectCollection.Count - 1
                array.SetValue(New MemoryDeviceArray(CType(array.GetValue(i),ManagementObject)), i)
            Next
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Each call wraps a new enumerator from the inner collection.
            Return New MemoryDeviceArrayEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        Public Class MemoryDeviceArrayEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Builds a new wrapper on every read, so two reads of Current give two
                    ' distinct MemoryDeviceArray objects over the same ManagementObject.
                    Return New MemoryDeviceArray(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            Public Overloads Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Movement is delegated, so the enumeration order is that of the inner collection.
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Overloads Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ''' <summary>
    ''' Forwards every operation to the standard converter of one type, changing only ConvertTo.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            ' The converter for baseType is looked up once and reused for all calls.
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overloads Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overloads Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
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
        
        Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' When the designer reports that the value should not be serialized, an empty string
            ' is shown instead of converting the value.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand this object into its system
    ''' properties.
    ''' </summary>
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            ' Keeps a reference to the wrapper's object, so each read reflects that object's
            ' current state rather than a snapshot.
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CType of a Nothing value to Integer gives 0, so a missing __GENUS reads as 0.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' As with GENUS, a missing value reads as 0.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The same ancestor list CheckIfProperClass scans when the class name itself does
                ' not match.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' Full object path text from WMI, separate from the wrapper's Path property, which
                ' returns a ManagementPath and is Nothing when embedded.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
