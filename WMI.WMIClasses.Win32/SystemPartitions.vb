' Wraps one instance of the WMI association Win32_SystemPartitions in root\CimV2 as a designer
' component, exposing its two reference keys as ManagementPath values. The constructors either
' bind a ManagementObject from a path, checking its class through CheckIfProperClass, or wrap an
' object the caller already holds. Embedded objects set isEmbedded, which makes Scope, Path and
' CommitObject return Nothing or do nothing. The shared GetInstances and CreateInstance methods
' pick their scope in a fixed order: the argument, then StaticScope, then a new local root\CimV2
' scope. Query results come back in SystemPartitionsCollection, which wraps each ManagementObject
' in a new SystemPartitions only when it is enumerated or copied.
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization



' <summary>
' Remarks: Records the relationship between a computer and a disk partition.
' </summary>
Public Class SystemPartitions
    Inherits System.ComponentModel.Component
    
    ' Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ' Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_SystemPartitions"
    
    ' Private member variable to hold the ManagementScope which is used by the various
    ' methods.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    ''' <summary>
    ''' Every constructor sets this over the same object that curObj refers to, so SystemProperties
    ''' and the typed getters always read one underlying object.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ' Underlying lateBound WMI object. 
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ' Member variable to store the 'automatic commit' behavior for the class.
    Private AutoCommitProp As Boolean = True
    
    ' Private variable to hold the embedded property representing the instance. 
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ' The current WMI object used
    Private curObj As System.Management.ManagementBaseObject
    
    ' Flag to indicate if the instance is an embedded object. 
    Private isEmbedded As Boolean = False
    
    ' Below are different overloads of constructors to initialize an instance of the class
    ' with a WMI object. 
    Public Sub New()
        ' All three arguments are Nothing, so the class check is skipped and the ManagementObject
        ' is created with no path.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ' <summary>
    ' Constructor to initialize the class with a named path.
    ' </summary>
    Public Sub New(ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath)
        ' ConstructPath runs before the main constructor, so a Nothing key throws there. With no
        ' scope, the ManagementObject uses its default scope rather than StaticScope.
        Me.New(CType(Nothing, System.Management.ManagementScope), New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ' <summary>
    ' Constructor to initialize the class with a named path and an aggregate ManagementScope.
    ' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath)
        ' Same keyed path as the two-key constructor, but bound in the given scope.
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ' <summary>
    ' Constructor to initialize the class with a fully-specified WMI path.
    ' </summary>
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        ' No scope is given, so binding falls to ManagementObject's default scope; StaticScope is
        ' not consulted by any constructor.
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub
    
    ' <summary>
    ' Constructor to initialize the class with a WMI path and a ManagementScope.
    ' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As ManagementPath)
        ' Forwards with default get options.
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ' <summary>
    ' Constructor to initialize the class with a WMI path.
    ' </summary>
    Public Sub New(ByVal path As ManagementPath)
        ' Forwards with no scope and default get options.
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ' <summary>
    ' Constructor to initialize the class with a WMI path, a ManagementScope and ObjectGetOptions.
    ' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        ' All path-based constructors end here.
        MyBase.New()
        ' The check runs only when a path is given. While constructing, curObj is still Nothing,
        ' so ManagementClassName yields "Win32_SystemPartitions" as the name to compare against.
        If ((Not (path) Is Nothing) _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) = False)) Then
            ' If the path names a different class and the bound object is not derived from this
            ' one, construction fails before any field is set.
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' The object is only created here; its data is fetched from WMI on first property access.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' curObj is the object that every property getter reads, so it must be set here.
        curObj = PrivateLateBoundObject
    End Sub
    
    ' <summary>
    ' Constructor to wrap an existing WMI object.
    ' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        ' Overload resolution sends ManagementObject arguments here rather than to the
        ' ManagementBaseObject constructor, so results from GetInstances are treated as bound,
        ' non-embedded objects.
        MyBase.New()
        ' Accepts an exact __CLASS match or any object whose __DERIVATION lists
        ' Win32_SystemPartitions.
        If CheckIfProperClass(theObject) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ' <summary>
    ' Constructor to wrap an existing embedded WMI object.
    ' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        ' PrivateLateBoundObject stays Nothing on this path; that is why Scope, Path and
        ' CommitObject test isEmbedded before using it.
        MyBase.New()
        If CheckIfProperClass(theObject) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            ' Once set, this flag never changes for the life of the instance.
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A fixed value that does not read the object's __NAMESPACE.
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to CreatedClassName when curObj is unset, has no ClassPath, or reports an
            ' empty or missing __CLASS. For an object of a class derived from
            ' Win32_SystemPartitions, the derived name is returned instead.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = (CType(curObj("__CLASS"),String))
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' This is the wrapper built in the constructor, not a new one per read.
            Return PrivateSystemProperties
        End Get
    End Property
    
    ''' <summary>
    ''' Returns either the bound ManagementObject or the embedded object, whichever the constructor
    ''' stored.
    ''' </summary>
    <Browsable(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Return a reference to the WMI object. 
            Return curObj
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope of their own here, so the getter returns Nothing and
            ' the setter ignores the value.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' Changing the scope on the ManagementObject affects where later property reads,
                ' Put and Delete go.
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    ''' <summary>
    ''' Embedded objects report Nothing, and assignments to them are silently ignored.
    ''' </summary>
    <Browsable(true)> _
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
                ' Validates with no scope and no options. If value's ClassName matches, it is
                ' accepted at once; otherwise a new ManagementObject is bound in the default scope
                ' just to read its class.
                If (CheckIfProperClass(Nothing, value, Nothing) = true) Then
                    PrivateLateBoundObject.Path = value
                Else
                    Throw New System.ArgumentException("Class name does not match.")
                End If
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' This is a shared field, so setting it affects every caller of GetInstances and
    ''' CreateInstance in the process.
    ''' </summary>
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     Description("The GroupComponent reference represents the Win32_ComputerSystem containing the properties of the computer system where the disk partition is located.")> _
    Public ReadOnly Property GroupComponent() As System.Management.ManagementPath
        Get
            ' A new ManagementPath is built from the stored reference text on each read, so
            ' changing the returned path does not change the WMI object.
            If (Not (curObj("GroupComponent")) Is Nothing) Then
                Return New ManagementPath(curObj("GroupComponent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     Description("The PartComponent reference represents the Win32_DiskPartition containing the properties of a disk partition that exists on the computer system.")> _
    Public ReadOnly Property PartComponent() As System.Management.ManagementPath
        Get
            ' Like GroupComponent, this yields Nothing when the property has no value.
            If (Not (curObj("PartComponent")) Is Nothing) Then
                Return New ManagementPath(curObj("PartComponent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The fast path compares only path.ClassName, case-insensitively with the invariant culture.
    ''' For example, a path whose class part is "win32_systempartitions" returns true without
    ''' contacting WMI.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Any other case binds a temporary ManagementObject and decides by its __CLASS and
            ' __DERIVATION, which requires WMI to resolve the path.
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ' <summary>
    ' Private method to perform class validation.
    ' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' A direct __CLASS match is tested first; otherwise each ancestor name in __DERIVATION is
        ' compared the same way, so instances of subclasses also pass.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare((CType(theObj("__CLASS"),String)), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' An object with no __DERIVATION value skips the loop and falls through to false.
            Dim arrClasses As Array = (CType(theObj("__DERIVATION"),Array))
            If (Not (arrClasses) Is Nothing) Then
                Dim i As Integer = 0
                For i = 0 To arrClasses.Length - 1 Step 1
                    If (String.Compare((CType(arrClasses.GetValue(i),String)), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next i
            End If
        End If
        Return false
    End Function
    
    <Browsable(true)> _
    Public Sub CommitObject()
        If (isEmbedded = false) Then
            ' Put writes the current property values back to WMI; this is also the step that
            ' stores an object made by CreateInstance. Embedded objects are never written.
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Each key reference must already be in WMI object path form. It is appended as a quoted
    ''' string with its backslashes and quotes escaped, so the result reads
    ''' root\CimV2:Win32_SystemPartitions.GroupComponent=&quot;&lt;group
    ''' path&gt;&quot;,PartComponent=&quot;&lt;part path&gt;&quot;. Both keys are required, because Nothing fails
    ''' at ToString.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_SystemPartitions"
        ' Backslashes are doubled before quotes are escaped, so the backslash added in front of
        ' each quote is not doubled again. For example,
        ' \\PC1\root\cimv2:Win32_ComputerSystem.Name="PC1" becomes
        ' \\\\PC1\\root\\cimv2:Win32_ComputerSystem.Name=\"PC1\".
        strPath = String.Concat(strPath, (".GroupComponent=""" + keyGroupComponent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        strPath = String.Concat(strPath, (",PartComponent=""" + keyPartComponent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        Return strPath
    End Function
    
    ' <summary>
    ' Enumerates all the existing instances of the class.
    ' </summary>
    Public Shared Function GetInstances() As SystemPartitionsCollection
        ' Goes to the class-enumeration overload, which builds default options with
        ' EnsureLocatable set.
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As SystemPartitionsCollection
        ' condition is WQL WHERE text; Nothing scope falls back to StaticScope or a local scope.
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As SystemPartitionsCollection
        ' Nothing condition means no filter, so only the property list is narrowed.
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SystemPartitionsCollection
        ' Forwards with no scope to the query-based overload.
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As EnumerationOptions) As SystemPartitionsCollection
        ' Scope order: the argument, then StaticScope, then a new local scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath()
        pathObj.ClassName = "Win32_SystemPartitions"
        pathObj.NamespacePath = "root\CimV2"
        ' Enumerates every instance through the class object instead of a query, so no condition
        ' or property list applies here.
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions()
            ' This is used only when the caller passes no options; caller-supplied options are
            ' passed through unchanged.
            enumOptions.EnsureLocatable = true
        End If
        ' No wrappers are built yet; SystemPartitionsCollection creates them on enumeration or
        ' CopyTo.
        Return New SystemPartitionsCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As SystemPartitionsCollection
        ' Forwards with all properties selected.
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As SystemPartitionsCollection
        ' Forwards with no WHERE filter.
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ''' <summary>
    ''' A SelectQuery is built from the class name, the optional WHERE condition and the optional
    ''' property list. Nothing for either means no filter or all properties.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SystemPartitionsCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SystemPartitions", condition, selectedProperties))
        ' Unlike the class-enumeration overload, this one offers no options parameter and always
        ' requests locatable results.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions()
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        ' Get runs the query; the wrapping into SystemPartitions is again deferred to the
        ' collection.
        Return New SystemPartitionsCollection(ObjectSearcher.Get)
    End Function
    
    ' <summary>
    ' Creates a new instance of the class in the mangaged environment and returns an instance of this class
    ' wrapping the new managed object.
    ' </summary>
    <Browsable(true)> _
    Public Shared Function CreateInstance() As SystemPartitions
        ' Unlike GetInstances, there is no scope parameter, so only StaticScope or a new local
        ' root\CimV2 scope can be used.
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim obj As ManagementClass
        obj = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the non-embedded
        ' constructor wraps it. The new instance exists only in memory until CommitObject calls
        ' Put.
        Return New SystemPartitions(obj.CreateInstance)
    End Function
    
    <Browsable(true)> _
    Public Sub Delete()
        ' Removes the WMI instance addressed by the object's current path.
        PrivateLateBoundObject.Delete
    End Sub
    
    ' <summary>
    ' Strongly-typed collection for SystemPartitions.
    ' </summary>
    Public Class SystemPartitionsCollection
        Implements ICollection
        
        ''' <summary>
        ''' Holds the raw query results; a SystemPartitions wrapper is made per access, not stored.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub
        
        <Browsable(false)> _
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                ' Count and IsSynchronized forward to the underlying ManagementObjectCollection.
                Return ObjectCollection.Count
            End Get
        End Property
        
        <Browsable(false)> _
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        
        <Browsable(false)> _
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' The collection wrapper itself serves as the lock object, not the inner
                ' ManagementObjectCollection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Raw ManagementObjects are copied first, then each copied slot is replaced in place.
            ' For example, with index 2 and three results, slots 2, 3 and 4 are rewrapped. The
            ' array must accept both types, such as Object().
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            For i = index To index + ObjectCollection.Count - 1 Step 1
                ' Each wrapper runs the class check, so an object of an unrelated class would
                ' throw ArgumentException here.
                array.SetValue(New SystemPartitions(CType(array.GetValue(i),System.Management.ManagementObject)), i)
            Next i
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements ICollection.GetEnumerator
            ' Wraps the raw enumerator so callers see SystemPartitions items.
            Return New SystemPartitionsEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        ' <summary>
        ' Enumerator implementation for enumerating instances of the class.
        ' </summary>
        Public Class SystemPartitionsEnumerator
            Implements IEnumerator
            
            ''' <summary>
            ''' All moves and resets are delegated to this enumerator; only Current adds wrapping.
            ''' </summary>
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Every read builds a new wrapper, so two reads of Current at the same
                    ' position return distinct SystemPartitions over the same ManagementObject.
                    Return New SystemPartitions(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Forwards to the raw enumerator; nothing else is advanced.
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements IEnumerator.Reset
                ' Forwards the reset to the raw enumerator.
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ' <summary>
    ' TypeConverter to handle null values for ValueType properties
    ' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        ''' <summary>
        ''' The standard converter for the wrapped value type; every member forwards to it except
        ''' ConvertTo.
        ''' </summary>
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            ' The converter is looked up once per instance from baseType, not per conversion.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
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
        
        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' When a context is given and its property descriptor reports there is nothing to
            ' serialize, an empty string is returned instead of a converted value. Without a
            ' context, conversion always goes to the base converter.
            If (Not (context) Is Nothing) Then
                If (Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance))) Then
                    Return ""
                End If
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand this object into its fields. Each
    ''' getter reads a WMI system property from the wrapped object at call time, so the values
    ''' follow the object as it changes.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CType turns a missing value into 0 for the Integer getters and into Nothing for
                ' the String getters.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The ancestor class names, the same list that CheckIfProperClass walks to accept
                ' subclasses.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property PATH() As String
            Get
                ' Reads __PATH from the wrapped object at call time; it is not taken from the
                ' outer class's Path property.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
