' Wraps instances of the WMI class Win32_SystemTimeZone in the root\CimV2 namespace as a designer
' component. Each wrapper binds either to a live ManagementObject (built from a scope, path and
' options, or passed in) or to an embedded ManagementBaseObject, and curObj points at whichever
' one is in use, so every property read goes through it. Embedded wrappers have no scope or path:
' Scope and Path return Nothing, their setters are ignored, and CommitObject does nothing. The
' shared GetInstances and CreateInstance methods choose a scope in this order: the explicit
' argument, then StaticScope, then a new root\CimV2 scope. They wrap results in the nested
' collection, whose enumerator and CopyTo turn each ManagementObject into a SystemTimeZone only
' when it is read.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

Public Class SystemTimeZone
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Built over the same object that curObj holds, so the WMI system properties (__CLASS, __PATH
    ''' and so on) always describe the object this wrapper reads.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Live object used for Scope, Path, Put and Delete. Only the non-embedded constructors assign
    ''' it, so it stays Nothing for an embedded wrapper.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    Private AutoCommitProp As Boolean = true
    
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' The single object that ManagementClassName, Element, Setting and LateBoundObject read from.
    ''' It equals either PrivateLateBoundObject or embeddedObj.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor. It switches Scope, Path and CommitObject
    ''' into their do-nothing branches.
    ''' </summary>
    Private isEmbedded As Boolean = false
    
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    Private Shared CreatedClassName As String = "Win32_SystemTimeZone"
    
    ''' <summary>
    ''' Shared by every instance. When it is Nothing, each GetInstances or CreateInstance call
    ''' builds its own root\CimV2 scope and does not store it here.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    Public Sub New()
        ' A Nothing path skips the class check, so this gives a ManagementObject that is not yet
        ' bound to any instance.
        Me.New(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.ManagementPath), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath)
        ' ConstructPath writes Win32_SystemTimeZone as the class of the path. The class check in
        ' the main constructor therefore passes on the class name alone, without fetching the
        ' object.
        Me.New(CType(Nothing,System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath)
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing,System.Management.ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing,System.Management.ManagementScope), path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' All path-based constructors funnel into this one. It checks the class, then creates the live
    ''' object and the system-properties wrapper over it.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        ' At this point curObj is still Nothing, so ManagementClassName returns
        ' "Win32_SystemTimeZone". Example: a path whose ClassName is "win32_systemtimezone"
        ' matches, because the comparison ignores case.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        ' curObj is assigned last. Until it is set, ManagementClassName keeps falling back to
        ' CreatedClassName.
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Accepts an object whose __CLASS is Win32_SystemTimeZone, or one whose __DERIVATION lists it,
    ''' so derived classes are accepted too.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        If CheckIfProperClass(theObject) = true Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' A ManagementObject argument binds to the previous overload, because that type is more
    ''' specific. This overload is picked only for other base objects, such as embedded values, and
    ''' it marks the wrapper embedded.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        If CheckIfProperClass(theObject) = true Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to CreatedClassName when curObj is Nothing, when it has no ClassPath, or
            ' when __CLASS is null or empty. Otherwise it returns the object's own class, which
            ' may be a derived class name.
            Dim strRet As String = CreatedClassName
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    strRet = CType(Me.curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = System.String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns curObj, so callers get the live object or the embedded one, whichever this
            ' wrapper uses.
            Return Me.curObj
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                ' Embedded objects carry no scope of their own, so Nothing is returned instead of
                ' touching the unset live object.
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' When the wrapper is embedded, the assigned value is dropped without error.
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    <BrowsableAttribute(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' The check runs with no scope and no options. Once the wrapper is bound to an
                ' object of a derived class, ManagementClassName returns that class, so a new path
                ' must name it or one of its subclasses, or the check must fetch the object to
                ' confirm it.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Changing this affects every later GetInstances and CreateInstance call that does not
            ' pass its own scope.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <BrowsableAttribute(true),  _
     DescriptionAttribute("The Element reference represents the computer system keeping track of the " & _ 
        "system time zone."),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Element() As System.Management.ManagementPath
        Get
            ' The reference value is an object path string. It is re-parsed into a new
            ' ManagementPath on each read, and Nothing is returned when the property is null.
            If (Not (Me.curObj("Element")) Is Nothing) Then
                Return New System.Management.ManagementPath(Me.curObj("Element").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DescriptionAttribute("The Setting reference represents the time zone properties tracked by the co"& _ 
        "mputer system."),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Setting() As System.Management.ManagementPath
        Get
            ' Same handling as Element: a new ManagementPath is parsed on each read, and Nothing
            ' is returned for a null value.
            If (Not (Me.curObj("Setting")) Is Nothing) Then
                Return New System.Management.ManagementPath(Me.curObj("Setting").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Fast path: if the path's class name matches ManagementClassName (ignoring case, invariant
    ''' culture), no object is fetched. Otherwise, for example when the path names a subclass or has
    ''' no class, it creates a ManagementObject from the scope, path and options and checks its
    ''' __CLASS and __DERIVATION.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' Returns true when __CLASS matches, or when any entry in __DERIVATION (the object's ancestor
    ''' classes) matches. Example: an object of a class derived from Win32_SystemTimeZone fails the
    ''' first test but passes in the loop.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' The value is Nothing when the property is null, and the loop is then skipped, giving
            ' false.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim i As Integer = 0
                i = 0
                Do While (i < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(i),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    i = (i + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' Put writes the live object back to WMI. For an embedded wrapper this is a silent no-op.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Both keys must be non-Nothing, because ToString is called on each. The result has the
    ''' form
    ''' root\CimV2:Win32_SystemTimeZone.Element=&lt;keyElement&gt;,Setting=&lt;keySetting&gt;,
    ''' with each key inserted as its path text in double quotes, with backslashes and quotes escaped.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_SystemTimeZone"
        ' Backslashes must be escaped before quotes. Example: a key text of a\b"c becomes a\\b"c
        ' and then a\\b\"c. In the reverse order, the backslash added before the quote would be
        ' doubled again, giving a\\b\\"c.
        strPath = (strPath + ".Element=""" + keyElement.ToString.Replace("\", "\\").Replace("""", "\""") + """")
        strPath = (strPath + ",Setting=""" + keySetting.ToString.Replace("\", "\\").Replace("""", "\""") + """")
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As SystemTimeZoneCollection
        ' Returns every instance, with the scope fallback and locatable default options from the
        ' overload it calls.
        Return GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As SystemTimeZoneCollection
        ' The condition is used as the WHERE clause of the SelectQuery built in the three-argument
        ' overload.
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties As String()) As SystemTimeZoneCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As SystemTimeZoneCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As SystemTimeZoneCollection
        ' Scope precedence: the argument, then StaticScope, then a new scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New System.Management.ManagementPath
        pathObj.ClassName = "Win32_SystemTimeZone"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' Only when the caller passes no options are locatable options created. Options passed in
        ' by the caller are used as they are.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            ' EnsureLocatable asks WMI to return objects with full path information, so that Path,
            ' CommitObject and Delete can address them later.
            enumOptions.EnsureLocatable = true
        End If
        ' Objects are not wrapped here. The collection wraps each one when it is enumerated or
        ' copied.
        Return New SystemTimeZoneCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As SystemTimeZoneCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties As String()) As SystemTimeZoneCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ''' <summary>
    ''' The query names Win32_SystemTimeZone, with the optional condition and property list. A
    ''' Nothing condition adds no filter.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As SystemTimeZoneCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_SystemTimeZone", condition, selectedProperties))
        Dim enumOptions As New System.Management.EnumerationOptions
        ' Unlike the enumeration-options overload, this one always uses its own locatable options
        ' and takes none from the caller.
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New SystemTimeZoneCollection(ObjectSearcher.Get)
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Overloads Shared Function CreateInstance() As SystemTimeZone
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' No scope can be passed in, so StaticScope or a new root\CimV2 scope is the only choice.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The new instance exists only in memory until CommitObject calls Put. Its __CLASS is the
        ' class name, so the object constructor's check passes.
        Return New SystemTimeZone(tmpMgmtClass.CreateInstance)
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Presents a ManagementObjectCollection as a collection of SystemTimeZone wrappers. It holds
    ''' only the raw collection and wraps items as they are read.
    ''' </summary>
    Public Class SystemTimeZoneCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns the wrapper itself, not the inner collection's sync root.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Copies the raw objects first, then replaces each copied slot in place with a
            ' wrapper. The target array must hold both types, such as Object(). Example: with
            ' index 2 and 3 items, slots 2, 3 and 4 are rewritten.
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            Do While (i < (index + Me.ObjectCollection.Count))
                array.SetValue(New SystemTimeZone(CType(array.GetValue(i),System.Management.ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New SystemTimeZoneEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        Public Class SystemTimeZoneEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Each read builds a new wrapper, so two reads of Current return different
                    ' SystemTimeZone objects over the same ManagementObject.
                    Return New SystemTimeZone(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ''' <summary>
    ''' Forwards every conversion query to the default converter for baseType. Only ConvertTo adds
    ''' behavior of its own.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar As System.Attribute()) As System.ComponentModel.PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When a designer context says the property's value should not be serialized, an empty
            ' string is returned instead of the converted value, so the value shows blank.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand this object. Each property reads its
    ''' WMI system property from the wrapped object on every access and stores nothing.
    ''' </summary>
    <TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' If __GENUS is null, converting Nothing to Integer yields 0 rather than an error.
                ' PROPERTY_COUNT behaves the same way.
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
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The ancestor class names, nearest first as WMI lists them. The value is Nothing
                ' when the property is null.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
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
        Public ReadOnly Property PATH() As String
            Get
                ' The full object path, including server and namespace. An object with no path,
                ' such as one that has not been stored yet, may have none.
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
