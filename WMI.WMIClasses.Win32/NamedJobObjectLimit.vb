' Wraps one instance of the WMI class Win32_NamedJobObjectLimit in root\CimV2 as a
' designer-visible component, exposing its two reference keys, Collection and Setting, as
' ManagementPath values along with its WMI system properties. An instance is built in one of three
' ways: by binding a scope and path through the main constructor, from an already fetched
' ManagementObject, or from an embedded ManagementBaseObject. Each way checks the class first and
' then points curObj at the object that every property read goes through. The shared GetInstances
' overloads and CreateInstance pick a scope in a fixed order: the argument, then StaticScope, then
' a new root\CimV2 scope. Their results go to the nested collection, whose enumerator and CopyTo
' wrap each ManagementObject in this class. Changes are written back by CommitObject, which does
' nothing for embedded objects.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections



''' <summary>
''' Holds either a bound ManagementObject or an embedded base object, and isEmbedded records which
''' one. curObj is the object the key and class-name getters read, while Scope, Path and
''' CommitObject work only on the bound object.
''' </summary>
Public Class NamedJobObjectLimit
    Inherits System.ComponentModel.Component
    
    
    ''' <summary>
    ''' Built over the same object that curObj points to, so system property reads follow that
    ''' object.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Set by the path-based and ManagementObject constructors and left Nothing for embedded
    ''' instances. This is why Scope, Path and CommitObject test isEmbedded before using it.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ''' <summary>
    ''' Starts true in every constructor and is read and written through AutoCommit.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    ''' <summary>
    ''' Set by the ManagementBaseObject constructor and nowhere else.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Either the late-bound object or the embedded one; Collection, Setting and
    ''' ManagementClassName read from it.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Becomes true only after the ManagementBaseObject constructor accepts its argument.
    ''' </summary>
    Private isEmbedded As Boolean
    
    ''' <summary>
    ''' Namespace for the default scope that CreateInstance builds when StaticScope is Nothing.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Fallback for ManagementClassName when no object is bound yet or its __CLASS is empty, which
    ''' makes it the name the class checks compare against during construction.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_NamedJobObjectLimit"
    
    ''' <summary>
    ''' Shared by all instances. When it is set, GetInstances and CreateInstance use it instead of
    ''' building a new root\CimV2 scope whenever no scope is passed in.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    ' Whether to automatically commit changes to WMI
    ' Standard Constructor
    
    Public Sub New()
        ' Passes Nothing for the path, so the main constructor skips the class check and creates
        ' an unbound ManagementObject.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ' Key name constructor
    
    Public Sub New(keyCollection As System.Management.ManagementPath, keySetting As System.Management.ManagementPath)
        ' ConstructPath puts the class name into the path text. The main constructor's check
        ' therefore matches on the path itself, because curObj is still Nothing and
        ' ManagementClassName returns CreatedClassName.
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keyCollection, keySetting)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ' Key name scope constructors
    
    Public Sub New(mgmtScope As System.Management.ManagementScope, keyCollection As System.Management.ManagementPath, keySetting As System.Management.ManagementPath)
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyCollection, keySetting)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ' Key path constructors
    
    Public Sub New(path As System.Management.ManagementPath, getOptions As Management.ObjectGetOptions)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, getOptions As Management.ObjectGetOptions)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' The check runs before curObj is assigned, so it compares against the fixed class name. A
        ' path whose ClassName differs falls through to a second check that creates a
        ' ManagementObject and reads __CLASS and __DERIVATION from WMI.
        If (Not (path) Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' A Nothing scope or Nothing options go straight to ManagementObject; this constructor
        ' does not substitute StaticScope.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' curObj refers to the same object that CommitObject writes with Put, so values read
        ' through LateBoundObject are the ones that get saved.
        curObj = PrivateLateBoundObject
    End Sub
    
    ' Constructor to handle cases where client passes us an existing _
    '					ManagementObject that is already bound to WMI (used for _
    '					custom queries that hydrate an entire collection)
    
    Public Sub New(theObject As System.Management.ManagementObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' The object must report this class in __CLASS or list it in __DERIVATION. Objects from
        ' the collection, from its enumerator and from CreateInstance all come through this
        ' overload.
        If CheckIfProperClass(theObject) = true Then
            ' The caller's object is stored by reference, so changes made through this wrapper
            ' also show on the caller's variable.
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ' Constructor to handle the case where the object is actually an _
    '					embedded object.
    
    Public Sub New(theObject As System.Management.ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If CheckIfProperClass(theObject) = true Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            ' PrivateLateBoundObject stays Nothing here, so Scope and Path return Nothing and
            ' CommitObject skips the Put.
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ' This property returns the namespace that the WMI class can be _
    '					based in. This property is used to help specify context _
    '					for associators.
    
    <System.ComponentModel.Browsable(true), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property
    
    <System.ComponentModel.Browsable(true), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            ' During the constructor class checks curObj is still Nothing, so this block is
            ' skipped and the fixed name is used. Once an object is bound, a subclass instance
            ' reports its own __CLASS, and an empty __CLASS falls back to
            ' Win32_NamedJobObjectLimit.
            If (Not (curObj) Is Nothing) AndAlso (Not (curObj.ClassPath) Is Nothing) Then
                strRet = CType(curObj("__CLASS"),String)
                If (strRet Is Nothing) OrElse (strRet = String.Empty) Then strRet = CreatedClassName
            End If
            Return strRet
        End Get
    End Property
    
    ' Property pointing to an embedded object to get System properties of the _
    '					WMI object (such as __CLASS, __DYNASTY etc...)
    
    <System.ComponentModel.Browsable(true), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    ' Property returning the underlying lateBound object
    
    <System.ComponentModel.Browsable(false), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns the embedded object for embedded instances and the ManagementObject
            ' otherwise, giving callers access to properties this class does not expose.
            Return curObj
        End Get
    End Property
    
    ' Property pointing to the WMI object scope
    
    <System.ComponentModel.Browsable(true), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope; for them the getter returns Nothing and the setter
            ' ignores the value.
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
    
    ' Property pointing to whether WMI object changes are automatically committed.
    
    <System.ComponentModel.Browsable(false), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            ' A plain flag: setting it neither commits nor discards anything.
            AutoCommitProp = value
        End Set
    End Property
    
    ' Property pointing to the WMI object path
    
    <System.ComponentModel.Browsable(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' The new path is checked against ManagementClassName, which now reads the bound
                ' object's __CLASS. If the fast path fails, the fallback fetch runs with a Nothing
                ' scope rather than this object's scope.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    ' Static scope property to which default scope will be set, whenever the _
    '					default scope is used in constructors(standard/parametrized) of this object.
    
    <System.ComponentModel.Browsable(true), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared across instances; the constructors do not consult it, only GetInstances and
            ' CreateInstance do.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <Description("This property is a reference to the instance of a job object."), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(true)>  _
    Public ReadOnly Property Collection() As System.Management.ManagementPath
        Get
            ' Reads the reference key from curObj and turns its string form back into a
            ' ManagementPath; returns Nothing when the value is unset.
            If (Not (curObj("Collection")) Is Nothing) Then
                Return New System.Management.ManagementPath(curObj("Collection").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <System.ComponentModel.Browsable(true), _
     Description("This property is a reference to the instance that contains limit settings for the job object."), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Setting() As System.Management.ManagementPath
        Get
            ' Works the same way as Collection, but for the Setting reference key.
            If (Not (curObj("Setting")) Is Nothing) Then
                Return New System.Management.ManagementPath(curObj("Setting").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ' Function checks if the supplied ManagementPath is of proper class
    
    Private Function CheckIfProperClass(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, OptionsParam As Management.ObjectGetOptions) As Boolean
        ' The fast path compares the class name in the path without contacting WMI. The comparison
        ' ignores case under the invariant culture, so win32_namedjobobjectlimit matches too.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Otherwise it creates a ManagementObject for the path and hands it to the overload
            ' below, which reads system properties from WMI.
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ' Function checks if the supplied ManagementBaseObject is of proper class
    
    Private Function CheckIfProperClass(theObj As System.Management.ManagementBaseObject) As Boolean
        ' A direct __CLASS match is accepted first. Otherwise each ancestor in __DERIVATION is
        ' compared. For example, an object whose __CLASS names a subclass but whose __DERIVATION
        ' starts with Win32_NamedJobObjectLimit returns true at index 0.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parents As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parents) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parents.Length)
                    If (String.Compare(CType(parents.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        ' Reached when neither __CLASS nor any ancestor matches, or when __DERIVATION is Nothing.
        Return false
    End Function
    
    <System.ComponentModel.Browsable(true)>  _
    Public Sub CommitObject()
        ' Put writes the object's current property values back to WMI. Embedded objects are
        ' skipped because they have no bound object of their own.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ' ConstructPath for Key properties
    
    Private Shared Function ConstructPath(keyCollection As System.Management.ManagementPath, keySetting As System.Management.ManagementPath) As String
        Dim strPath As String
        ' Builds a full object path from the two keys, each quoted with its backslashes and
        ' quotes escaped. For example, keys A and B give
        ' root\CimV2:Win32_NamedJobObjectLimit.Collection="A",Setting="B". Both keys must be
        ' non-Nothing because ToString is called on each.
        strPath = "root\CimV2:Win32_NamedJobObjectLimit"
        ' Backslashes are doubled before quotes are escaped. In the reverse order, a"b would first
        ' become a\"b, and doubling would then turn the inserted backslash into two.
        strPath = (strPath + ".Collection=""" + keyCollection.ToString.Replace("\", "\\").Replace("""", "\""") + """")
        strPath = (strPath + (",Setting=""" + keySetting.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        Return strPath
    End Function
    
    ' GetInstances() static method overloads
    
    Public Shared Function GetInstances() As NamedJobObjectLimitCollection
        ' The Nothing scope and Nothing options are resolved to defaults inside the two-argument
        ' overload.
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(condition As String) As NamedJobObjectLimitCollection
        ' A condition alone becomes the WHERE clause of a query that selects every property.
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(selectedProperties() As String) As NamedJobObjectLimitCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(condition As String, selectedProperties() As String) As NamedJobObjectLimitCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, enumOptions As Management.EnumerationOptions) As NamedJobObjectLimitCollection
        ' The scope is resolved in this order: the argument, then StaticScope, then a new
        ' ManagementScope on the local machine with its namespace set to root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New System.Management.ManagementPath
        pathObj.ClassName = "Win32_NamedJobObjectLimit"
        pathObj.NamespacePath = "root\CimV2"
        ' Enumerates the class directly rather than running a query.
        Dim classObj As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' Options supplied by the caller are used exactly as given; EnsureLocatable is set only on
        ' the default options.
        If (enumOptions Is Nothing) Then
            ' EnsureLocatable asks WMI to return instances that carry their object paths, so each
            ' wrapped object can later be used with Put or Delete.
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New NamedJobObjectLimitCollection(classObj.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, condition As String) As NamedJobObjectLimitCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, selectedProperties() As String) As NamedJobObjectLimitCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, condition As String, selectedProperties() As String) As NamedJobObjectLimitCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds a query over this class from the optional condition and property
        ' list. For example, the property list {Setting} with a condition gives SELECT Setting
        ' FROM Win32_NamedJobObjectLimit WHERE followed by that condition.
        Dim ObjectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_NamedJobObjectLimit", condition, selectedProperties))
        ' Unlike the EnumerationOptions overload, this one accepts no options, and EnsureLocatable
        ' is always on.
        Dim enumOptions As New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        ' Wrapping is deferred: each ManagementObject becomes a NamedJobObjectLimit only when the
        ' collection is enumerated or copied.
        Return New NamedJobObjectLimitCollection(ObjectSearcher.Get)
    End Function
    
    ' CreateInstance static method...used to create a WMI object
    
    <System.ComponentModel.Browsable(true)>  _
    Public Shared Function CreateInstance() As NamedJobObjectLimit
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' Binds the class by name within the chosen scope. ManagementClass.CreateInstance returns
        ' a new instance that is not saved until CommitObject calls Put.
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        Return New NamedJobObjectLimit(tmpMgmtClass.CreateInstance)
    End Function
    
    ' Delete existing WMI object
    
    <System.ComponentModel.Browsable(true)>  _
    Public Sub Delete()
        ' Deletes the bound instance from WMI using its path.
        PrivateLateBoundObject.Delete
    End Sub
    
    ' Enumerator implementation to enable FOREACH for instance collection class.
    
    Public Class NamedJobObjectLimitCollection
        Implements System.Collections.ICollection
        
        ''' <summary>
        ''' Holds the raw WMI results; wrappers are built on access and are not stored here.
        ''' </summary>
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
            ObjectCollection = objCollection
        End Sub
        
        Public Overloads ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property
        
        Public Overloads ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        
        Public Overloads ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns this wrapper rather than the underlying collection, so locking on it
                ' does not lock the ManagementObjectCollection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(array As System.Array, index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Copies in two passes. The raw ManagementObjects go into the array first, then each
            ' slot from index onward is replaced by a wrapper; with index 2 and three results,
            ' slots 2 to 4 are rewrapped. The array must therefore accept NamedJobObjectLimit
            ' values, such as an Object array.
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To (index + ObjectCollection.Count - 1)
                array.SetValue(New NamedJobObjectLimit(CType(array.GetValue(nCtr),System.Management.ManagementObject)), nCtr)
            Next
        End Sub
        
        Public Overloads Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.ICollection.GetEnumerator
            ' Each call wraps a new enumerator over the underlying collection.
            Return New NamedJobObjectLimitCollection.NamedJobObjectLimitEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        Public Class NamedJobObjectLimitEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Builds a new wrapper, including a class check, on every read. Two reads of
                    ' Current at the same position return different wrapper objects over the same
                    ' ManagementObject.
                    Return New NamedJobObjectLimit(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Advancing and resetting are passed straight to the underlying
                ' ManagementObjectEnumerator.
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ' TypeConverter to handle null values for ValueType properties
    
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        ''' <summary>
        ''' The converter TypeDescriptor finds for the wrapped value type; every override except
        ''' ConvertTo forwards to it unchanged.
        ''' </summary>
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(baseType As System.Type)
            MyBase.New
            baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(context As System.ComponentModel.ITypeDescriptorContext, destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(context As System.ComponentModel.ITypeDescriptorContext, dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(context As System.ComponentModel.ITypeDescriptorContext, value As Object, attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As System.Type) As Object
            ' When a context is present and its property descriptor says the value should not be
            ' serialized, an empty string replaces the base converter's output. Without a context
            ' the call is forwarded as is.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ' Embedded class to represent WMI system Properties.
    
    <System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' Wraps the same object the outer class reads through curObj, which is either the bound
        ''' ManagementObject or the embedded object.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <System.ComponentModel.Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Each getter reads the named WMI system property from the wrapped object at the
                ' time of the call and casts it; nothing is cached.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <System.ComponentModel.Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <System.ComponentModel.Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <System.ComponentModel.Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <System.ComponentModel.Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <System.ComponentModel.Browsable(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <System.ComponentModel.Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The same ancestor list that CheckIfProperClass scans when __CLASS does not
                ' match, cast to a String array.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <System.ComponentModel.Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <System.ComponentModel.Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <System.ComponentModel.Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' The raw __PATH string, read even for embedded objects, unlike the outer Path
                ' property, which returns Nothing for them.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
