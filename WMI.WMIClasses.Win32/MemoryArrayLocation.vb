' Wraps the WMI association class Win32_MemoryArrayLocation in the root\CimV2 namespace as a
' component with typed, read-only accessors for its two reference keys. An instance works in one
' of two modes: bound to a ManagementObject, where Scope, Path, CommitObject and Delete act on it,
' or wrapping a ManagementBaseObject as embedded, where those members do nothing or return
' Nothing. The constructors that receive an object, and the main constructor when given a path,
' check the class name against __CLASS or __DERIVATION and throw ArgumentException on a mismatch.
' The shared GetInstances and CreateInstance members choose a scope in this order: the argument,
' then StaticScope, then a new root\CimV2 scope. Query results are returned in a collection whose
' enumerator and CopyTo turn each ManagementObject into a wrapper.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom



Public Class MemoryArrayLocation
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Built over the same object that curObj points to, so the system properties always describe
    ''' the wrapped instance in either mode.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Set only by the non-embedded constructors and stays Nothing in embedded mode, which is why
    ''' Scope, Path and CommitObject test isEmbedded before using it.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ''' <summary>
    ''' Each constructor sets this to True before anything else runs.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Every property read goes through this field, which points to either PrivateLateBoundObject
    ''' or embeddedObj.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor succeeds.
    ''' </summary>
    Private isEmbedded As Boolean
    
    ''' <summary>
    ''' Used by CreateInstance as the namespace of a scope it creates itself.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Serves as the fallback for ManagementClassName. While a constructor is still running, curObj
    ''' is Nothing, so class checks made there compare against this value.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_MemoryArrayLocation"
    
    ''' <summary>
    ''' Shared by all instances. Set through StaticScope, and used by GetInstances and
    ''' CreateInstance when no scope is supplied.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope
    
    Public Sub New()
        ' Because the path is Nothing, the class check is skipped and the result is an unbound
        ' ManagementObject whose path can be set later.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
        ' ConstructPath calls ToString on both keys, so passing Nothing for either one throws
        ' before the main constructor runs.
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(MemoryArrayLocation.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
        Me.New(mgmtScope, New System.Management.ManagementPath(MemoryArrayLocation.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' All path-based overloads end here. An ArgumentException is raised when a supplied path names
    ''' some other class.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        ' The check runs only when a path is given. If the path's class name does not match,
        ' CheckIfProperClass fetches the object from WMI to inspect its ancestry, so this line can
        ' make a remote call.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) = false)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' A Nothing scope or Nothing options leave the ManagementObject to use its own defaults.
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' A ManagementObject argument picks this overload over the ManagementBaseObject one, so the
    ''' result is bound and CommitObject and Delete work on it.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        If (CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Embedded mode keeps the object only in embeddedObj. PrivateLateBoundObject is never assigned
    ''' here.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        If (CheckIfProperClass(theObject) = true) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property
    
    ''' <summary>
    ''' The class name is read from the live object, so a wrapper over a derived class reports that
    ''' derived name.
    ''' </summary>
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            If (Not (Me.curObj) Is Nothing) Then
                ' __CLASS is read only when ClassPath exists. If it is missing or empty, the name
                ' falls back to CreatedClassName.
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    strRet = CType(Me.curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return Me.curObj
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded object has no scope of its own, so Nothing is returned and the setter
            ' ignores the value.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    ''' <summary>
    ''' In embedded mode the getter returns Nothing and the setter does nothing.
    ''' </summary>
    <BrowsableAttribute(true)> _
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
                ' The new path is validated with a Nothing scope and Nothing options. A path whose
                ' class name matches passes without contacting WMI; any other path is fetched
                ' through the default scope and checked by ancestry.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Changing this affects every later GetInstances and CreateInstance call that omits a scope,
    ''' but not objects that already exist.
    ''' </summary>
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return MemoryArrayLocation.statMgmtScope
        End Get
        Set
            MemoryArrayLocation.statMgmtScope = value
        End Set
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     Description("The Antecedent reference represents the physical memory array that implements the logical memory array.")> _
    Public ReadOnly Property Antecedent() As System.Management.ManagementPath
        Get
            ' WMI stores the reference as an object path string, which is parsed into a new
            ' ManagementPath on every read. Nothing is returned when the property is null.
            If (Not (Me.curObj("Antecedent")) Is Nothing) Then
                Return New System.Management.ManagementPath(Me.curObj("Antecedent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     Description("The Dependent reference indicates the logical memory array implemented b"& _
        "y the physical memory array.")> _
    Public ReadOnly Property Dependent() As System.Management.ManagementPath
        Get
            ' Parsed the same way as Antecedent: a new ManagementPath is built from the stored
            ' string on each read, and Nothing is returned when the property is null.
            If (Not (Me.curObj("Dependent")) Is Nothing) Then
                Return New System.Management.ManagementPath(Me.curObj("Dependent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Matching is case-insensitive and uses the invariant culture, so "win32_memoryarraylocation"
    ''' matches. Only when the names differ is a ManagementObject built and passed to the object
    ''' overload.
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
    ''' For a non-Nothing object, the check first compares __CLASS and then walks __DERIVATION, the
    ''' object's list of ancestor classes. An instance of a class derived from
    ''' Win32_MemoryArrayLocation is therefore accepted.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parents As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parents) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parents.Length)
                    ' Each ancestor name is compared the same way as __CLASS, and the first match
                    ' ends the search with True.
                    If (String.Compare(CType(parents.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Put writes the bound object's current values back to WMI. In embedded mode this call does
    ''' nothing.
    ''' </summary>
    <BrowsableAttribute(true)> _
    Public Sub CommitObject()
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Both keys must be non-Nothing, because ToString is called on each. Paths A and D give
    ''' "root\CimV2:Win32_MemoryArrayLocation.Antecedent="A",Dependent="D"", with backslashes
    ''' and quotes inside A and D escaped.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_MemoryArrayLocation"
        ' Backslashes are doubled before quotes are escaped, so the backslash added for a quote is
        ' not doubled again. For example, a\b"c becomes a\\b\"c.
        strPath = (strPath + (".Antecedent="""+ keyAntecedent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        strPath = (strPath + (",Dependent="""+ keyDependent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        Return strPath
    End Function
    
    ''' <summary>
    ''' Forwards to the scope-and-options overload, which enumerates every instance of the class
    ''' rather than running a query.
    ''' </summary>
    Public Shared Function GetInstances() As MemoryArrayLocationCollection
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As MemoryArrayLocationCollection
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), condition, CType(Nothing,String()))
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As MemoryArrayLocationCollection
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing,String), selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As MemoryArrayLocationCollection
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), condition, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Lists all instances of the class through ManagementClass.GetInstances. Any caller-supplied
    ''' enumeration options are used as given.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As MemoryArrayLocationCollection
        ' A scope is chosen in this order: the argument, then StaticScope, then a new scope on
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (MemoryArrayLocation.statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = MemoryArrayLocation.statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        pathObj.ClassName = "Win32_MemoryArrayLocation"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, CType(Nothing, System.Management.ObjectGetOptions))
        ' The default options set EnsureLocatable so each returned object carries the data needed
        ' to locate it again, which lets the wrappers commit or delete it.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New MemoryArrayLocationCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As MemoryArrayLocationCollection
        Return GetInstances(mgmtScope, condition, CType(Nothing,String()))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As MemoryArrayLocationCollection
        Return GetInstances(mgmtScope, CType(Nothing,String), selectedProperties)
    End Function
    
    ''' <summary>
    ''' Runs a WQL SELECT on the class. A Nothing condition adds no WHERE clause, and Nothing
    ''' selectedProperties selects all properties.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As MemoryArrayLocationCollection
        If (mgmtScope Is Nothing) Then
            If (MemoryArrayLocation.statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = MemoryArrayLocation.statMgmtScope
            End If
        End If
        Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_MemoryArrayLocation", condition, selectedProperties))
        ' These options are always created here, so callers of the query overloads cannot supply
        ' their own enumeration options.
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New MemoryArrayLocationCollection(ObjectSearcher.Get)
    End Function
    
    ''' <summary>
    ''' Spawns a new in-memory instance that is not saved. It exists in WMI only after its keys are
    ''' set through LateBoundObject and CommitObject is called.
    ''' </summary>
    <BrowsableAttribute(true)> _
    Public Shared Function CreateInstance() As MemoryArrayLocation
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (MemoryArrayLocation.statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = MemoryArrayLocation.CreatedWmiNamespace
        Else
            mgmtScope = MemoryArrayLocation.statMgmtScope
        End If
        ' The path holds only the class name, so the namespace comes from the chosen scope.
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(MemoryArrayLocation.CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, CType(Nothing, System.Management.ObjectGetOptions))
        ' ManagementClass.CreateInstance returns a ManagementObject, so the wrapper is bound, and
        ' its __CLASS passes the class check.
        Return New MemoryArrayLocation(tmpMgmtClass.CreateInstance)
    End Function
    
    <BrowsableAttribute(true)> _
    Public Sub Delete()
        ' Asks WMI to remove the instance the bound object points to.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Holds the raw result collection and creates wrappers only when items are enumerated or
    ''' copied.
    ''' </summary>
    Public Class MemoryArrayLocationCollection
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
                ' The wrapper itself is the lock object, not the inner collection.
                Return Me
            End Get
        End Property
        
        ''' <summary>
        ''' Copies the raw objects first, then replaces each slot in place with a wrapper. For
        ''' example, with index 2 and Count 3, slots 2, 3 and 4 are converted. The array's element
        ''' type must therefore accept both ManagementObject and MemoryArrayLocation, such as
        ''' Object.
        ''' </summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer = 0
            i = index
            Do While (i < (index + Me.ObjectCollection.Count))
                array.SetValue(New MemoryArrayLocation(CType(array.GetValue(i),System.Management.ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Each call wraps a fresh enumerator of the inner collection.
            Return New MemoryArrayLocationEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        Public Class MemoryArrayLocationEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            ''' <summary>
            ''' Every read of Current builds a new wrapper, so two reads return different wrapper
            ''' objects over the same ManagementObject.
            ''' </summary>
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    Return New MemoryArrayLocation(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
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
    ''' Every member forwards to the standard converter for the type given to the constructor,
    ''' except ConvertTo.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Private baseConverter As System.ComponentModel.TypeConverter
        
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
        
        Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overloads Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overloads Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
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
        
        Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When a descriptor context is present and the property reports that its value should
            ' not be serialized, an empty string is returned instead of the converted value.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' Reads WMI system properties, whose names begin with two underscores, from whichever object
    ''' it was given. The ExpandableObjectConverter lets a property grid show them as an expandable
    ''' node.
    ''' </summary>
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' If the property is null, CType converts Nothing to 0 for an Integer, so no
                ' exception is raised.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The array value of __DERIVATION is cast directly to String(), listing the
                ' ancestor classes that CheckIfProperClass also walks.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)> _
        Public ReadOnly Property PATH() As String
            Get
                ' Returns the full object path as a string, unlike the wrapper's Path property,
                ' which returns a ManagementPath.
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
