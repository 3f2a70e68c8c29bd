' Wraps one Win32_LogicalFileAccess object from the root\CimV2 WMI namespace as a
' designer-friendly component, exposing its key references and access fields as read-only typed
' properties. Every getter reads through curObj, which the constructors point either at a bound
' ManagementObject or at an embedded ManagementBaseObject; the embedded form has no scope or path,
' so Scope, Path and CommitObject do nothing for it. The shared GetInstances overloads pick a
' scope (the argument, then StaticScope, then a fresh root\CimV2 scope), query WMI and hand the
' results to LogicalFileAccessCollection, whose enumerator wraps each raw object only when it is
' read. WMIValueTypeConverter and the ShouldSerialize functions work together so that unset
' numeric fields show as "Not Set" in a property grid. ManagementSystemProperties exposes the
' double-underscore system properties of the same wrapped object.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom

''' <summary>
''' Any constructor that receives a path or an object first checks that its WMI class is
''' Win32_LogicalFileAccess or derives from it, and throws ArgumentException otherwise; a null path
''' skips the check and yields an unbound object.
''' </summary>
Public Class LogicalFileAccess
    Inherits System.ComponentModel.Component

    '/ <summary>
    '/ Represents a WMI instance of a a managed object.
    '/ </summary>

    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' The bound instance used by Put, Delete, Scope and Path; it stays Nothing when the wrapper
    ''' holds an embedded object.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    Private AutoCommitProp As Boolean = True
    Private embeddedObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' The object every property getter reads; it is either PrivateLateBoundObject or embeddedObj.
    ''' It is still Nothing while a constructor runs its class check, which is what makes
    ''' ManagementClassName fall back to CreatedClassName during construction.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' Set to True only by the ManagementBaseObject constructor; it turns Scope, Path and
    ''' CommitObject into no-ops.
    ''' </summary>
    Private isEmbedded As Boolean = False
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    Private Shared CreatedClassName As String = "Win32_LogicalFileAccess"
    ''' <summary>
    ''' Shared by all instances through StaticScope. It is consulted only by GetInstances and
    ''' CreateInstance when no scope is given, never by the constructors.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    ''' <summary>
    ''' Mirrors the integer Type value. A stored value other than 0 or 1 still converts, giving an
    ''' enum value with no name.
    ''' </summary>
    Public Enum TypeValues
        [Set] = 0
        Deny = 1
    End Enum

    '/ <summary>
    '/ Supported Constructors
    '/ </summary>
    Public Sub New()
        ' Passing Nothing for every part yields an unbound ManagementObject, with no class check,
        ' because the check runs only for a non-null path.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal keySecuritySetting As ManagementPath, ByVal keyTrustee As ManagementPath)
        ' Builds the full key path from the two references, so the path's class name already
        ' matches and the class check passes without reading anything from WMI.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keySecuritySetting, keyTrustee)), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keySecuritySetting As ManagementPath, ByVal keyTrustee As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keySecuritySetting, keyTrustee)), CType(Nothing, ObjectGetOptions))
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
    ''' This is the constructor the other path-based overloads delegate to. The class check runs
    ''' before any field is set, so a rejected path leaves nothing bound.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        If (path Is Nothing) = False Then
            ' A path whose class name differs, for example one without a class part, makes the
            ' check create and read a second ManagementObject for the same path.
            If CheckIfProperClass(mgmtScope, path, getOptions) <> True Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        ' The same scope and options given to the check are reused here; a null scope is left to
        ' System.Management's default and does not fall back to StaticScope.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' This overload is chosen over the ManagementBaseObject one whenever the argument's static
    ''' type is ManagementObject, as in CreateInstance and the collection wrappers.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        If CheckIfProperClass(theObject) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Wraps an object that has no path of its own, such as an embedded value; afterwards only the
    ''' getters that read curObj give meaningful results.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New()
        If CheckIfProperClass(theObject) = True Then
            embeddedObj = theObject
            ' The system-property view wraps the embedded object directly, so SystemProperties
            ' works in both forms.
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    '/ <summary>
    '/ Returns namespace of the WMI class/instance 
    '/ </summary>

    <browsable(true), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' The value is fixed; it does not read __NAMESPACE from the wrapped object, which
            ' SystemProperties.NAMESPACE does.
            OriginatingNamespace = "root\CimV2"
        End Get
    End Property

    '/ <summary>
    '/ Returns ManagementClass of the WMI class/instance 
    '/ </summary>

    <browsable(true), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Prefers the wrapped object's own __CLASS, so an instance of a derived class reports
            ' its real name. With no object, or an empty class name, it falls back to
            ' Win32_LogicalFileAccess. Both class checks compare against this value.
            If (curObj Is Nothing) = False AndAlso (curObj.ClassPath Is Nothing) = False Then
                ManagementClassName = CType(curObj("__CLASS"), String)
                If (ManagementClassName Is Nothing) = True OrElse (ManagementClassName = String.Empty) = True Then
                    ManagementClassName = CreatedClassName
                End If
            Else
                ManagementClassName = CreatedClassName
            End If
        End Get
    End Property

    '/ <summary>
    '/ Use SystemProperties to get WMI generic properties.
    '/ </summary>

    <browsable(true), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    '/ <summary>
    '/ Used to get the actual sytem.management object that is being used.
    '/ </summary>

    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property

    '/ <summary>
    '/ Used to get/set the ManagementScope in which WMI data will be manipulated.
    '/ </summary>

    <browsable(true), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            If isEmbedded = False Then
                ' Embedded objects have no scope, so the getter yields Nothing and the setter
                ' ignores the value.
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            If isEmbedded = False Then
                PrivateLateBoundObject.Scope = Value
            End If
        End Set
    End Property

    '/ <summary>
    '/ Used to specify whether changes made to WMI object will be reflected
    '/ automatically or not.  The default value is true, and changes will be
    '/ automatically reflected as soon as any property is changed.  If set to
    '/ false then changes need to be manually saved by calling the Save method.
    '/ </summary>

    <browsable(false), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            AutoCommitProp = Value
        End Set
    End Property

    '/ <summary>
    '/ Used to get/set the ManagementPath of the ManagementObject.
    '/ </summary>

    <browsable(true)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            If isEmbedded = False Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.Management.ManagementPath)
            If isEmbedded = False Then
                ' Unlike in the constructors, curObj is already set when this check runs. The new
                ' path must therefore name the wrapped object's actual class, or a class whose
                ' __DERIVATION lists that class.
                If CheckIfProperClass(Nothing, Value, Nothing) = True Then
                    PrivateLateBoundObject.Path = Value
                Else
                    Throw New System.ArgumentException("Class name does not match.")
                End If
            End If
        End Set
    End Property

    '/ <summary>
    '/ Used to get/set the static ManagementScope in which WMI data will be manipulated.
    '/ </summary>

    <browsable(true), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            ' Changing it affects only later GetInstances and CreateInstance calls; wrappers that
            ' already exist keep the scope they were built with.
            statMgmtScope = Value
        End Set
    End Property

    '/ <summary>
    '/ Helper properties that indicate whether a property has been set
    '/ This allows us to do proper serialization of only those properties
    '/ that have been set.  The WMI provider expects prop values to be null
    '/ if they have not been set, so we help the serializer to work properly
    '/ by using these helper functions (ShouldSerializeXXX and ResetXXX)
    '/ </summary>
    <browsable(false), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsAccessMaskNull() As Boolean
        Get
            ' Tells a missing value apart from a stored zero, which AccessMask cannot do because
            ' it reports both as 0.
            If curObj("AccessMask") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Description("Bit flags specifying what permissions are affected"),TypeConverter(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    Browsable(true)> _
    Public ReadOnly Property AccessMask() As UInt32
        Get
            ' Any non-null value is cast directly to UInt32, so the WMI value must already be an
            ' unsigned 32-bit number or be convertible to one.
            If curObj("AccessMask") Is Nothing Then
                AccessMask = System.Convert.ToUInt32(0)
            Else
                AccessMask = CType(curObj("AccessMask"), System.UInt32)
            End If
        End Get
    End Property

    <Description("The guid of the type of object this object inherits from"), _
    Browsable(true), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GuidInheritedObjectType() As String
        Get
            ' Returns Nothing when the property is unset, because CType of a null object to String
            ' gives Nothing.
            GuidInheritedObjectType = CType(curObj("GuidInheritedObjectType"), String)
        End Get
    End Property

    <Description("The guid of the type of object the security settings are applied to"), _
    Browsable(true), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GuidObjectType() As String
        Get
            ' Behaves the same way on null as GuidInheritedObjectType; no format check is made on
            ' the text.
            GuidObjectType = CType(curObj("GuidObjectType"), String)
        End Get
    End Property

    '/ <summary>
    '/ Helper properties that indicate whether a property has been set
    '/ This allows us to do proper serialization of only those properties
    '/ that have been set.  The WMI provider expects prop values to be null
    '/ if they have not been set, so we help the serializer to work properly
    '/ by using these helper functions (ShouldSerializeXXX and ResetXXX)
    '/ </summary>
    <browsable(false), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInheritanceNull() As Boolean
        Get
            ' The same null test as IsAccessMaskNull, used here by ShouldSerializeInheritance.
            If curObj("Inheritance") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Description("Bit flags specifying how the access rights are inherited"),TypeConverter(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    Browsable(true)> _
    Public ReadOnly Property Inheritance() As UInt32
        Get
            ' An unset value reads as 0, exactly like a stored zero; IsInheritanceNull is the only
            ' way to tell them apart.
            If curObj("Inheritance") Is Nothing Then
                Inheritance = System.Convert.ToUInt32(0)
            Else
                Inheritance = CType(curObj("Inheritance"), System.UInt32)
            End If
        End Get
    End Property

    <Description("The security settings of the file/directory object -- CANNOT BE ENUMERATED"), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    Browsable(true)> _
    Public ReadOnly Property SecuritySetting() As System.Management.ManagementPath
        Get
            If curObj("SecuritySetting") Is Nothing = False Then
                ' The reference is stored as object path text. Wrapping it lets callers read its
                ' class and keys, and this is the same text that ConstructPath quotes when it
                ' builds a key path.
                Return New System.Management.ManagementPath(curObj("SecuritySetting").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    <Description("An entry on the object's DACL"), _
    Browsable(true), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Trustee() As System.Management.ManagementPath
        Get
            ' Uses the same conversion as SecuritySetting and returns Nothing when the reference
            ' is unset.
            If curObj("Trustee") Is Nothing = False Then
                Return New System.Management.ManagementPath(curObj("Trustee").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    '/ <summary>
    '/ Helper properties that indicate whether a property has been set
    '/ This allows us to do proper serialization of only those properties
    '/ that have been set.  The WMI provider expects prop values to be null
    '/ if they have not been set, so we help the serializer to work properly
    '/ by using these helper functions (ShouldSerializeXXX and ResetXXX)
    '/ </summary>
    <browsable(false), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTypeNull() As Boolean
        Get
            ' The same null test as the other Is...Null properties, used here by
            ' ShouldSerializeType.
            If curObj("Type") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '/ <summary>
    '/ The type of access specified for the trustee
    '/ </summary>

    <Description("The type of access specified for the trustee"),TypeConverter(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    Browsable(true)> _
    Public ReadOnly Property Type() As TypeValues
        Get
            ' An unset Type reads as TypeValues.Set because Set is 0; only IsTypeNull
            ' distinguishes an unset Type from an explicit Set.
            If curObj("Type") Is Nothing Then
                Type = CType(System.Convert.ToInt32(0), TypeValues)
            Else
                ' Convert.ToInt32 accepts whatever numeric type WMI returns before the enum cast
                ' is applied.
                Type = CType(System.Convert.ToInt32(curObj("Type")), TypeValues)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fast path: a path whose class name already matches needs no WMI call. Otherwise a
    ''' ManagementObject is created for the path and judged by its __CLASS and __DERIVATION, which
    ''' requires reading the object from WMI.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If (path Is Nothing) = False AndAlso String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0 Then
            Return True
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ''' <summary>
    ''' Matches when the object's __CLASS equals ManagementClassName, or when any entry of
    ''' __DERIVATION does, comparing case-insensitively with the invariant culture. For example, an
    ''' instance of a class derived from Win32_LogicalFileAccess lists Win32_LogicalFileAccess in
    ''' __DERIVATION and is accepted.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If (theObj Is Nothing) = False AndAlso String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0 Then
            Return True
        Else
            ' __DERIVATION lists the ancestor classes. A class with no parents gives an empty or
            ' null array, so the loop finds nothing and the function returns False.
            Dim parents As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (parents Is Nothing) = False Then
                Dim count As Integer = 0
                count = 0
                Do While count < parents.Length
                    If String.Compare(CType(parents.GetValue(count), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0 Then
                        Return True
                    End If
                    count = count + 1
                Loop
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' The component model locates this function through the ShouldSerialize naming convention, and
    ''' WMIValueTypeConverter.ConvertTo reaches it through PropertyDescriptor.ShouldSerializeValue.
    ''' </summary>
    Private Function ShouldSerializeAccessMask() As Boolean
        If IsAccessMaskNull = False Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Lets a property grid show Inheritance as Not Set whenever the WMI value is null.
    ''' </summary>
    Private Function ShouldSerializeInheritance() As Boolean
        If IsInheritanceNull = False Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Plays the same role for Type, so an unset Type shows as Not Set rather than Set.
    ''' </summary>
    Private Function ShouldSerializeType() As Boolean
        If IsTypeNull = False Then
            Return True
        End If
        Return False
    End Function

    '/ <summary>
    '/ Commits the object to WMI
    '/ </summary>

    <browsable(true)> _
    Public Sub CommitObject()
        ' Put writes the bound object back to WMI. The wrapper has no setters, so any changes
        ' reach the object through LateBoundObject; embedded objects are skipped.
        If isEmbedded = False Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Shared Function ConstructPath(ByVal keySecuritySetting As System.Management.ManagementPath, ByVal keyTrustee As System.Management.ManagementPath) As String
        ' For example, the keys a and b give
        ' root\CimV2:Win32_LogicalFileAccess.SecuritySetting="a",Trustee="b", with each key's
        ' ToString text quoted and its backslashes and quotes escaped.
        Dim strPath As String = "root\CimV2:Win32_LogicalFileAccess"
        ' Backslashes are doubled before quotes are escaped, so the backslash added in front of a
        ' quote is not doubled again. For example, the key text a"b\c becomes a\"b\\c.
        strPath = String.Concat(strPath, (".SecuritySetting=""" & keySecuritySetting.ToString().Replace("\", "\\").Replace("""", "\""") & """"))
        strPath = String.Concat(strPath, (",Trustee=""" & keyTrustee.ToString().Replace("\", "\\").Replace("""", "\""") & """"))
        Return strPath
    End Function

    '/ <summary>
    '/ Enumerates all the WMI instances
    '/ </summary>

    Public Shared Function GetInstances() As LogicalFileAccessCollection
        ' With no condition or property list, this call goes to the class-enumeration overload
        ' rather than the query overload.
        GetInstances = GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    '/ <summary>
    '/ Enumerates all the WMI instances
    '/ </summary>

    Public Shared Function GetInstances(ByVal condition As String) As LogicalFileAccessCollection
        ' The condition is WQL text placed after WHERE; Nothing gives every instance.
        GetInstances = GetInstances(Nothing, condition, Nothing)
    End Function

    '/ <summary>
    '/ Enumerates all the WMI instances
    '/ </summary>

    Public Shared Function GetInstances(ByVal selectedProperties() As String) As LogicalFileAccessCollection
        ' A property list with no condition still goes through the query overload.
        GetInstances = GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '/ <summary>
    '/ Enumerates all the WMI instances
    '/ </summary>

    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As LogicalFileAccessCollection
        GetInstances = GetInstances(Nothing, condition, selectedProperties)
    End Function

    '/ <summary>
    '/ Enumerates all the WMI instances
    '/ </summary>

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As LogicalFileAccessCollection
        ' The scope comes from the argument, else from StaticScope, else from a new scope aimed at
        ' root\CimV2. The chosen scope is not stored back into StaticScope.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New System.Management.ManagementPath
        pathObj.ClassName = "Win32_LogicalFileAccess"
        pathObj.NamespacePath = CreatedWmiNamespace
        Dim clsObject As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' Options supplied by the caller are used exactly as given, so EnsureLocatable is forced
        ' only on the default options.
        If enumOptions Is Nothing Then
            enumOptions = New System.Management.EnumerationOptions
            ' EnsureLocatable makes each returned object carry its path, which Path, CommitObject
            ' and Delete rely on.
            enumOptions.EnsureLocatable = True
        End If
        Return New LogicalFileAccessCollection(clsObject.GetInstances(enumOptions))
    End Function

    '/ <summary>
    '/ Enumerates all the WMI instances
    '/ </summary>

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As LogicalFileAccessCollection
        GetInstances = GetInstances(mgmtScope, condition, Nothing)
    End Function

    '/ <summary>
    '/ Enumerates all the WMI instances
    '/ </summary>

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As LogicalFileAccessCollection
        GetInstances = GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    '/ <summary>
    '/ Enumerates all the WMI instances
    '/ </summary>

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As LogicalFileAccessCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' The SelectQuery assembles WQL from the pieces, for example SELECT AccessMask FROM
        ' Win32_LogicalFileAccess WHERE Type = 1; a null property list selects all properties.
        Dim ObjectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_LogicalFileAccess", condition, selectedProperties))
        Dim enumOptions As New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = True
        ' Unlike the enumeration overload, these options are always created fresh and cannot be
        ' supplied by the caller.
        ObjectSearcher.Options = enumOptions
        Return New LogicalFileAccessCollection(ObjectSearcher.Get)
    End Function

    '/ <summary>
    '/ Creates a new WMI instance
    '/ </summary>

    <browsable(true)> _
    Public Shared Function CreateInstance() As LogicalFileAccess
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' Uses the same scope rule as GetInstances, with no scope argument available here.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The new object is unsaved and its key references are unset; it reaches WMI only when
        ' CommitObject calls Put.
        CreateInstance = New LogicalFileAccess(tmpMgmtClass.CreateInstance())
    End Function

    '/ <summary>
    '/ Delete the WMI object
    '/ </summary>

    <browsable(true)> _
    Public Sub Delete()
        ' Acts on the bound instance at its current Path.
        PrivateLateBoundObject.Delete()
    End Sub

    ''' <summary>
    ''' Wraps a ManagementObjectCollection without copying it. Wrappers are created on demand in
    ''' CopyTo or during enumeration, so each pass produces new LogicalFileAccess objects.
    ''' </summary>
    Public Class LogicalFileAccessCollection
        Implements ICollection
        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

        ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                ' Count comes from the underlying collection, which may enumerate the query
                ' results in order to compute it.
                Return ObjectCollection.Count
            End Get
        End Property

        ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property

        ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Locks taken on this value lock the wrapper itself, not the inner
                ' ManagementObjectCollection.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Copies the raw objects, then replaces every copied slot with a wrapper. The array
            ' therefore has to hold both ManagementObject and LogicalFileAccess values, for
            ' example an Object array.
            ObjectCollection.CopyTo(array, index)
            Dim cntr As Integer
            ' Only the slots just filled, from index on, are rewrapped.
            For cntr = index To index + ObjectCollection.Count - 1
                array.SetValue(New LogicalFileAccess(CType(array.GetValue(cntr), System.Management.ManagementObject)), cntr)
            Next
        End Sub

        Function GetEnumerator() As IEnumerator Implements ICollection.GetEnumerator
            ' Each call starts a new enumerator over the inner collection's results.
            Return New LogicalFileAccessEnumerator(ObjectCollection.GetEnumerator)
        End Function

        Public Class LogicalFileAccessEnumerator
            Implements IEnumerator
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Builds a new wrapper on every read, so two reads of Current for the same
                    ' item give distinct objects over the same ManagementObject, and each new
                    ' wrapper runs the class check.
                    Return New LogicalFileAccess(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
                End Get
            End Property

            Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Advances the inner enumerator; Current has no item until this returns True.
                Return ObjectEnumerator.MoveNext
            End Function

            Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' A property-grid converter that delegates everything to the default converter for the given
    ''' type, except that ConvertTo shows Not Set for a property whose ShouldSerialize function
    ''' reports it as unset.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As Type)
            ' TypeDescriptor supplies the standard converter for the type, for example the UInt32
            ' converter or the enum converter for TypeValues.
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As PropertyDescriptorCollection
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
            ' When a context is available, the property's ShouldSerialize function decides what is
            ' shown. For AccessMask, Inheritance and Type it returns False when the WMI value is
            ' null, so the grid shows Not Set instead of 0 or Set; without a context the value
            ' converts normally.
            If (Not context Is Nothing) AndAlso (Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance)) Then
                Return "Not Set"
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' Expandable in a property grid. It reads the double-underscore system properties of the same
    ''' object the wrapper reads, so it reflects later changes to that object.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> Public Class ManagementSystemProperties
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub

        <browsable(true)> _
        Public ReadOnly Property [GENUS]() As Integer
            Get
                ' Under Option Strict Off, CType of a missing value to Integer gives 0 rather than
                ' throwing.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <browsable(true)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <browsable(true)> _
        Public ReadOnly Property [SUPERCLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <browsable(true)> _
        Public ReadOnly Property [DYNASTY]() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <browsable(true)> _
        Public ReadOnly Property [RELPATH]() As String
            Get
                ' Holds the class and keys without server or namespace, the same form
                ' ConstructPath builds after the colon.
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <browsable(true)> _
        Public ReadOnly Property [PROPERTY_COUNT]() As Integer
            Get
                ' Like GENUS, this reads 0 when the value is missing.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <browsable(true)> _
        Public ReadOnly Property [DERIVATION]() As String()
            Get
                ' The __DERIVATION array is cast to a string array; it holds the ancestor list
                ' that CheckIfProperClass scans.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <browsable(true)> _
        Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <browsable(true)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <browsable(true)> _
        Public ReadOnly Property [PATH]() As String
            Get
                ' The full object path, including server and namespace, whereas RELPATH omits
                ' both.
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class
End Class
