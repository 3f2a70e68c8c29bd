' Wraps the WMI class Win32_NamedJobObjectSecLimit in root\CimV2 as a component. Each instance is
' either bound to a ManagementObject or holds an embedded ManagementBaseObject, and curObj points
' at whichever one is active. Constructors and the Path setter check the class through
' CheckIfProperClass before binding, and ConstructPath turns the two reference keys into an object
' path. Shared GetInstances overloads enumerate or query instances in a given scope, in
' StaticScope, or in a new root\CimV2 scope, and pass the results to a nested collection that
' wraps each ManagementObject only when it is reached. CreateInstance returns an unsaved instance
' that reaches WMI only once CommitObject calls Put; nested helpers expose the double-underscore
' system properties and delegate type conversion.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

''' <summary>
''' Inheriting Component lets the class appear in designers; the Browsable and
''' DesignerSerializationVisibility attributes on its properties control what a property grid shows
''' and what designer code serializes.
''' </summary>
Public Class NamedJobObjectSecLimit
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Built over whichever object the constructor received, so for an embedded instance it reads
    ''' the embedded object's system properties.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    'Private system object on which the WMI method would be invoked 
    Private PrivateLateBoundObject As ManagementObject
    
    Private AutoCommitProp As Boolean = true
    
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor; in that case PrivateLateBoundObject stays
    ''' Nothing.
    ''' </summary>
    Private embeddedObj As ManagementBaseObject
    
    ''' <summary>
    ''' Points at PrivateLateBoundObject or embeddedObj, whichever the constructor filled;
    ''' ManagementClassName, LateBoundObject, Collection and Setting all read through it.
    ''' </summary>
    Private curObj As ManagementBaseObject
    
    'Flag to indicate if the instance is an embedded object.
    Private isEmbedded As Boolean = false
    
    'The WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    'The name of the WMI class on which this WMI .NET class is based.
    Private Shared CreatedClassName As String = "Win32_NamedJobObjectSecLimit"
    
    'Private static scoped object which determines namespace for the object.
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    'Use the Factory methods to create an instance of this class.
    Public Sub New()
        ' With no path, the class check is skipped and an unbound ManagementObject is created, so
        ' the wrapper has no instance to read until Path is set.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Use the Factory methods to create an instance of this class.
    Public Sub New(ByVal keyCollection As ManagementPath, ByVal keySetting As ManagementPath)
        ' ConstructPath builds a full key path from both references; the target constructor then
        ' checks the class and binds to that instance.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyCollection, keySetting)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Use the Factory methods to create an instance of this class.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyCollection As ManagementPath, ByVal keySetting As ManagementPath)
        ' Same as the two-key constructor, but the given scope is used both for binding and for
        ' any fetch the class check needs.
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyCollection, keySetting)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Use the Factory methods to create an instance of this class.
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub
    
    'Use the Factory methods to create an instance of this class.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Use the Factory methods to create an instance of this class.
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Use the Factory methods to create an instance of this class.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        ' The check runs before curObj is assigned, so ManagementClassName falls back to the fixed
        ' class name here. When the path's ClassName differs, CheckIfProperClass binds the object
        ' and accepts it if its __CLASS or __DERIVATION names the class.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        ' The system properties and curObj both refer to the same bound object, so later reads
        ' through either stay in step.
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    'Use the Factory methods to create an instance of this class.
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        'Check if proper class name
        If CheckIfProperClass(theObject) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    'Use the Factory methods to create an instance of this class.
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        'Check if proper class name
        If CheckIfProperClass(theObject) = True Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            ' Scope, Path and CommitObject test this flag to decide whether a bound
            ' ManagementObject exists.
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.BrowsableAttribute(true)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns the fixed namespace regardless of the scope the instance was actually bound
            ' in.
            Return "root\CimV2"
        End Get
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.BrowsableAttribute(true)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the fixed class name and replaces it with the object's __CLASS only when
            ' an object with a class path exists and __CLASS is non-empty. For an instance of a
            ' derived class this yields the derived name, which later checks, such as the Path
            ' setter's, compare against.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CStr(curObj("__CLASS"))
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.Browsable(true)>  _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded objects have no scope: the getter yields Nothing and the setter below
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
    
    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Validation passes no scope or options, so if the class name in the new path differs,
            ' the object is fetched with defaults to inspect its class chain; an embedded instance
            ' ignores the assignment.
            If (isEmbedded = false) Then
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.Browsable(true)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' Shared by every instance and every shared method of this class; setting it changes
            ' the default scope for all later GetInstances and CreateInstance calls that pass
            ' none.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.Description("This property is a reference to the instance of a job object.")>  _
    Public ReadOnly Property Collection() As ManagementPath
        Get
            ' The reference is held as an object path string and converted to a new ManagementPath
            ' on each read; Nothing comes back when the property is null.
            If Not (curObj("Collection") Is Nothing) Then
                Return New ManagementPath(curObj("Collection").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <System.ComponentModel.Description("This property is a reference to the instance that contains security limit settings for the " &  _
        "job object."),  _
     System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Setting() As ManagementPath
        Get
            ' Same conversion as Collection; each read builds a new ManagementPath.
            If Not (curObj("Setting") Is Nothing) Then
                Return New ManagementPath(curObj("Setting").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' Fast path: a path whose ClassName already matches, ignoring case, is accepted without
        ' building an object. Otherwise a ManagementObject is built from the same scope, path and
        ' options, and its class chain is inspected.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' Accepts the object when __CLASS matches, or when any entry of __DERIVATION (its ancestor
        ' chain) matches, so instances of derived classes also pass. For example, an object whose
        ' __CLASS is a subclass name but whose __DERIVATION lists Win32_NamedJobObjectSecLimit
        ' returns True on that entry.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parentClasses.Length)
                    If (String.Compare(CStr(parentClasses.GetValue(count)), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        
        ' Reached when neither __CLASS nor any ancestor matched, or when __DERIVATION was absent.
        Return false
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Overloads Sub CommitObject()
        ' Put writes the bound object's current property values to WMI; an embedded object has
        ' nowhere to be written and is skipped.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Shared Function ConstructPath(ByVal keyCollection As ManagementPath, ByVal keySetting As ManagementPath) As String
        ' Builds a key path from both references, each quoted with backslashes and quotes
        ' escaped. For example, keys A and B give
        ' "root\CimV2:Win32_NamedJobObjectSecLimit.Collection="A",Setting="B"". Neither key may be
        ' Nothing.
        Dim strPath As String = "root\CimV2:Win32_NamedJobObjectSecLimit"
        ' Backslashes are doubled before quotes become \", so the backslash added for a quote is
        ' not doubled again. A key text a\b"c becomes a\\b"c and then a\\b\"c, which is wrapped in
        ' quotes inside the path.
        strPath = (strPath & ("." & ("Collection=" & ("""" & keyCollection.ToString().Replace("\", "\\").Replace("""", "\""") & """"))))
        strPath = (strPath & ("," & ("Setting=" & ("""" & keySetting.ToString().Replace("\", "\\").Replace("""", "\""") & """"))))
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As NamedJobObjectSecLimitCollection
        ' With no scope or options, this enumerates every instance of the class, using StaticScope
        ' or a new root\CimV2 scope.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As NamedJobObjectSecLimitCollection
        ' Routed to the query-based overload; condition becomes the WHERE text of a SelectQuery,
        ' and Nothing selects all instances.
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As NamedJobObjectSecLimitCollection
        ' A Nothing condition with a property list retrieves every instance, but only the listed
        ' properties.
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As NamedJobObjectSecLimitCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As NamedJobObjectSecLimitCollection
        ' Scope falls back first to StaticScope, then to a new scope pointed at root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath
        pathObj.ClassName = "Win32_NamedJobObjectSecLimit"
        pathObj.NamespacePath = "root\CimV2"
        ' Enumerates the class directly instead of issuing a query.
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Default options set EnsureLocatable so returned objects carry their path; options
        ' supplied by the caller are used unchanged, so EnsureLocatable is then whatever they set.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        ' The raw ManagementObjectCollection is wrapped; each element becomes a
        ' NamedJobObjectSecLimit only when it is enumerated or copied.
        Return New NamedJobObjectSecLimitCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As NamedJobObjectSecLimitCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As NamedJobObjectSecLimitCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As NamedJobObjectSecLimitCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' A SelectQuery with a Nothing condition and a Nothing property list selects every
        ' instance with all its properties.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_NamedJobObjectSecLimit", condition, selectedProperties))
        ' Unlike the enumeration overload, options here are always new, so no caller setting can
        ' turn EnsureLocatable off.
        Dim enumOptions As New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New NamedJobObjectSecLimitCollection(ObjectSearcher.Get)
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As NamedJobObjectSecLimit
        ' Scope choice matches GetInstances, except that no scope can be passed in: StaticScope,
        ' or else a new scope on root\CimV2.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a new, unsaved ManagementObject of this class, so
        ' it passes the class check and becomes a non-embedded wrapper; nothing exists in WMI
        ' until CommitObject runs Put.
        Return New NamedJobObjectSecLimit(tmpMgmtClass.CreateInstance)
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' Removes the bound instance from WMI through its ManagementObject.
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Adapts a ManagementObjectCollection to ICollection, converting each element to a
    ''' NamedJobObjectSecLimit during CopyTo and enumeration rather than up front.
    ''' </summary>
    Public Class NamedJobObjectSecLimitCollection
        Implements ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' SyncRoot is this wrapper itself, while IsSynchronized reports the underlying
                ' collection's value.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Copies the raw ManagementObjects first, then overwrites slots index through index +
            ' Count - 1 with wrappers; with index 2 and three objects, slots 2, 3 and 4 are
            ' replaced. The array's element type must accept both ManagementObject and
            ' NamedJobObjectSecLimit, as an Object array does.
            Me.ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To index + Me.ObjectCollection.Count - 1
                array.SetValue(New NamedJobObjectSecLimit(CType(array.GetValue(nCtr),ManagementObject)), nCtr)
            Next
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Each call starts a new wrapped enumerator over the underlying collection.
            Return New NamedJobObjectSecLimitEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        Public Class NamedJobObjectSecLimitEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            <System.ComponentModel.BrowsableAttribute(false)>  _
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads at the same
                    ' position give distinct wrappers over the same ManagementObject.
                    Return New NamedJobObjectSecLimit(CType(Me.ObjectEnumerator.Current,ManagementObject))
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
    '''<para>Represents a <see cref='System.ComponentModel.TypeConverter'/> to convert none integer values.</para>
    '''</summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        ''' <summary>
        ''' Converter for the type given to the constructor; every member except ConvertTo forwards
        ''' to it unchanged.
        ''' </summary>
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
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
        
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' When a descriptor context exists and its property reports that its value should not
            ' be serialized, an empty string is returned instead of a conversion, so such values
            ' show as blank.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand SystemProperties into the fields
    ''' below.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' Each getter indexes this object by a WMI system property name, so values are read at
        ''' call time rather than cached.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CType converts the raw value; __GENUS and __PROPERTY_COUNT are read as Integer,
                ' __DERIVATION as a String array, and the rest as String.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The same ancestor chain that CheckIfProperClass scans when __CLASS alone does
                ' not match.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
