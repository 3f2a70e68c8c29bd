' Wraps instances of the WMI association class Win32_SystemServices in root\CimV2 as a
' designer-friendly component with typed access to its GroupComponent and PartComponent
' references. Constructors either bind a ManagementObject from a path or adopt an existing object,
' and reject any object whose class or ancestry does not match. Instance reads always go through
' curObj, while Put, Delete, Scope and Path work only on the bound ManagementObject. The shared
' statMgmtScope is the default scope for GetInstances and CreateInstance when no scope is passed.
' Query results come back as a collection whose enumerator and CopyTo wrap each raw
' ManagementObject in a new SystemServices only when it is accessed.
Imports System.Management
Imports System.ComponentModel


''' <summary>
''' An instance is in one of two modes: bound, with PrivateLateBoundObject set, or embedded, with
''' embeddedObj set and isEmbedded true; each constructor points curObj at whichever one it uses.
''' </summary>
Public Class SystemServices
    Inherits System.ComponentModel.Component
    
    'Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    'Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_SystemServices"
    
    'Private member variable to hold the ManagementScope which is used by the various 
    'methods.
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    ''' <summary>
    ''' Built over the same object as curObj in every constructor, so its values are read live from
    ''' the wrapped object.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    'Underlying lateBound WMI object.
    Private PrivateLateBoundObject As ManagementObject
    
    'Member variable to store the 'automatic commit' behavior for the class.
    Private AutoCommitProp As Boolean
    
    'Private variable to hold the embedded property representing the instance.
    Private embeddedObj As Management.ManagementBaseObject
    
    'Private variable to hold the cached property representing the instance.
    Private curObj As Management.ManagementBaseObject
    
    'Flag to indicate if the instance is an embedded object.
    Private isEmbedded As Boolean
    
    'Default constructor.
    Public Sub New()
        ' With a Nothing path the class check is skipped, so this creates an unbound
        ' ManagementObject that can be given a Path later.
        Me.New(Nothing, Nothing, CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Constructor to create the path from the component path
    Public Sub New(keyGroupComponent As ManagementPath, keyPartComponent As ManagementPath)
        ' Both references must be non-Nothing, because ConstructPath calls ToString on each of
        ' them to build the key string.
        Me.New(Nothing, New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Constructor to create the path from the component path
    Public Sub New(mgmtScope As ManagementScope, keyGroupComponent As ManagementPath, keyPartComponent As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Constructor to setup the underlying object.
    Public Sub New(path As ManagementPath, getOptions As ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub
    
    Public Sub New(mgmtScope As ManagementScope, path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(path As ManagementPath)
        Me.New(Nothing, path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Validation runs before curObj is set, so ManagementClassName falls back to CreatedClassName
    ''' here and the path is compared against Win32_SystemServices.
    ''' </summary>
    Public Sub New(mgmtScope As ManagementScope, path As ManagementPath, getOptions As ObjectGetOptions)
        AutoCommitProp = true
        isEmbedded = false
        ' A Nothing path skips validation so that an empty, unbound wrapper can still be created.
        If (Not (path) Is Nothing) Then
            ' If the class name on the path does not match, CheckIfProperClass binds a
            ' ManagementObject and inspects its __CLASS and __DERIVATION, which can query WMI
            ' before this constructor throws.
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        ' Each path-based constructor reaches this line, which creates the live object that Put,
        ' Delete, Scope and Path all use.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    'Constructor.
    Public Sub New(theObject As ManagementObject)
        AutoCommitProp = true
        isEmbedded = false
        ' This is the overload the collection's enumerator and CopyTo call for each result object,
        ' so every query result goes through this class check.
        If (CheckIfProperClass(theObject) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Embedded mode: PrivateLateBoundObject stays Nothing, so the Scope and Path getters return
    ''' Nothing, their setters do nothing, and CommitObject does not write.
    ''' </summary>
    Public Sub New(theObject As ManagementBaseObject)
        AutoCommitProp = true
        isEmbedded = false
        If (CheckIfProperClass(theObject) = true) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    'Property returns the namespace of the WMI class.
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property
    
    'Property returns the ManagementClassName of the WMI class.
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to CreatedClassName when there is no object, no ClassPath, or an empty
            ' __CLASS. For example, right after the default constructor curObj has no class data,
            ' so the result is Win32_SystemServices.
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
    
    'Property pointing to an instance of textObject containing the system
    'properties of the WMI object.
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    'Property returns the underlying lateBound object.
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property
    
    ''' <summary>
    ''' Embedded objects have no scope of their own, so reading gives Nothing and setting has no
    ''' effect.
    ''' </summary>
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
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
    
    'Property to show the commit behavior for the WMI object. If true, WMI object will be
    'committed for each method call, otherwise not.
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    'Property for holding the WMI path.
    <BrowsableAttribute(true)>  _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' The new path is checked with the default scope before it is assigned, so a path to a
            ' different class throws and leaves the current path unchanged.
            If (isEmbedded = false) Then
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    'Public static property to hold the ManagementScope which is used by the various
    'methods
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' This one value is shared by every instance and caller in the process. Changing it
            ' redirects every later GetInstances or CreateInstance call that passes no scope.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    ''' <summary>
    ''' The reference is stored in WMI as an object path string. A new ManagementPath is parsed from
    ''' it on each read, and the result is Nothing when the value is unset.
    ''' </summary>
    <BrowsableAttribute(true),  _
     DescriptionAttribute("The GroupComponent reference represents the Win32_ComputerSystem "& _ 
        "containing the properties of the computer system on which the service exists."),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupComponent() As ManagementPath
        Get
            If Not (curObj("GroupComponent") Is Nothing) Then
                Return New ManagementPath(curObj("GroupComponent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Works like GroupComponent: the Win32_Service reference string is parsed into a new
    ''' ManagementPath on each read.
    ''' </summary>
    <BrowsableAttribute(true),  _
     DescriptionAttribute("The PartComponent reference represents theWin32_Service contai"& _ 
        "ning the service that exists on the computer system."),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property PartComponent() As ManagementPath
        Get
            If Not (curObj("PartComponent") Is Nothing) Then
                Return New ManagementPath(curObj("PartComponent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    'Private method to check if the path passed is for the proper class.
    Private Function CheckIfProperClass(mgmtScope As ManagementScope, path As ManagementPath, OptionsParam As ObjectGetOptions) As Boolean
        ' Fast path: compares the class name without regard to case, using the invariant culture.
        ' For example, a path to win32_systemservices matches without any WMI call.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Otherwise the path is bound to a temporary ManagementObject with the caller's scope
            ' and options, and the object-based check decides.
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    'Private method to check if the underlying base object pointed to by the baseObj
    'passed to the constructor is for the proper class.
    Private Function CheckIfProperClass(theObj As ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists the object's ancestor classes, so an instance of a subclass
            ' passes whenever any entry matches Win32_SystemServices, compared without regard to
            ' case.
            Dim parentArray As Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentArray) Is Nothing) Then
                Dim count As Integer = 0
                For count = 0 To parentArray.Length - 1
                    If (String.Compare(CType(parentArray.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next count
            End If
            Return false
        End If
    End Function
    
    'Public method to persistent the instance to the WMI repository.
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' Put writes the current property values of the bound object to WMI. For embedded objects
        ' nothing is written.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Shared Function ConstructPath(keyGroupComponent As ManagementPath, keyPartComponent As ManagementPath) As String
        ' The namespace and class are fixed. Keys G and P give
        ' "root\CimV2:Win32_SystemServices.GroupComponent="G",PartComponent="P""; each key
        ' text is quoted, with its backslashes and double quotes escaped.
        Dim strPath As String = "root\CimV2:Win32_SystemServices"
        ' Backslashes are escaped before quotes so the backslash added in front of each quote is
        ' not doubled again. For example, a\"b becomes a\\"b and then a\\\"b.
        strPath = String.Concat(strPath, String.Concat(".GroupComponent=""", keyGroupComponent.ToString.Replace("\", "\\").Replace("""", "\"""), """"))
        strPath = String.Concat(strPath, String.Concat(",PartComponent=""", keyPartComponent.ToString.Replace("\", "\\").Replace("""", "\"""), """"))
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As SystemServicesCollection
        ' The CType picks the EnumerationOptions overload, because a bare Nothing would also
        ' convert to the String and String() overloads.
        Return GetInstances(Nothing, CType(Nothing, EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(condition As String) As SystemServicesCollection
        ' A Nothing scope here resolves in the full overload to StaticScope or, failing that, to a
        ' new scope on root\CimV2.
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(selectedProperties() As String) As SystemServicesCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(condition As String, selectedProperties() As String) As SystemServicesCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    ''' <summary>
    ''' A scope is chosen in this order: the argument, then StaticScope, then a new scope on
    ''' root\CimV2. All instances of the class are enumerated with no filter.
    ''' </summary>
    Public Shared Function GetInstances(mgmtScope As ManagementScope, enumOptions As EnumerationOptions) As SystemServicesCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath()
        pathObj.ClassName = "Win32_SystemServices"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions()
            ' EnsureLocatable asks WMI to return objects with locatable information, so results
            ' carry the paths that Put and Delete need.
            enumOptions.EnsureLocatable = true
        End If
        ' The raw ManagementObjectCollection is wrapped as it is, and no result is converted to
        ' SystemServices until it is enumerated or copied.
        Return New SystemServicesCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String) As SystemServicesCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(mgmtScope As ManagementScope, selectedProperties() As String) As SystemServicesCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String, selectedProperties() As String) As SystemServicesCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' The condition becomes the query's WHERE clause and selectedProperties limits the columns
        ' returned; a Nothing condition adds no filter and Nothing properties select all of them.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SystemServices", condition, selectedProperties))
        ' Options are always created here, so callers of this query path cannot pass their own
        ' EnumerationOptions.
        Dim enumOptions As New EnumerationOptions()
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New SystemServicesCollection(ObjectSearcher.Get)
    End Function
    
    'Public static method to create a new instance of the WMI class.
    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As SystemServices
        ' The scope comes from StaticScope when set, otherwise from a new scope on
        ' CreatedWmiNamespace. The path names only the class, so the namespace comes from that
        ' scope.
        Dim tmpMgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            tmpMgmtScope = New ManagementScope()
            tmpMgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            tmpMgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New ManagementClass(tmpMgmtScope, mgmtPath, Nothing)
        ' The new ManagementObject exists only in memory; nothing is stored in WMI until
        ' CommitObject calls Put.
        Return New SystemServices(tmpMgmtClass.CreateInstance)
    End Function
    
    'Public instance method to delete the underlying WMI object.
    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' Deletes through the bound object's path, so the wrapper needs a path that resolves to an
        ' existing instance.
        PrivateLateBoundObject.Delete
    End Sub
    
    'Class implementing the ICollection.
    Public Class SystemServicesCollection
        Implements ICollection
        
        'Private variable to hold the underlying collection.
        Private ObjectCollection As ManagementObjectCollection
        
        'Constructor to initialise the collection class.
        Public Sub New(objCollection As ManagementObjectCollection)
            ' Only the raw results are kept; wrapping in SystemServices happens in CopyTo and in
            ' the enumerator.
            ObjectCollection = objCollection
        End Sub
        
        'Property returns the number of elements in the collection.
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property
        
        'Property returns a flag indicating whether the collection is synchronized.
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        
        'Property returns a synchronizing object for the collection.
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns this wrapper rather than the underlying collection, so locking on
                ' SyncRoot does not lock ObjectCollection.
                Return Me
            End Get
        End Property
        
        'Method copies the contents of a collection to an array.
        Public Sub CopyTo(array As Array, index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Raw objects are copied first and then replaced in place, so the array must
            ' accept both ManagementObject and SystemServices items, for example an Object
            ' array. Only the slots just copied, from index on, are wrapped.
            ObjectCollection.CopyTo(array, index)
            Dim cnt As Integer
            ' Covers exactly Count slots starting at index. For example, with index 2 and three
            ' results, slots 2, 3 and 4 are replaced.
            For cnt = index To index + ObjectCollection.Count - 1
                array.SetValue(New SystemServices(CType(array.GetValue(cnt),ManagementObject)), cnt)
            Next cnt
        End Sub
        
        'Returns an enumerator that can iterate through the collection.
        Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Each call wraps a fresh enumerator from the underlying collection, so separate For
            ' Each loops do not share position.
            Return New SystemServicesEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        'Inner class to implement the IEnumerator interface.
        Public Class SystemServicesEnumerator
            Implements IEnumerator
            
            'Private variable to hold the underlying enumerator.
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            'Constructor to initialize the enumerator class.
            Public Sub New(objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub
            
            'Property returns the current object in the collection.
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new SystemServices is built on every read, so two reads of Current give
                    ' distinct wrappers over the same ManagementObject. MoveNext must have
                    ' returned True before this is read.
                    Return New SystemServices(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            'Method moves the current element pointer to the next element in the collection.
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function
            
            'Method resets the current element pointer to the beginning of the collection.
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    'TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        ''' <summary>
        ''' Converter for the wrapped value type, obtained from TypeDescriptor. Every member
        ''' delegates to it except ConvertTo.
        ''' </summary>
        Private baseConverter As TypeConverter
        
        Public Sub New(baseType As Type)
            MyBase.New
            baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overloads Overrides Function CanConvertFrom(context As ITypeDescriptorContext, srcType As Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overloads Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overloads Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overloads Overrides Function CreateInstance(context As ITypeDescriptorContext, dictionary As IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overloads Overrides Function GetCreateInstanceSupported(context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overloads Overrides Function GetProperties(context As ITypeDescriptorContext, value As Object, attributeVar() As Attribute) As PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overloads Overrides Function GetPropertiesSupported(context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValues(context As ITypeDescriptorContext) As  _
                    StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function
        
        ''' <summary>
        ''' When a context is supplied and its property descriptor reports that the value should not
        ''' be serialized, an empty string is returned instead of converting; without a context the
        ''' call always delegates.
        ''' </summary>
        Public Overloads Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As Type) As Object
            If (Not (context) Is Nothing) Then
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
                    Return ""
                End If
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    'ManagementSystemProperties - contains properties that are associated with ManagementObject
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' The same object the owning wrapper reads through, so these system properties track its
        ''' current state.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ManagedObject As ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Each system property is read by its double-underscore name and cast directly
                ' from the returned Object.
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
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Gives the same ancestor list that CheckIfProperClass scans when the class names
                ' differ.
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
                ' This is the raw __PATH string, whereas the outer Path property returns the bound
                ' object's ManagementPath and gives Nothing for embedded objects.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
