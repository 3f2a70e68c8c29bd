' Wraps one Win32_LogicalFileOwner instance from WMI's root\CimV2 namespace in a typed component.
' The wrapper holds either a live ManagementObject or an embedded ManagementBaseObject, and curObj
' points at whichever one is in use, so every property read goes through a single object.
' Constructors accept an object only when its class, or a class in its derivation chain, matches.
' The shared GetInstances and CreateInstance pick a scope in a fixed order: the argument, then
' StaticScope, then a fresh root\CimV2 scope. Results come back in LogicalFileOwnerCollection,
' whose enumerator and CopyTo wrap each ManagementObject only when it is reached.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

Public Class LogicalFileOwner
    Inherits System.ComponentModel.Component

    'Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    'Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_LogicalFileOwner"

    'Private member variable to hold the ManagementScope which is used by the various
    'methods.
    Private Shared statMgmtScope As ManagementScope = Nothing

    ''' <summary>
    ''' Each constructor builds this over the same object that curObj refers to, so the system
    ''' properties always describe the wrapped instance.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties

    'Underlying lateBound WMI object.
    Private PrivateLateBoundObject As ManagementObject

    'Member variable to store the 'automatic commit' behavior for the class.
    Private AutoCommitProp As Boolean = True

    'Private variable to hold the embedded property representing the instance.
    Private embeddedObj As System.Management.ManagementBaseObject

    'The current WMI object used
    Private curObj As System.Management.ManagementBaseObject

    'Flag to indicate if the instance is an embedded object.
    Private isEmbedded As Boolean = False

    '''<summary>
    '''Initializes a new instance of the <see cref='Win32_LogicalFileOwner'></see> class with the
    '''specified value.
    '''</summary>
    Public Sub New()
        ' All three arguments are Nothing, so the main constructor skips the class check and
        ' creates an unbound ManagementObject.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    '''Initializes a new instance of the <see cref='Win32_LogicalFileOwner'></see> class with the
    '''specified value.
    '''</summary>
    Public Sub New(ByVal keyOwner As System.Management.ManagementPath, ByVal keySecuritySetting As System.Management.ManagementPath)
        ' ConstructPath calls ToString on both keys, so neither may be Nothing. The path it builds
        ' names Win32_LogicalFileOwner, so the main constructor's class check succeeds on the name
        ' alone.
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(LogicalFileOwner.ConstructPath(keyOwner, keySecuritySetting)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    '''Initializes a new instance of the <see cref='Win32_LogicalFileOwner'></see> class with the
    '''specified value.
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyOwner As System.Management.ManagementPath, ByVal keySecuritySetting As System.Management.ManagementPath)
        Me.New(mgmtScope, New System.Management.ManagementPath(LogicalFileOwner.ConstructPath(keyOwner, keySecuritySetting)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    '''Initializes a new instance of the <see cref='Win32_LogicalFileOwner'></see> class with
    '''the specified value.
    '''</summary>
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub

    '''<summary>
    '''Initializes a new instance of the <see cref='Win32_LogicalFileOwner'></see> class with
    '''the specified value.
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    '''Initializes a new instance of the <see cref='Win32_LogicalFileOwner'></see> class with
    '''the specified value.
    '''</summary>
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    '''Initializes a new instance of the <see cref='Win32_LogicalFileOwner'></see> class with
    '''the specified value.
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        ' A Nothing path skips the check. While curObj is still Nothing, ManagementClassName
        ' yields the built-in class name, so a path naming Win32_LogicalFileOwner (in any letter
        ' case) passes at once. Any other path falls to the object-based check, which reads
        ' __CLASS and __DERIVATION from a ManagementObject made for that path.
        If ((Not (path) Is Nothing) _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        ' This runs even when path is Nothing. A Nothing scope or options is passed on to the
        ' ManagementObject constructor unchanged.
        Me.PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' curObj must be set last, because ManagementClassName, Owner and SecuritySetting all read
        ' through it.
        Me.curObj = Me.PrivateLateBoundObject
    End Sub

    '''<summary>
    '''Initializes a new instance of the <see cref='Win32_LogicalFileOwner'></see> class for the 
    '''specified ManagementObject.
    '''</summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        ' The object is accepted when its __CLASS, or any entry of its __DERIVATION, equals the
        ' built-in class name ignoring case. This is also the constructor used by CreateInstance
        ' and by the collection wrappers.
        If (CheckIfProperClass(theObject) = True) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    '''<summary>
    '''Initializes a new instance of the <see cref='Win32_LogicalFileOwner'></see> class for the 
    '''specified ManagementBaseObject.
    '''</summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        ' Embedded objects are kept only in embeddedObj and curObj. isEmbedded makes the path- and
        ' scope-related members ignore them.
        MyBase.New()
        If (CheckIfProperClass(theObject) = True) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A fixed value that does not consult the wrapped object, unlike ManagementClassName.
            Return "root\CimV2"
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the built-in name and uses the object's own __CLASS only when curObj
            ' exists, has a class path and gives a non-empty name. For an instance of a derived
            ' class this returns the derived name, and later class checks compare against it.
            Dim strRet As String = CreatedClassName
            If (curObj Is Nothing) = False Then
                If (curObj.ClassPath Is Nothing) = False Then
                    strRet = CType(curObj("__CLASS"),String)
                    If ((strRet Is Nothing) _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' For embedded instances this is the embedded object, not a ManagementObject.
            Return Me.curObj
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope of their own, so Nothing is returned.
            If (Me.isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As ManagementScope)
            ' Setting a scope on an embedded instance is silently ignored.
            If (Me.isEmbedded = False) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            Me.AutoCommitProp = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (Me.isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As ManagementPath)
            If (Me.isEmbedded = False) Then
                ' The new path must name the current ManagementClassName, or an ancestor of it,
                ' before it replaces the bound object's path.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Changing this affects later shared calls for all callers, not instances that already
            ' exist.
            Return statMgmtScope
        End Get
        Set(ByVal value As ManagementScope)
            statMgmtScope = value
        End Set
    End Property

    <DescriptionAttribute("The owner of the file/directory object"), Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Owner() As System.Management.ManagementPath
        Get
            ' The stored value is an object path string, so it is returned parsed into a
            ' ManagementPath. An unset value gives Nothing rather than an empty path.
            If (curObj("Owner") Is Nothing) Then
                Return Nothing
            Else
                Return New ManagementPath(curObj("Owner").ToString)
            End If
        End Get
    End Property

    <DescriptionAttribute("The security settings of the file/directory object -- CANNOT BE ENUMERATED"), Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SecuritySetting() As System.Management.ManagementPath
        Get
            ' Same conversion as Owner. A value that is not set yields Nothing.
            If (curObj("SecuritySetting") Is Nothing) Then
                Return Nothing
            Else
                Return New ManagementPath(curObj("SecuritySetting").ToString)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The name comparison is case-insensitive and culture-invariant. When it fails, a
    ''' ManagementObject is built with the same scope and options so the derivation chain can be
    ''' checked.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return Me.CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' The first test is an exact (case-insensitive) class match. For example,
        ' "win32_logicalfileowner" matches the built-in name.
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists the ancestor classes. Finding the target name anywhere in it
            ' accepts a subclass instance.
            Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
            If ((parentClasses Is Nothing) = False) Then
                Dim count As Integer = 0
                count = 0
                ' Walks the whole array and returns at the first match. An empty or Nothing array
                ' falls through to False.
                Do While (count < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If

        End If
        Return false
    End Function

    <Browsable(True)> _
    Public Sub CommitObject()
        ' Put writes the instance's current property values back to WMI. Embedded objects are not
        ' written.
        If (Me.isEmbedded = False) Then
            Me.PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Shared Function ConstructPath(ByVal keyOwner As System.Management.ManagementPath, ByVal keySecuritySetting As System.Management.ManagementPath) As String
        ' The result is the namespace, the class and both key properties. For example, owner path
        ' A and setting path B give root\CimV2:Win32_LogicalFileOwner.Owner="A",SecuritySetting="B",
        ' with backslashes and quotes inside A and B escaped.
        Dim strPath As String = "root\CimV2:Win32_LogicalFileOwner"
        ' Backslashes are doubled before quotes are escaped. Otherwise the backslash added in
        ' front of each quote would be doubled again. For example, a"b\c becomes a"b\\c and then
        ' a\"b\\c; in the reverse order it would end as a\\"b\\c.
        strPath = String.Concat(strPath, String.Concat(".Owner=""", keyOwner.ToString.Replace("\", "\\").Replace("""", "\"""), """"))
        ' A comma separates the second key from the first. Owner always precedes SecuritySetting.
        strPath = String.Concat(strPath, String.Concat(",SecuritySetting=""", keySecuritySetting.ToString.Replace("\", "\\").Replace("""", "\"""), """"))
        Return strPath
    End Function

    '''<summary>
    '''Used to enumerate all the existing instances of the Win32_LogicalFileOwner class. 
    '''Returns a collection of Win32_LogicalFileOwner instances. 
    '''</summary>
    Public Shared Function GetInstances() As LogicalFileOwnerCollection
        ' Passing Nothing for both lets the main overload choose the scope and default enumeration
        ' options.
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    '''<summary>
    '''Used to enumerate all the existing instances of the Win32_LogicalFileOwner class. 
    '''Returns a collection of Win32_LogicalFileOwner instances. 
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String) As LogicalFileOwnerCollection
        ' Routes to the query-based overload with Nothing for the scope and the selected
        ' properties.
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    '''<summary>
    '''Used to enumerate all the existing instances of the Win32_LogicalFileOwner class. 
    '''Returns a collection of Win32_LogicalFileOwner instances. 
    '''</summary>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As LogicalFileOwnerCollection
        ' Routes to the query-based overload with no condition, so every instance is returned,
        ' limited to the named properties.
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '''<summary>
    '''Used to enumerate all the existing instances of the Win32_LogicalFileOwner class. 
    '''Returns a collection of Win32_LogicalFileOwner instances. 
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As LogicalFileOwnerCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    '''<summary>
    '''Used to enumerate all the existing instances of the Win32_LogicalFileOwner class. 
    '''Returns a collection of Win32_LogicalFileOwner instances. 
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As EnumerationOptions) As LogicalFileOwnerCollection
        ' Scope order: the argument, then StaticScope, then a new root\CimV2 scope.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' The namespace is set on the class path as well as on the scope, so the class is looked
        ' up in root\CimV2 even under a scope aimed elsewhere.
        Dim pathObj As ManagementPath = New ManagementPath
        pathObj.ClassName = "Win32_LogicalFileOwner"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Default options set EnsureLocatable, so each returned object carries its full path for
        ' the wrapper's Path property. Options passed in by the caller are used as they are.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = True
        End If
        ' The instances are not wrapped here. The collection wraps each one as it is enumerated or
        ' copied.
        Return New LogicalFileOwnerCollection(clsObject.GetInstances(enumOptions))
    End Function

    '''<summary>
    '''Used to enumerate all the existing instances of the Win32_LogicalFileOwner class. 
    '''Returns a collection of Win32_LogicalFileOwner instances. 
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As LogicalFileOwnerCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    '''<summary>
    '''Used to enumerate all the existing instances of the Win32_LogicalFileOwner class. 
    '''Returns a collection of Win32_LogicalFileOwner instances. 
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As LogicalFileOwnerCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    '''<summary>
    '''Used to enumerate all the existing instances of the Win32_LogicalFileOwner class. 
    '''Returns a collection of Win32_LogicalFileOwner instances. 
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As LogicalFileOwnerCollection
        ' Same scope resolution as the enumeration overload.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' A Nothing condition gives no WHERE clause, and Nothing for selectedProperties selects
        ' all properties.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_LogicalFileOwner", condition, selectedProperties))
        Dim enumOptions As New EnumerationOptions
        ' The searcher always uses fresh options with EnsureLocatable, and callers cannot change
        ' them in this overload.
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New LogicalFileOwnerCollection(ObjectSearcher.Get)
    End Function

    <Browsable(True)> _
    Public Shared Function CreateInstance() As LogicalFileOwner
        ' Same scope fallback as GetInstances, using the shared namespace field.
        Dim mgmtScope As ManagementScope = Nothing
        If (LogicalFileOwner.statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = LogicalFileOwner.statMgmtScope
        End If
        ' The path carries only the class name, so the namespace comes from the scope.
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' CreateInstance returns a new, unsaved instance. Nothing reaches WMI until CommitObject
        ' calls Put.
        Return New LogicalFileOwner(tmpMgmtClass.CreateInstance)
    End Function

    '''<summary>
    '''Deletes the Win32_LogicalFileOwner instance.
    '''</summary>
    <Browsable(True)> _
    Public Sub Delete()
        ' Acts on the bound ManagementObject, removing the instance it identifies from WMI.
        Me.PrivateLateBoundObject.Delete()
    End Sub

    ''' <summary>
    ''' Holds the raw result collection and converts items to LogicalFileOwner only when they are
    ''' read.
    ''' </summary>
    Public Class LogicalFileOwnerCollection
        Implements ICollection

        Private objectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            objectCollection = objCollection
        End Sub

        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return objectCollection.Count
            End Get
        End Property

        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return objectCollection.IsSynchronized
            End Get
        End Property

        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns the wrapper itself rather than the inner collection's root.
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' The raw ManagementObjects are copied first, then each copied slot is replaced in place
        ''' with a wrapper. The array must therefore accept both types, such as an Object array. For
        ''' example, with index 2 and three items, slots 2, 3 and 4 are overwritten.
        ''' </summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            objectCollection.CopyTo(array, index)
            Dim i As Integer = index
            Do While (i < (index + objectCollection.Count))
                array.SetValue(New LogicalFileOwner(CType(array.GetValue(i),ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.ICollection.GetEnumerator
            ' Hands the inner enumerator to a wrapper that converts items on access.
            Return New LogicalFileOwnerEnumerator(objectCollection.GetEnumerator)
        End Function

        Public Class LogicalFileOwnerEnumerator
            Implements IEnumerator

            Private objectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                objectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Each read of Current builds a new wrapper, so two reads of the same position
                    ' give distinct LogicalFileOwner objects over one ManagementObject.
                    Return New LogicalFileOwner(CType(objectEnumerator.Current,ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Advancing and resetting go straight to the inner enumerator. No wrapper is kept
                ' between steps.
                Return objectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                objectEnumerator.Reset()
            End Sub

        End Class

    End Class

    ''' <summary>
    ''' Forwards every conversion question to the converter that TypeDescriptor returns for
    ''' baseType. Only ConvertTo adds its own behaviour.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Dim baseConverter As TypeConverter

        Public Sub New(ByVal baseType As System.Type)
            MyBase.New()
            ' The base converter is chosen once, when the converter is built, and used for all
            ' later calls.
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overloads Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When the descriptor reports that the value should not be serialized, an empty string
            ' is shown instead of the converted value.
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' ExpandableObjectConverter lets property grids show these system properties as a nested,
    ''' expandable group.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        ''' <summary>
        ''' This is the same object the owning wrapper uses, either the bound ManagementObject or
        ''' the embedded object.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New()
            Me.PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> _
        Public ReadOnly Property [GENUS]() As Integer
            Get
                ' Each getter reads the system property fresh from the object, with no caching,
                ' and casts it to the declared type.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [SUPERCLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [DYNASTY]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [RELPATH]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [PROPERTY_COUNT]() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [DERIVATION]() As String()
            Get
                ' This is the same ancestor list that CheckIfProperClass walks, exposed as a
                ' string array.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [PATH]() As String
            Get
                ' The full object path as WMI reports it. Compare RELPATH, which holds the
                ' relative path.
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
