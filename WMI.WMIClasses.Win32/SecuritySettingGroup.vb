' Wraps one instance of the WMI class Win32_SecuritySettingGroup in root\CimV2 as a
' designer-visible component and exposes its two reference keys, Group and SecuritySetting, as
' ManagementPath values. Instances come from the constructors, from CreateInstance, or from
' GetInstances, which wraps query results in SecuritySettingGroupCollection; its enumerator builds
' a wrapper for each item. Every property read and write goes through curObj, which points either
' at a bound ManagementObject or at an embedded ManagementBaseObject, and only the bound case can
' change scope, change path, be saved or be deleted. Setters push changes to WMI at once while
' AutoCommit is True; otherwise CommitObject must be called. The static methods fall back to the
' shared StaticScope, then to a fresh root\CimV2 scope, when no scope is passed.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections

Public Class SecuritySettingGroup
    Inherits System.ComponentModel.Component


    ''' <summary>
    ''' System-property view over the same object that curObj points at; each constructor that
    ''' finishes sets it.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' Bound object used for Scope, Path, Put and Delete; it stays Nothing when an embedded
    ''' ManagementBaseObject is wrapped, so those members check isEmbedded first.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    ''' <summary>
    ''' While True, each Group or SecuritySetting setter on a non-embedded object calls Put straight
    ''' away; while False, changes stay in memory until CommitObject.
    ''' </summary>
    Private AutoCommitProp As Boolean = True
    Private embeddedObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' The object every property getter and setter reads or writes: PrivateLateBoundObject in the
    ''' bound case, embeddedObj in the embedded case.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' Set to True only by the ManagementBaseObject constructor; it turns Scope and Path into
    ''' Nothing and makes the setters and CommitObject skip Put.
    ''' </summary>
    Private isEmbedded As Boolean = False
    ''' <summary>
    ''' CreateInstance reads these two values, and ManagementClassName falls back to the class name;
    ''' OriginatingNamespace and GetInstances use their own literals.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    Private Shared CreatedClassName As String = "Win32_SecuritySettingGroup"
    ''' <summary>
    ''' Shared by every instance in the process; Nothing means the static methods build a new scope
    ''' for root\CimV2 each time.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    ''' <summary>
    ''' Passes a Nothing path, so the class check is skipped and the ManagementObject is created
    ''' with no path.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal keyGroup As ManagementPath, ByVal keySecuritySetting As ManagementPath)
        ' The key path is built by ConstructPath, which needs both keys to be non-Nothing; scope
        ' and options are passed as Nothing.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyGroup, keySecuritySetting)), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyGroup As ManagementPath, ByVal keySecuritySetting As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyGroup, keySecuritySetting)), CType(Nothing, ObjectGetOptions))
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

    ''' <summary>
    ''' Each other constructor that takes a path ends here. The class check runs before the object
    ''' is created, and at that point curObj is still Nothing, so ManagementClassName yields
    ''' CreatedClassName. For a path such as
    ''' root\CimV2:Win32_SecuritySettingGroup.Group="...",SecuritySetting="..." the ClassName
    ''' matches and no WMI lookup is made; any other class name makes CheckIfProperClass build and
    ''' read a ManagementObject.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        If (Not (path) Is Nothing) Then
            If (Not (CheckIfProperClass(mgmtScope, path, getOptions))) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Accepts an object whose __CLASS is this class or whose __DERIVATION names it, so instances
    ''' of derived classes are accepted too; any other object throws ArgumentException.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If

    End Sub

    ''' <summary>
    ''' Receives objects typed as ManagementBaseObject, such as embedded values; a ManagementObject
    ''' argument binds to the overload above instead. The wrapper can be read and written but never
    ''' saved, and Scope and Path return Nothing.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        If (CheckIfProperClass(theObject) = True) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If

    End Sub

    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
           Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A fixed literal, whatever namespace the wrapped object actually came from.
            Return "root\CimV2"
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), BrowsableAttribute(True)> _
           Public ReadOnly Property ManagementClassName() As String
        Get
            ' Prefers the live object's __CLASS, so a wrapper over a derived-class instance
            ' reports that class. Because the class checks compare against this value, after such
            ' a wrapper is built a new Path must name that derived class or a class that derives
            ' from it. With no object, no ClassPath, or an empty __CLASS, the fixed class name is
            ' returned.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj("__CLASS"), String)
                    If ((strRet Is Nothing) _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    <BrowsableAttribute(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
           Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns curObj itself, not a copy, so changes made through it are the ones Put later
            ' sends.
            Return curObj
        End Get
    End Property

    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
           Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope of their own, so Nothing is returned and a set is
            ' silently ignored.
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

    <BrowsableAttribute(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
           Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            ' Changing this does not flush pending edits; call CommitObject for changes made while
            ' it was False.
            AutoCommitProp = value
        End Set
    End Property

    <BrowsableAttribute(True)> _
           Public Property Path() As System.Management.ManagementPath
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementPath)
            ' Ignored for embedded objects. The new path is checked against the current class name
            ' first; a differing class name makes the check bind a ManagementObject to the new
            ' path, which is a WMI call.
            If (isEmbedded = False) Then
                If Not CheckIfProperClass(Nothing, Value, Nothing) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = Value
            End If
        End Set
    End Property

    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
           Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Read by GetInstances and CreateInstance whenever they get no scope argument.
            Return statMgmtScope
        End Get
        Set(ByVal Value As ManagementScope)
            statMgmtScope = Value
        End Set
    End Property

    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The Win32_SID of the object's group")> _
           Public Property Group() As System.Management.ManagementPath
        Get
            ' The stored value is a reference string, turned into a new ManagementPath on each
            ' read; a null property gives Nothing.
            If Not (curObj("Group") Is Nothing) Then
                Return New ManagementPath(curObj("Group").ToString())
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementPath)
            ' Stores the path text of Value; a Nothing Value throws NullReferenceException before
            ' anything is written.
            curObj("Group") = Value.Path
            ' The write is committed only for a bound object with AutoCommit on; a failing Put
            ' raises its exception from this setter, after curObj has already changed.
            If ((isEmbedded = False) _
                        AndAlso (AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The security settings of an object")> _
           Public Property SecuritySetting() As System.Management.ManagementPath
        Get
            ' Same conversion as Group: reference string in, new ManagementPath out, Nothing when
            ' unset.
            If Not (curObj("SecuritySetting") Is Nothing) Then
                Return New ManagementPath(curObj("SecuritySetting").ToString())
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementPath)
            ' Same commit rule as the Group setter: stored in curObj, and Put only when bound and
            ' AutoCommit is True.
            curObj("SecuritySetting") = Value.Path
            If ((isEmbedded = False) _
                        AndAlso (AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compares class names case-insensitively with the invariant culture. A matching ClassName
    ''' returns True without touching WMI; otherwise a ManagementObject is built from scope, path
    ''' and options and checked by its system properties, which needs the instance to exist.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ''' <summary>
    ''' Two tests, both case-insensitive: the object's own __CLASS, then each entry of __DERIVATION,
    ''' the list of its ancestor class names. For example, an object whose __CLASS is some subclass
    ''' and whose __DERIVATION contains Win32_SecuritySettingGroup passes on the second test.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Dim parentClasses As Array = CType(theObj("__DERIVATION"), Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer
                For count = 0 To parentClasses.Length - 1
                    If (String.Compare(CType(parentClasses.GetValue(count), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                Next
            End If
        End If
        Return False
    End Function

    <BrowsableAttribute(True)> _
           Public Sub CommitObject()
        ' Needed after edits made while AutoCommit is False; for embedded objects it does nothing.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' The result is "root\CimV2:Win32_SecuritySettingGroup.Group="g",SecuritySetting="s"", where g
    ''' and s are the keys' ToString values, with backslashes and quotes escaped. Both keys must be
    ''' non-Nothing, or ToString throws NullReferenceException.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyGroup As ManagementPath, ByVal keySecuritySetting As ManagementPath) As String
        Dim strPath As System.String = "root\CimV2:Win32_SecuritySettingGroup"
        ' Backslashes are doubled before quotes are escaped, so the backslashes added for quotes
        ' are not doubled again. For example, a key whose ToString is Win32_Group.Name="Users"
        ' becomes Group="Win32_Group.Name=\"Users\"".
        strPath = String.Concat(strPath, (".Group=""" + keyGroup.ToString().Replace("\", "\\").Replace("""", "\""") + """"))
        strPath = String.Concat(strPath, (",SecuritySetting=""" + keySecuritySetting.ToString().Replace("\", "\\").Replace("""", "\""") + """"))
        Return strPath
    End Function

    Public Shared Function GetInstances() As SecuritySettingGroupCollection
        ' Enumerates every instance with default options; see the scope-and-options overload.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    Public Shared Function GetInstances(ByVal condition As String) As SecuritySettingGroupCollection
        ' condition is the WHERE text of the query, and all properties are selected.
        Return GetInstances(CType(Nothing, ManagementScope), condition, CType(Nothing, String()))
    End Function

    Public Shared Function GetInstances(ByVal selectedProperties() As String) As SecuritySettingGroupCollection
        ' selectedProperties limits which properties the query returns; no condition is applied.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, String), selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SecuritySettingGroupCollection
        Return GetInstances(CType(Nothing, ManagementScope), condition, selectedProperties)
    End Function

    ''' <summary>
    ''' Scope is picked in this order: the argument, then StaticScope, then a new scope for
    ''' root\CimV2. This overload enumerates every instance of the class with no filter.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As SecuritySettingGroupCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ClassDefObj As ManagementClass
        Dim ClassDefObjPath As ManagementPath = New ManagementPath
        ClassDefObjPath.ClassName = "Win32_SecuritySettingGroup"
        ClassDefObjPath.NamespacePath = "root\CimV2"
        ClassDefObj = New ManagementClass(mgmtScope, ClassDefObjPath, CType(Nothing, ObjectGetOptions))
        ' Default options set EnsureLocatable so the returned objects carry paths that can be used
        ' later for Put and Delete; options a caller passes are used as they are.
        If enumOptions Is Nothing Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = True
        End If
        Return New SecuritySettingGroupCollection(ClassDefObj.GetInstances(enumOptions))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As SecuritySettingGroupCollection
        Return GetInstances(mgmtScope, condition, CType(Nothing, String()))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As SecuritySettingGroupCollection
        Return GetInstances(mgmtScope, CType(Nothing, String), selectedProperties)
    End Function

    ''' <summary>
    ''' Same scope order as above. The query is a SelectQuery on the class with the given condition
    ''' and properties; either may be Nothing.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SecuritySettingGroupCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectSearcher As Management.ManagementObjectSearcher = New Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SecuritySettingGroup", condition, selectedProperties))
        ' Unlike the enumeration overload, this one takes no options: it always uses fresh ones
        ' with EnsureLocatable set.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New SecuritySettingGroupCollection(ObjectSearcher.Get)
    End Function

    <BrowsableAttribute(True)> _
           Public Shared Function CreateInstance() As SecuritySettingGroup
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim ClassDefObj As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, CType(Nothing, ObjectGetOptions))
        Return New SecuritySettingGroup(ClassDefObj.CreateInstance)
    End Function

    <BrowsableAttribute(True)> _
           Public Sub Delete()
        ' Removes the bound instance from WMI; the wrapper and its in-memory values remain.
        PrivateLateBoundObject.Delete()
    End Sub

    ''' <summary>
    ''' Wraps query results and turns each ManagementObject into a SecuritySettingGroup only when it
    ''' is copied out or enumerated.
    ''' </summary>
    Public Class SecuritySettingGroupCollection
        Implements System.Collections.ICollection

        Private ObjectCollection As ManagementObjectCollection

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
                ' The wrapper itself is the lock object, not the inner collection's SyncRoot.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' First copies the raw ManagementObjects, then overwrites each copied slot with a
            ' wrapper, so the array's element type must accept both. For example, with index 2 and
            ' three results, slots 2, 3 and 4 end up holding SecuritySettingGroup objects.
            ObjectCollection.CopyTo(array, index)
            Dim count As Integer
            For count = index To index + ObjectCollection.Count - 1
                array.SetValue(New SecuritySettingGroup(CType(array.GetValue(count), ManagementObject)), count)
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Iteration walks the inner collection's own enumerator, with this class wrapping each
            ' item.
            Return New SecuritySettingGroupEnumerator(ObjectCollection.GetEnumerator)
        End Function

        ''' <summary>
        ''' Adapts the inner enumerator; MoveNext and Reset pass straight through.
        ''' </summary>
        Public Class SecuritySettingGroupEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new wrapper is built on every read, so two reads of Current at the same
                    ' position give two distinct wrappers over the same ManagementObject.
                    Return New SecuritySettingGroup(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' Forwards every call to the standard converter of the type given to the constructor; only
    ''' ConvertTo adds its own behavior.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter


        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As Type)
            MyBase.New()
            ' The converter is looked up once here and reused for every call.
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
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

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When the property descriptor reports that the value should not be serialized, an
            ' empty string is returned instead of the converted value, so designers show a blank
            ' rather than a default.
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' Read-only view of the WMI system properties (the double-underscore ones) of the wrapped
    ''' object. Every getter reads the live value, and the ExpandableObjectConverter lets a property
    ''' grid expand it in place.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
           Public Class ManagementSystemProperties
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub

        <BrowsableAttribute(True)> _
            Public ReadOnly Property [GENUS]() As Integer
            Get
                ' A null value converts to 0 under VB's CType rules.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <BrowsableAttribute(True)> _
            Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
            Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
            Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
            Public ReadOnly Property RELPATH() As String
            Get
                ' Path relative to the namespace, class name plus key values, as opposed to the
                ' full PATH below.
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
            Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' A number read from the object, not a count of the members of this view.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <BrowsableAttribute(True)> _
            Public ReadOnly Property DERIVATION() As String()
            Get
                ' The ancestor class names that the class check above walks.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <BrowsableAttribute(True)> _
            Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
            Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
            Public ReadOnly Property PATH() As String
            Get
                ' Full object path, including server and namespace.
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class
End Class
