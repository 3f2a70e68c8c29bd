Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Globalization
Imports System.Management
Imports System.Collections

''' <summary>
''' Wraps one Win32_SecuritySettingOwner object from root\CimV2. The object is either a bound
''' ManagementObject, which can be saved or deleted, or an embedded ManagementBaseObject, whose
''' changes stay in memory. curObj points at whichever one is in use, and every property read or
''' write goes through it.
''' </summary>
Public Class SecuritySettingOwner
    Inherits System.ComponentModel.Component

    'Private system object properties holder
    <Browsable(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    'Management object holder
    <BrowsableAttribute(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property

    'Get management scope
    <Browsable(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            ' An embedded object has no scope of its own, so this returns Nothing and the
            ' setter below ignores the value.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementScope)
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Scope = Value
            End If
        End Set
    End Property

    'Management object holder (private)
    Private PrivateSystemProperties As ManagementSystemProperties
    Private PrivateLateBoundObject As ManagementObject
    ''' <summary>
    ''' Defaults to True, so each property setter writes to WMI at once with one Put per change.
    ''' Set it to False to batch several changes into a single CommitObject call.
    ''' </summary>
    Private AutoCommitProp As Boolean = True
    Private embeddedObj As ManagementBaseObject
    Private curObj As ManagementBaseObject
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor. When True, PrivateLateBoundObject
    ''' stays Nothing and Put, Scope and Path are skipped.
    ''' </summary>
    Private isEmbedded As Boolean = False

    'Get/set for AutoCommit
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), BrowsableAttribute(False)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            AutoCommitProp = Value
        End Set
    End Property

    'Track private properties
    <Browsable(True)> _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementPath)
            If (isEmbedded = False) Then
                ' The path is validated before it replaces the current one, so a path to
                ' another class throws and leaves the old binding in place. Embedded objects
                ' ignore the new path without checking it.
                If CheckIfProperClass(Nothing, Value, Nothing) <> True Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shared by every caller in the process. GetInstances and CreateInstance fall back to it
    ''' when no scope is passed. The constructors never read it: a constructor given a Nothing
    ''' scope leaves the choice to ManagementObject.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), BrowsableAttribute(True)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set(ByVal Value As ManagementScope)
            statMgmtScope = Value
        End Set
    End Property

    'Constructors
    Public Sub New()
        ' The CType casts are needed because a bare Nothing would match several overloads and
        ' the call would be ambiguous.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal keyOwner As ManagementPath, ByVal keySecuritySetting As ManagementPath)
        ' Both key paths must be non-Nothing, since ConstructPath calls ToString on each.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyOwner, keySecuritySetting)), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyOwner As ManagementPath, ByVal keySecuritySetting As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyOwner, keySecuritySetting)), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub

    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        ' With a Nothing path the class check is skipped, and the result is an unbound object
        ' that can be given a Path later.
        If (Not (path) Is Nothing) Then
            ' This runs while curObj is still Nothing, so ManagementClassName falls back to
            ' CreatedClassName here. Only the class name is compared when the path names it
            ' directly.
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If
        ' Built only after the check passes, so a mismatched path never leaves a half-made
        ' wrapper behind.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        ' Accepts the class itself or any class that lists it in __DERIVATION. Anything else
        ' throws before a field is set.
        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If

    End Sub

    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        If (CheckIfProperClass(theObject) = True) Then
            ' isEmbedded is set last. From here on Scope and Path return Nothing, setters
            ' change only this in-memory object, and CommitObject does nothing.
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    'Property returns the namespace of the WMI class.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), BrowsableAttribute(True)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Fixed text; it does not read the wrapped object's actual namespace.
            Return "root\CimV2"
        End Get
    End Property

    'Property returns the name of the WMI class.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), BrowsableAttribute(True)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the constant so that a wrapper with no object, or no class path,
            ' still reports Win32_SecuritySettingOwner.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    ' For a subclass instance, __CLASS gives the subclass name, not
                    ' Win32_SecuritySettingOwner. An empty or Nothing value falls back to the
                    ' constant.
                    strRet = CStr(curObj("__CLASS"))
                    If ((strRet Is Nothing) _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    '###############################################################################################################
    '# Following block reads LateBoundObject / PrivateLateBoundObject Values
    '# and places them into more appropriate variables;
    '#
    '###############################################################################################################


    '================================================================================================================
    '	Function	Name	:	Owner (Win32_SID)
    '				Type	:	(System.Management.ManagementPath)
    '================================================================================================================
    <Browsable(True), Description("The Win32_SID of the object's owner"), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Owner() As ManagementPath
        Get
            ' The reference is held as a path string. Each read returns a new ManagementPath,
            ' or Nothing when the property is unset.
            If (Not (curObj("Owner")) Is Nothing) Then
                Return New ManagementPath(CStr(curObj("Owner")))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementPath)
            ' Value must not be Nothing, because its Path text is what gets stored. The
            ' assignment happens before any Put, so the change stays in curObj even if the Put
            ' fails.
            curObj("Owner") = Value.Path
            ' Embedded objects and AutoCommit = False both skip the write. In either case the
            ' change reaches WMI only through CommitObject, and for embedded objects not at
            ' all.
            If (isEmbedded = False) Then
                If (AutoCommitProp = True) Then
                    PrivateLateBoundObject.Put()
                End If
            End If
        End Set
    End Property

    '================================================================================================================
    '	Function	Name	:	SecuritySetting (Win32_SecuritySetting)
    '				Type	:	(System.Management.ManagementPath)
    '================================================================================================================
    <Browsable(True), Description("The security settings of an object"), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property SecuritySetting() As ManagementPath
        Get
            If (Not (curObj("SecuritySetting")) Is Nothing) Then
                Return New ManagementPath(CStr(curObj("SecuritySetting")))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementPath)
            ' Same rules as the Owner setter: Value must be non-Nothing, the in-memory change
            ' comes first, and the Put is conditional.
            curObj("SecuritySetting") = Value.Path
            If (isEmbedded = False) Then
                If (AutoCommitProp = True) Then
                    PrivateLateBoundObject.Put()
                End If
            End If
        End Set
    End Property

    'Function checks if the object's class is this class or derives from it
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' The comparison is case-insensitive and culture-invariant, so
        ' "win32_securitysettingowner" matches. A match on the path's class name avoids
        ' contacting WMI.
        If ((Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' Otherwise a ManagementObject is built from the path so that its __CLASS and
            ' __DERIVATION can be read. Reading them fetches the object from WMI, which can
            ' fail if the path points at nothing.
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    'Function checks if the object's class is this class or derives from it
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing) AndAlso (String.Compare(CStr(theObj("__CLASS")), ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' __DERIVATION lists the ancestor classes. A match anywhere in it means the object
            ' derives from this class and is accepted.
            Dim parentArray As Array = CType(theObj("__DERIVATION"), Array)
            If (Not parentArray Is Nothing) Then
                Dim count As Integer = 0
                Do While count < parentArray.Length
                    If (String.Compare(CStr(parentArray.GetValue(count)), ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return False
    End Function

    '================================================================================================================
    '	Function	Name	:	CommitObject
    '				Type	:	(void)
    '				Desc	:	Saves property value changes to WMI.
    '================================================================================================================
    <BrowsableAttribute(True)> _
    Public Sub CommitObject()
        ' For embedded objects this does nothing and raises no error.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    ''' <summary>
    ''' Used as the fallback class name and by CreateInstance. CreatedWmiNamespace supplies the
    ''' namespace for CreateInstance's default scope.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_SecuritySettingOwner"
    '================================================================================================================
    '	Function	Name	:	ConstructPath (Win32_SecuritySettingOwner)
    '				Type	:	(System.String)
    '				Desc	:	This helper function resolves the multi-part reference key strings.
    '================================================================================================================
    Private Shared Function ConstructPath(ByVal keyOwner As ManagementPath, ByVal keySecuritySetting As ManagementPath) As String
        ' Each key's ToString text is quoted, with backslashes and quotes escaped. For example,
        ' keys whose text is A and B give
        ' root\CimV2:Win32_SecuritySettingOwner.Owner="A",SecuritySetting="B".
        Dim strPath As String = "root\CimV2:Win32_SecuritySettingOwner"
        strPath = String.Concat(strPath, (".Owner=""" + keyOwner.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        strPath = String.Concat(strPath, (",SecuritySetting=""" + keySecuritySetting.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        Return strPath
    End Function

    '================================================================================================================
    '	Enumerator	Name	:	GetInstances (Win32_SecuritySettingOwner)
    '					Type	:	(SecuritySettingOwnerCollection); Static
    '					Desc	:	This enumerator function gets a collection of all instances of the class in scope.
    '================================================================================================================
    Public Shared Function GetInstances() As SecuritySettingOwnerCollection
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    '================================================================================================================
    '	Enumerator	Name	:	GetInstances (Win32_SecuritySettingOwner)
    '					Type	:	(SecuritySettingOwnerCollection); Static
    '					Desc	:	This enumerator function gets a collection of all instances of the class in scope
    '				        which meets the condition specified.
    '================================================================================================================
    Public Shared Function GetInstances(ByVal condition As String) As SecuritySettingOwnerCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    '================================================================================================================
    '	Enumerator	Name	:	GetInstances (Win32_SecuritySettingOwner)
    '					Type	:	(SecuritySettingOwnerCollection); Static
    '					Desc	:	This enumerator function gets a collection of all instances of the class in scope
    '				        which have properties whose names correspond to the first parameter of the method.
    '================================================================================================================
    Public Shared Function GetInstances(ByVal selectedProperties As String()) As SecuritySettingOwnerCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '================================================================================================================
    '	Enumerator	Name	:	GetInstances (Win32_SecuritySettingOwner)
    '					Type	:	(SecuritySettingOwnerCollection); Static
    '					Desc	:	This enumerator function gets a collection of all instances of the class in scope
    '				        which meets the condition specified, and have properties whose names correspond to the
    '				        second parameter of the method.
    '================================================================================================================
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As SecuritySettingOwnerCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    '================================================================================================================
    '	Enumerator	Name	:	GetInstances (Win32_SecuritySettingOwner)
    '					Type	:	(SecuritySettingOwnerCollection); Static
    '					Desc	:	This enumerator function gets a collection of all instances of the class in scope.
    '================================================================================================================
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As SecuritySettingOwnerCollection
        ' Scope is chosen in this order: the argument, then StaticScope, then a new local
        ' scope on root\CimV2.
        If (Not (mgmtScope) Is Nothing) Then
        ElseIf (Not (statMgmtScope) Is Nothing) Then
            mgmtScope = statMgmtScope
        Else
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = "root\CimV2"
        End If
        Dim mgmtPath As New ManagementPath
        mgmtPath.ClassName = "Win32_SecuritySettingOwner"
        mgmtPath.NamespacePath = "root\CimV2"
        Dim ClassObj As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' EnsureLocatable makes each returned object carry a full path, so Put and Delete work
        ' on it later. Options passed in by the caller are used exactly as given, without this
        ' setting.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = True
        End If
        Return New SecuritySettingOwnerCollection(ClassObj.GetInstances(enumOptions))
    End Function

    '================================================================================================================
    '	Enumerator	Name	:	GetInstances (Win32_SecuritySettingOwner)
    '					Type	:	(SecuritySettingOwnerCollection); Static
    '					Desc	:	This enumerator function gets a collection of all instances of the class in scope
    '				        which meets the condition specified.
    '================================================================================================================
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As SecuritySettingOwnerCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    '================================================================================================================
    '	Enumerator	Name	:	GetInstances (Win32_SecuritySettingOwner)
    '					Type	:	(SecuritySettingOwnerCollection); Static
    '					Desc	:	This enumerator function gets a collection of all instances of the class in scope
    '				        which have properties whose names correspond to the second parameter of the method.
    '================================================================================================================
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties As String()) As SecuritySettingOwnerCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    '================================================================================================================
    '	Enumerator	Name	:	GetInstances (Win32_SecuritySettingOwner)
    '					Type	:	(SecuritySettingOwnerCollection); Static
    '					Desc	:	This enumerator function gets a collection of all instances of the class in scope
    '				        which meets the condition specified.
    '================================================================================================================
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As SecuritySettingOwnerCollection
        If (Not (mgmtScope) Is Nothing) Then
        ElseIf (Not (statMgmtScope) Is Nothing) Then
            mgmtScope = statMgmtScope
        Else
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = "root\CimV2"
        End If
        ' A Nothing condition or property list leaves that part out of the query. The query
        ' still names Win32_SecuritySettingOwner, so subclass instances may be returned as
        ' well.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SecuritySettingOwner", condition, selectedProperties))
        Dim enumOptions As New EnumerationOptions
        ' Unlike the overload above, this always replaces the search options with
        ' EnsureLocatable = True; callers cannot pass their own.
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New SecuritySettingOwnerCollection(ObjectSearcher.Get)
    End Function

    '================================================================================================================
    '	Function	Name	:	CreateInstance
    '				Type	:	(SecuritySettingOwner); Static
    '				Desc	:	Creates an instance and returns a handle to the object.
    '================================================================================================================
    <Browsable(True)> _
    Public Shared Function CreateInstance() As SecuritySettingOwner
        Dim mgmtScope As ManagementScope = Nothing
        ' Same fallback as GetInstances except for the caller argument: StaticScope if it is
        ' set, otherwise root\CimV2 on the local machine.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        ' The new instance exists only in memory until Put is called, either through
        ' CommitObject or through a setter while AutoCommit is on. With AutoCommit on, setting
        ' one key writes before the other key is assigned.
        Return New SecuritySettingOwner(New ManagementClass(mgmtScope, mgmtPath, Nothing).CreateInstance)
    End Function

    '================================================================================================================
    '	Member	Name	:	Delete
    '				Type	:	(void)
    '				Desc	:	Destroys this instance of the class in WMI.
    '================================================================================================================
    <BrowsableAttribute(True)> _
    Public Sub Delete()
        ' Acts on the bound object at its current Path, whatever AutoCommit is set to.
        PrivateLateBoundObject.Delete()
    End Sub


    '================================================================================================================
    '	Enumerator class	:	SecuritySettingOwnerCollection
    '					Desc	:	This class is used for enumeration of instances of this class.
    '				        Instantiate this object using the Win32_SecuritySettingOwner method GetInstances.
    '================================================================================================================
    Public Class SecuritySettingOwnerCollection
        Implements ICollection

        ' Private variable to hold the collection.
        Private ObjectCollection As ManagementObjectCollection
        ' Initializes a new instance of the SecuritySettingOwnerCollection class.
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ' The collection is kept as given; each item is wrapped only when it is read.
            ObjectCollection = objCollection
        End Sub
        '================================================================================================================
        '	Property Name	:	Count
        '			Type	:	(System.Int32)
        '			Desc	:	This property provides the count of the number of instances in the collection.
        '================================================================================================================
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property

        '================================================================================================================
        '	Property Name	:	IsSynchronized
        '				Type	:	(System.Boolean)
        '				Desc	:	This property provides information whether the collection is synchronized. 
        '				        Discusion: Refer Collection class in System.Object
        '================================================================================================================
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property

        '================================================================================================================
        '	Property Name	:	SyncRoot
        '				Type	:	(System.Object)
        '				Desc	:	This property protects a private object to be synchronized. 
        '				        Discusion: Refer Collection class in System.Object
        '================================================================================================================
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Locking on this wrapper does not lock the underlying
                ' ManagementObjectCollection.
                Return Me
            End Get
        End Property

        '================================================================================================================
        '	Function	Name	:	CopyTo
        '				Type	:	(void)
        '				Desc	:	This method copies the collection to an array. Parameter Index on what position to 
        '				        start, parameter array containing the array to be copied to. 
        '				        Discusion: Refer Collection class in System.Object
        '================================================================================================================
        Public Sub CopyTo(ByVal [array] As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' The raw ManagementObjects are copied into the array first, then each element is
            ' replaced in place by a SecuritySettingOwner wrapping it.
            ObjectCollection.CopyTo([array], index)
            Dim i As Integer = index
            Do While (i < (index + ObjectCollection.Count))
                [array].SetValue(New SecuritySettingOwner(CType([array].GetValue(i), ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub

        '================================================================================================================
        '	Function	Name	:	GetEnumerator
        '				Type	:	(SecuritySettingOwner.SecuritySettingOwnerEnumerator)
        '				Desc	:	This method provides an enumerator enumerating the collection.
        '================================================================================================================
        Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Each call starts a new enumeration over the underlying collection.
            Return New SecuritySettingOwnerEnumerator(ObjectCollection.GetEnumerator())
        End Function

        '================================================================================================================
        '	Enumerator class	:	SecuritySettingOwnerEnumerator
        '				Desc	:	This class is an enumerator enumerating the collection by GetEnumerator
        '================================================================================================================
        Public Class SecuritySettingOwnerEnumerator
            Implements IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            ' Initializes a new instance of the SecuritySettingOwnerEnumerator class.
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            ' Gets the current object in the collection
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads of the
                    ' same element are never the same object reference. An item that is not of
                    ' this class, or of a class derived from it, throws ArgumentException
                    ' here.
                    Return New SecuritySettingOwner(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            ' Moves to the next object in the collection
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function

            ' Resets the collection to start from the first object
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    'Type converter that returns an empty string for values that should not be serialized

    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        ''' <summary>
        ''' Every member except ConvertTo simply forwards to the default converter for baseType.
        ''' </summary>
        Public Sub New(ByVal baseType As Type)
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
            If (Not context Is Nothing) Then
                ' When the property reports nothing to serialize, an empty string is returned
                ' instead of the converted value. If context is given, its PropertyDescriptor
                ' must also be non-Nothing.
                If (Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance)) Then
                    Return ""
                End If
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' Exposes the read-only WMI system properties, those named with two leading underscores,
    ''' of whatever object it wraps. The expandable converter shows them as a nested group in a
    ''' property grid.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub
        ''' <summary>
        ''' Each property below reads the live object on every access; nothing is cached here.
        ''' </summary>
        <Browsable(True)> _
        Public ReadOnly Property [GENUS]() As Integer
            Get
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [SUPERCLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [DYNASTY]() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [RELPATH]() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [PROPERTY_COUNT]() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [DERIVATION]() As String()
            Get
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [PATH]() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class

End Class
