Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.Globalization

Public Class SystemProgramGroups
    Inherits System.ComponentModel.Component

    '''Private variable to hold the system properties of the WMI object
    Private PrivateSystemProperties As ManagementSystemProperties

    '''Private variable to hold the late-bound WMI object
    Private PrivateLateBoundObject As System.Management.ManagementObject

    '''Holds the AutoCommit setting
    Private AutoCommitProp As Boolean = True

    '''Private variable to hold the embedded WMI object
    Private embeddedObj As System.Management.ManagementBaseObject

    '''The current WMI object used
    Private curObj As System.Management.ManagementBaseObject

    '''Used to store the default Namespace for the WMI class
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    '''Used to store the default Classname for the WMI Class
    Private Shared CreatedClassName As String = "Win32_SystemProgramGroups"

    '''Static variable to hold a reference to the static scope
    Shared statMgmtScope As System.Management.ManagementScope = Nothing

    '''<summary>
    '''Indicates if the object is embedded or not
    '''</summary>
    Private isEmbedded As Boolean = False

    '''The default constructor
    Public Sub New()
        ' Passing a Nothing path skips the class-name check in the full constructor, so the result
        ' wraps an unbound ManagementObject whose Path and Scope can be set later through the
        ' properties.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''Constructor to initialize an instance from the key values
    Public Sub New(ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath)
        ' ConstructPath calls ToString on both keys, so either key being Nothing throws before any
        ' binding. The resulting string carries its own namespace and class, so only the scope is
        ' left to default.
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''Constructor to initialize an instance from the key values
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath)
        ' This matches the two-key constructor above, except that the caller's scope is passed on.
        ' ConstructPath still fixes the namespace inside the path string itself.
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''Constructor to initialize an instance from a path and get options
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub

    '''Constructor to initialize an instance from a scope and a path
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''Constructor to initialize an instance from a path
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''Binds to the WMI object at the given path
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        ' The check runs before any field is set, so curObj is still Nothing here and
        ' ManagementClassName yields the default class name. If the path's class does not match
        ' that name directly, CheckIfProperClass fetches the object itself to read __CLASS and
        ' __DERIVATION.
        If ((Not (path) Is Nothing) _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' Every non-embedded instance creates the late-bound object here or assigns it in the
        ' ManagementObject constructor. Scope, Path, CommitObject and Delete all work through this
        ' field.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        ' The system-properties wrapper and curObj both refer to the same ManagementObject, so
        ' reading through any of them sees the same data.
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    '''Determine if reference is to proper class
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        ' Validation goes through the object's own __CLASS and __DERIVATION values, so an instance
        ' of a derived class is accepted as well as an exact match.
        If CheckIfProperClass(theObject) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    '''Determine if reference is to proper class
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New()
        If CheckIfProperClass(theObject) = True Then
            ' An embedded object is stored only in embeddedObj and curObj, not in
            ' PrivateLateBoundObject. Because isEmbedded is set, Scope and Path return Nothing,
            ' their setters do nothing, and CommitObject skips Put.
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

#region "Properties"

    '''Namespace of the WMI class
    <Browsable(True)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property

    '''Name of the WMI class
    <Browsable(True)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' The configured class name is the fallback in three cases: no current object, a
            ' current object with no ClassPath, or an empty __CLASS value. Otherwise the live
            ' object's __CLASS wins, which can be a derived class name.
            Dim strRet As String = CreatedClassName
            If Not (curObj Is Nothing) Then
                If Not (curObj.ClassPath Is Nothing) Then
                    strRet = CStr(curObj("__CLASS"))
                    If ((strRet Is Nothing) _
                                OrElse (strRet = System.String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    <Browsable(True)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' This returns the wrapper built in the constructor. Its getters read the wrapped
            ' object on each access rather than caching values.
            Return PrivateSystemProperties
        End Get
    End Property

    '''The current WMI object used
    <Browsable(False)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' This returns either the late-bound ManagementObject or the embedded base object,
            ' whichever the constructor stored.
            Return curObj
        End Get
    End Property

    '''<summary>
    '''Used to set/get the ManagementScope
    '''for the CIM binding
    '''</summary>
    <Browsable(True)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded objects have no scope of their own, so Nothing is returned for them instead
            ' of touching the unset PrivateLateBoundObject.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            If (isEmbedded = False) Then
                ' Setting the scope on an embedded wrapper is silently ignored rather than raising
                ' an error.
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    '''Gets or sets the AutoCommit setting
    <Browsable(False)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    '''Path of the WMI object
    <Browsable(True)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementPath)
            If (isEmbedded = False) Then
                ' A new path is validated the same way as in the constructor but with no scope or
                ' get options. When the class name in the path differs, the object at that path is
                ' fetched to inspect its derivation. An ArgumentException leaves the current path
                ' unchanged.
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    '''Static variable to hold a reference to the static scope
    <Browsable(True)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' This shared scope applies to every instance. GetInstances and CreateInstance use it
            ' whenever no scope is passed, before falling back to a new scope on root\CimV2.
            Return statMgmtScope
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            statMgmtScope = value
        End Set
    End Property

    '''<summary>
    '''Declares a property of object reference type in a CIM class.
    '''The Element reference represents the computer system containing the logical
    '''program group.
    '''</summary>
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Description("The Element reference represents the computer system containing the logical program group.")> _
    Public ReadOnly Property [Element]() As System.Management.ManagementPath
        Get
            ' The reference is stored in WMI as an object path string. It is wrapped in a new
            ' ManagementPath on each read, and a null property gives Nothing rather than an empty
            ' path.
            If Not (curObj("Element") Is Nothing) Then
                Return New System.Management.ManagementPath(curObj("Element").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property

    '''<summary>
    '''Declares a property of object reference type in a CIM class.
    '''The Setting reference represents a logical program group on the computer
    '''system.
    '''</summary>
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Description("The Setting reference represents a logical program group on the computer system.")> _
    Public ReadOnly Property [Setting]() As System.Management.ManagementPath
        Get
            ' This works like Element: the Setting reference string becomes a fresh
            ' ManagementPath, or Nothing when the property is null.
            If Not (curObj("Setting") Is Nothing) Then
                Return New System.Management.ManagementPath(curObj("Setting").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
#end region

#region "Methods"

    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' The fast path compares only the class name parsed from the path, case-insensitively and
        ' culture-invariantly, so "win32_systemprogramgroups" matches too. On a mismatch, a
        ' ManagementObject is built from the scope, path and options and checked by the
        ' object-based overload.
        If ((Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' The direct __CLASS comparison is tried first. Failing that, each entry of __DERIVATION
        ' is compared in order, so an object of a subclass passes as soon as this class name
        ' appears among its ancestors.
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' __DERIVATION is read as a plain System.Array and each element is converted with
            ' CStr. When the property is Nothing, the loop is skipped and the result is False.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parentClasses.Length)
                    If (String.Compare(CStr(parentClasses.GetValue(count)), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return False
    End Function

    '''Commits the object if it has been modified
    <Browsable(True)>  _
    Public Sub CommitObject()
        If (isEmbedded = False) Then
            ' Put writes the current property values of the late-bound object back to WMI. For an
            ' object from CreateInstance, this is the step that actually creates it there.
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' Both keys must be non-Nothing, because ToString is called on each. The values are appended
    ''' in double quotes, with backslashes and double quotes escaped. For example, keys A and B give
    ''' "root\CimV2:Win32_SystemProgramGroups.Element="A",Setting="B"".
    ''' </summary>
    Private Shared Function ConstructPath( _
                    ByVal keyElement As System.Management.ManagementPath, _
                    ByVal keySetting As System.Management.ManagementPath _
                    ) As String
        Dim strPath As String = "root\CimV2:Win32_SystemProgramGroups"
        ' Backslashes are doubled before quotes are escaped, so the backslash added in front of
        ' each quote is not doubled again. For example, a"b becomes a\"b; reversing the order
        ' would give a\\"b.
        strPath = (strPath + ".Element=""" + keyElement.ToString.Replace("\", "\\").Replace("""", "\""") + """")
        strPath = (strPath + ",Setting=""" + keySetting.ToString.Replace("\", "\\").Replace("""", "\""") + """")
        Return strPath
    End Function

    '''Used to enumerate all instances of this WMI class
    Public Shared Function GetInstances() As SystemProgramGroupsCollection
        ' With both arguments Nothing, the scope resolves to StaticScope or a new root\CimV2
        ' scope, and the options become a locatable default.
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    '''Used to enumerate all instances of this WMI class
    Public Shared Function GetInstances(ByVal condition As String) As SystemProgramGroupsCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    '''Used to enumerate all instances of this WMI class
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As SystemProgramGroupsCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '''Used to enumerate all instances of this WMI class
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SystemProgramGroupsCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    '''Used to enumerate all instances of this WMI class
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As SystemProgramGroupsCollection
        ' The scope is resolved in a fixed order: the caller's scope, then the shared StaticScope,
        ' then a fresh scope on root\CimV2. The same order is repeated in the query-based overload
        ' and, without the first step, in CreateInstance.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim mgmtPath As System.Management.ManagementPath = New ManagementPath()
        mgmtPath.ClassName = "Win32_SystemProgramGroups"
        mgmtPath.NamespacePath = "root\CimV2"
        ' Enumeration goes through the class object rather than a query, so no condition or
        ' property list applies here.
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' Caller-supplied options are used exactly as given. Only when none are supplied is
        ' EnsureLocatable set, which asks WMI to return path information with each instance so the
        ' wrappers can later be used with Put or Delete.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions()
            enumOptions.EnsureLocatable = True
        End If
        Return New SystemProgramGroupsCollection(clsObject.GetInstances(enumOptions))
    End Function

    '''Used to enumerate all instances of this WMI class
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As SystemProgramGroupsCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    ' <summary>
    '    Used to enumerate all instances of this WMI class
    '     </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As SystemProgramGroupsCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    '''<summary>
    '''Used to enumerate all instances of this WMI class
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SystemProgramGroupsCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' The SelectQuery is built from the fixed class name plus the optional WHERE condition and
        ' property list. A Nothing condition means no filtering, and Nothing selected properties
        ' means all properties.
        Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SystemProgramGroups", condition, selectedProperties))
        Dim enumOptions As System.Management.EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ' This overload has no options parameter, so the searcher always uses locatable results.
        ObjectSearcher.Options = enumOptions
        Return New SystemProgramGroupsCollection(ObjectSearcher.Get())
    End Function

    '''Creates an instance of this Win32 class in WMI.
    '''By default, this method targets the root\CimV2 namespace.
    <Browsable(True)> _
    Public Shared Function CreateInstance() As SystemProgramGroups
        Dim mgmtScope As System.Management.ManagementScope = Nothing

        ' Unlike GetInstances, no scope can be passed here: the new instance lives in StaticScope
        ' when that is set, otherwise in CreatedWmiNamespace.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim mgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the non-embedded
        ' constructor is chosen. Its __CLASS matches, and the wrapper can be committed with
        ' CommitObject.
        Return New SystemProgramGroups(mgmtClass.CreateInstance)
    End Function

    'Deletes the WMI object
    <Browsable(True)>  _
    Public Sub Delete()
        ' This removes the bound object from WMI using its current path and scope.
        PrivateLateBoundObject.Delete()
    End Sub
#end region

#region "Enumerator implementation for enabling easy access to Win32 Class Instances"

    ''' <summary>
    ''' The collection wraps a ManagementObjectCollection and converts items to SystemProgramGroups
    ''' only when they are enumerated or copied out, never ahead of time.
    ''' </summary>
    Public Class SystemProgramGroupsCollection
        Implements ICollection

        Private ObjectCollection As ManagementObjectCollection

        'The constructor
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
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
                ' The wrapper itself serves as the lock object rather than the inner collection.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            Dim count As Integer = index
            ' The inner collection first fills the array with raw ManagementObjects. The loop then
            ' replaces each of those slots with a wrapper, so the array's element type must accept
            ' SystemProgramGroups values.
            ObjectCollection.CopyTo(array, index)
            ' The loop covers index through index plus Count minus one. For example, index 2 with
            ' 3 items rewrites slots 2, 3 and 4 and leaves every other slot untouched.
            Do While (count < (index + ObjectCollection.Count))
                array.SetValue(New SystemProgramGroups(CType(array.GetValue(count), System.Management.ManagementObject)), count)
                count = (count + 1)
            Loop
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New SystemProgramGroupsEnumerator(ObjectCollection.GetEnumerator)
        End Function

        Public Class SystemProgramGroupsEnumerator
            Implements IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Each read of Current builds a new wrapper over the same ManagementObject, so
                    ' two reads give distinct wrapper objects. An item whose class does not match
                    ' raises ArgumentException here.
                    Return New SystemProgramGroups(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Moving and resetting are delegated unchanged to the inner WMI enumerator.
                Return ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub

        End Class

    End Class

#end region

#region "TypeConverter implementation for value types enabling easy access to Win32 Class Properties"

    ''' <summary>
    ''' Every member except ConvertTo forwards to the standard converter registered for the wrapped
    ''' type. Only ConvertTo changes how values are shown.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As System.Type)
            MyBase.New()
            ' The base converter is looked up once per converter instance from the type passed in
            ' and is reused for every call.
            baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When a descriptor context is present and its property reports that the value should
            ' not be serialized, an empty string is returned instead of a converted value, so such
            ' a property shows blank text.
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

#end region

#region "Implementation of ManagementSystemProperties class to display system properties in Properties window."

    '''Represents System Properties of the WMI object
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        '''Private variable to hold the embedded property representing the WMI object
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        '''The constructor
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            ' Every property below reads its value from this object on each access. Values
            ' therefore follow any later change to the wrapped object.
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CInt turns a missing value into 0 instead of throwing, so a null __GENUS reads
                ' as zero.
                Return CInt(PrivateLateBoundObject("__GENUS"))
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                ' CStr leaves a null system property as Nothing, and the same holds for each
                ' string property below.
                Return CStr(PrivateLateBoundObject("__CLASS"))
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CStr(PrivateLateBoundObject("__SUPERCLASS"))
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CStr(PrivateLateBoundObject("__DYNASTY"))
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CStr(PrivateLateBoundObject("__RELPATH"))
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' Like GENUS, a null count converts to 0.
                Return CInt(PrivateLateBoundObject("__PROPERTY_COUNT"))
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION is cast straight to a String array, so a null value gives Nothing.
                ' This is the same list of ancestor class names that CheckIfProperClass walks when
                ' matching derived classes.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CStr(PrivateLateBoundObject("__SERVER"))
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CStr(PrivateLateBoundObject("__NAMESPACE"))
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property PATH() As String
            Get
                ' __PATH is the full object path including the server and namespace, whereas
                ' RELPATH above gives only the class and key part.
                Return CStr(PrivateLateBoundObject("__PATH"))
            End Get
        End Property
    End Class

#end region

End Class
