' Wraps one instance of the WMI class Win32_ShareToDirectory in the root\CimV2 namespace, which
' links a share to a directory through two reference keys, Share and SharedElement. Constructors
' bind to a live ManagementObject by scope and path (after a class check), adopt an existing
' ManagementObject, or adopt an embedded ManagementBaseObject. curObj is the object every property
' reads from, while PrivateLateBoundObject is set only for non-embedded instances and carries
' Scope, Path, Put and Delete. The shared GetInstances and CreateInstance methods choose a scope
' from the argument, then StaticScope, then a new root\CimV2 scope, and the returned collection
' wraps each raw object only when it is accessed.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Collections
Imports System.Management
Imports System.Reflection


Public Class ShareToDirectory
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' View over the system properties of whichever object the constructor bound; every constructor
    ''' that does not throw sets it.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Set only by the constructors that take a path or a ManagementObject. It stays Nothing for
    ''' embedded instances, which is why Scope, Path and CommitObject test isEmbedded before
    ''' touching it.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ''' <summary>
    ''' Backing field for AutoCommit; each constructor sets it to true.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    ''' <summary>
    ''' Holds the object adopted by the ManagementBaseObject constructor.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' The single source for property reads: it points at PrivateLateBoundObject or at embeddedObj,
    ''' depending on the constructor used.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor. It makes Scope and Path return Nothing
    ''' and turns their setters and CommitObject into no-ops.
    ''' </summary>
    Private isEmbedded As Boolean = false
    
    ''' <summary>
    ''' Namespace that CreateInstance uses when it has to build its own scope.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Fallback for ManagementClassName and the class that CreateInstance instantiates.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_ShareToDirectory"
    
    ''' <summary>
    ''' Shared by all instances in the application domain. While it is Nothing, the static factory
    ''' methods build a fresh scope on root\CimV2 for each call.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    ''' <summary>
    ''' Passes a Nothing path, so the class check is skipped and an unbound ManagementObject is
    ''' created.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Builds the object path from the two reference keys through ConstructPath, so both keys must
    ''' be non-Nothing.
    ''' </summary>
    Public Sub New(ByVal keyShare As System.Management.ManagementPath, ByVal keySharedElement As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ShareToDirectory.ConstructPath(keyShare, keySharedElement)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyShare As System.Management.ManagementPath, ByVal keySharedElement As System.Management.ManagementPath)
        Me.New(mgmtScope, New System.Management.ManagementPath(ShareToDirectory.ConstructPath(keyShare, keySharedElement)), CType(Nothing, System.Management.ObjectGetOptions))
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
    ''' Main constructor that the other path-based overloads forward to. The class check runs only
    ''' when a path is given and happens before the ManagementObject is created. A mismatch raises
    ''' ArgumentException.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        Me.AutoCommitProp = true
        ' The check runs while curObj is still Nothing, so ManagementClassName yields the constant
        ' "Win32_ShareToDirectory" for the comparison.
        If ((Not (path) Is Nothing)  _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Adopts an existing ManagementObject only if its __CLASS or one of its __DERIVATION entries
    ''' matches the class name. Otherwise it throws ArgumentException.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        Me.AutoCommitProp = true
        If (Me.CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Embedded variant: it keeps the base object in embeddedObj, leaves PrivateLateBoundObject as
    ''' Nothing, and marks the instance as embedded.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        Me.AutoCommitProp = true
        If (Me.CheckIfProperClass(theObject) = true) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Constant value, independent of the namespace the bound object actually lives in.
            Return "root\CimV2"
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the constant and replaces it with curObj's __CLASS only when curObj and
            ' its ClassPath exist. An empty or Nothing __CLASS falls back to the constant again.
            ' During construction curObj is Nothing, so the result is "Win32_ShareToDirectory".
            Dim strRet As String = ShareToDirectory.CreatedClassName
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    strRet = CType(Me.curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = ShareToDirectory.CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns curObj, so for embedded instances this is the adopted base object rather
            ' than a ManagementObject.
            Return Me.curObj
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded instances have no scope: the getter returns Nothing and the setter ignores
            ' the value.
            If (Not (Me.isEmbedded) = true) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Not (Me.isEmbedded) = true) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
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
            If (Not (Me.isEmbedded) = true) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Not (Me.isEmbedded) = true) Then
                ' A new path is class-checked before it is assigned. A mismatch on the class name
                ' alone makes CheckIfProperClass build a ManagementObject from the path and
                ' inspect its __CLASS and __DERIVATION.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return ShareToDirectory.statMgmtScope
        End Get
        Set
            ShareToDirectory.statMgmtScope = value
        End Set
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(true), _
     DescriptionAttribute("The Share reference represents the properties of a shared resource availa"& _
        "ble through the directory.")>  _
    Public ReadOnly Property Share() As System.Management.ManagementPath
        Get
            ' The reference value is held as path text. Each read builds a new ManagementPath from
            ' it, so editing the returned path does not change the object. A null value yields
            ' Nothing.
            If (Not (Me.curObj("Share")) Is Nothing) Then
                Return New ManagementPath(Me.curObj("Share").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <DescriptionAttribute("The SharedElement reference represents the properties of the directory tha"& _
        "t has been mapped to a shared resource."), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SharedElement() As System.Management.ManagementPath
        Get
            ' Same conversion as Share: the path text is copied into a new ManagementPath on each
            ' read, and a null value yields Nothing.
            If (Not (Me.curObj("SharedElement")) Is Nothing) Then
                Return New ManagementPath(Me.curObj("SharedElement").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Fast path: compares the path's ClassName with ManagementClassName case-insensitively under
    ''' the invariant culture. For example, "WIN32_SHARETODIRECTORY" matches without building an
    ''' object. Any other path falls through to the object-based check, which accepts derived
    ''' classes.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return Me.CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' Accepts the object when its __CLASS matches, or when any ancestor listed in __DERIVATION
    ''' matches. This lets instances of subclasses through. It returns false when neither matches or
    ''' __DERIVATION is Nothing.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim idx As Integer = 0
                idx = 0
                ' Walks the ancestor names in order and stops at the first case-insensitive match.
                Do While (idx < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(idx),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    idx = (idx + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' Writes the bound object back with Put. For embedded instances there is nothing to write
        ' to, so nothing happens.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Both keys must be non-Nothing, because ToString is called on each. Their text is
    ''' quoted, with backslashes and quotes escaped. For example, keys whose ToString gives X
    ''' and Y produce root\CimV2:Win32_ShareToDirectory.Share="X",SharedElement="Y".
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyShare As System.Management.ManagementPath, ByVal keySharedElement As System.Management.ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_ShareToDirectory"
        strPath = (strPath + ".Share="+ShareToDirectory.QuoteKey(keyShare.ToString))
        strPath = (strPath + (",SharedElement="+ShareToDirectory.QuoteKey(keySharedElement.ToString)))
        Return strPath
    End Function
    
    Private Shared Function QuoteKey(ByVal key As String) As String
        ' Backslashes are doubled before quotes are escaped. In the reverse order, the backslash
        ' added before each quote would itself be doubled. Example: a\b"c becomes "a\\b\"c".
        Return """" + key.Replace("\", "\\").Replace("""", "\""") + """"
    End Function
    
    ''' <summary>
    ''' Each convenience overload forwards to one of two workers. The (scope, options) worker
    ''' enumerates the class; the (scope, condition, properties) worker runs a select query.
    ''' </summary>
    Public Shared Function GetInstances() As ShareToDirectoryCollection
        Return ShareToDirectory.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As ShareToDirectoryCollection
        Return ShareToDirectory.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As ShareToDirectoryCollection
        Return ShareToDirectory.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ShareToDirectoryCollection
        Return ShareToDirectory.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Scope choice: the argument if given, else StaticScope, else a new scope on root\CimV2. When
    ''' no options are passed, EnsureLocatable is turned on so the returned objects carry locatable
    ''' information.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As ShareToDirectoryCollection
        If (mgmtScope Is Nothing) Then
            If (ShareToDirectory.statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = ShareToDirectory.statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        pathObj.ClassName = "Win32_ShareToDirectory"
        pathObj.NamespacePath = "root\CimV2"
        ' Enumerates every instance of the class through ManagementClass.GetInstances. Options
        ' passed in by the caller are used unchanged.
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New ShareToDirectoryCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As ShareToDirectoryCollection
        Return ShareToDirectory.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As ShareToDirectoryCollection
        Return ShareToDirectory.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Uses the same scope choice as the enumeration worker. It builds a SelectQuery from the class
    ''' name, the condition text and the property list; a Nothing condition or list adds no filter
    ''' or projection. Unlike the other worker, it always uses fresh options with EnsureLocatable
    ''' on.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ShareToDirectoryCollection
        If (mgmtScope Is Nothing) Then
            If (ShareToDirectory.statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = ShareToDirectory.statMgmtScope
            End If
        End If
        Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_ShareToDirectory", condition, selectedProperties))
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New ShareToDirectoryCollection(ObjectSearcher.Get)
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As ShareToDirectory
        ' Uses the same scope choice as GetInstances, but the new scope takes its namespace from
        ' CreatedWmiNamespace.
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (ShareToDirectory.statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = ShareToDirectory.statMgmtScope
        End If
        ' ManagementClass.CreateInstance returns a ManagementObject, so the non-embedded
        ' constructor is chosen and CommitObject will call Put on it. The new instance is local
        ' until then.
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(ShareToDirectory.CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        Return New ShareToDirectory(tmpMgmtClass.CreateInstance)
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' Acts on PrivateLateBoundObject, which only the path and ManagementObject constructors
        ' set.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Typed view over a ManagementObjectCollection. Items are wrapped as ShareToDirectory only
    ''' when they are read through the enumerator or CopyTo, so no wrapper is kept between accesses.
    ''' </summary>
    Public Class ShareToDirectoryCollection
        Implements ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Returns this wrapper rather than the inner collection's root, so locking on it
                ' does not coordinate with code that locks the inner collection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' The raw ManagementObjects are copied first, and each copied slot is then replaced
            ' with a wrapper around the object it holds.
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer = 0
            i = index
            ' Rewraps exactly the Count slots just written, starting at index. For example, index
            ' 2 with 3 objects rewraps slots 2, 3 and 4. The array's element type must accept both
            ' ManagementObject and ShareToDirectory, such as Object.
            Do While (i < (index + Me.ObjectCollection.Count))
                array.SetValue(New ShareToDirectory(CType(array.GetValue(i),System.Management.ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New ShareToDirectoryEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        Public Class ShareToDirectoryEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Builds a new wrapper on each read, so two reads of Current give distinct
                    ' ShareToDirectory objects over the same ManagementObject.
                    Return New ShareToDirectory(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Movement and reset are forwarded, so the wrapper keeps no position of its own.
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ''' <summary>
    ''' Type converter that delegates every operation to the converter TypeDescriptor returns for
    ''' baseType. Only ConvertTo adds behaviour.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            ' The base converter is fixed at construction, so one instance serves a single value
            ' type.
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
        
        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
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
            ' When the property in context reports that its value should not be serialized, the
            ' converter returns an empty string instead of converting, so such values show as
            ' blank text. A non-Nothing context is expected to carry a PropertyDescriptor.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand this object. Each getter reads the
    ''' named system property from the held object on every access, with nothing cached.
    ''' </summary>
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CType turns a missing (Nothing) value into 0 rather than failing.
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
                ' The ancestor class names, which CheckIfProperClass also scans to accept derived
                ' classes.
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
                ' Full object path text, which can be Nothing for objects that carry no locatable
                ' information.
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
