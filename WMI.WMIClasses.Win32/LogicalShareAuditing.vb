' Wraps one instance of the WMI class Win32_LogicalShareAuditing in a designer-friendly component.
' The wrapper is either bound to a live ManagementObject located by path or holds an embedded
' ManagementBaseObject. Each constructor checks the class through CheckIfProperClass and then sets
' curObj, which every typed property getter reads. Only the bound form supports Scope, Path and
' CommitObject. The shared GetInstances and CreateInstance methods take their scope from the
' argument, then from the shared StaticScope, then from a new root\CimV2 scope, and
' LogicalShareAuditingCollection wraps each result as it is read. WMIValueTypeConverter and
' ManagementSystemProperties shape how values and WMI system properties appear in a property grid.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization


Public Class LogicalShareAuditing
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' A view of the double-underscore system properties, built over the same object that curObj
    ''' refers to, so both always describe one instance.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties

    ''' <summary>
    ''' The bound object, used by Scope, Path, CommitObject and Delete; it stays Nothing when the
    ''' wrapper was built from a ManagementBaseObject, which is why those members test isEmbedded
    ''' first.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject

    Private AutoCommitProp As Boolean = True

    'ADDED IN CODE GENERATION
    Private embeddedObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' The single source for every property getter: it points at PrivateLateBoundObject in the
    ''' bound case and at embeddedObj in the embedded case.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject

    ''' <summary>
    ''' Set to True only by the ManagementBaseObject constructor; once set, Scope and Path read as
    ''' Nothing and their setters and CommitObject do nothing.
    ''' </summary>
    Private isEmbedded As Boolean = False

    ''' <summary>
    ''' Fallback namespace and class name, used when no scope is supplied and when curObj cannot
    ''' report its own __CLASS.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    Private Shared CreatedClassName As String = "Win32_LogicalShareAuditing"

    'The current WMI namespace and class name for this wrapper are:
    '  NAMESPACE: root\CimV2
    '  CLASS    : Win32_LogicalShareAuditing


#Region "Private variables for properties."
    ''' <summary>
    ''' Shared by all instances and all shared calls; when it is Nothing, GetInstances and
    ''' CreateInstance each build a fresh scope on root\CimV2 instead.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing


#End Region

#Region "Constructors"
    Public Sub New()
        ' With a Nothing path the class check is skipped, so this yields an unbound
        ' ManagementObject with no instance behind it yet.
        Me.New(Nothing, Nothing, CType(Nothing, ObjectGetOptions))

    End Sub

    ''' <summary>
    ''' Builds the key path from the two reference keys through ConstructPath and uses the default
    ''' scope; any failure to locate the instance surfaces later, when a property is first read.
    ''' </summary>
    Public Sub New(ByVal keySecuritySetting As ManagementPath, ByVal keyTrustee As ManagementPath)
        Me.New(Nothing, New  _
            ManagementPath(LogicalShareAuditing.ConstructPath(keySecuritySetting, keyTrustee)), CType(Nothing, ObjectGetOptions))

    End Sub
    ''' <summary>
    ''' Same as the two-key constructor above, but binds the path to the given scope, and that scope
    ''' is also used for the class check.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keySecuritySetting As ManagementPath, ByVal keyTrustee As ManagementPath)
        Me.New(mgmtScope, New  _
            ManagementPath(LogicalShareAuditing.ConstructPath(keySecuritySetting, keyTrustee)), CType(Nothing, ObjectGetOptions))


    End Sub

    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub

    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal path As ManagementPath)
        Me.New(Nothing, path, CType(Nothing, ObjectGetOptions))
    End Sub


    ''' <summary>
    ''' Main constructor that the path-based overloads reach. The class check runs only for a
    ''' non-Nothing path and throws ArgumentException on a mismatch, so a path to some other class
    ''' never produces a wrapper.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        ' During this check curObj is still Nothing, so ManagementClassName yields the fixed class
        ' name, and the comparison is against Win32_LogicalShareAuditing itself.
        If Not path Is Nothing AndAlso CheckIfProperClass(mgmtScope, path, getOptions) <> True Then
            Throw New ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Accepts an existing object whose __CLASS matches, or whose __DERIVATION lists the wrapped
    ''' class, so instances of derived classes are accepted too.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        If CheckIfProperClass(theObject) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub


    ''' <summary>
    ''' Embedded form: the object has no scope or path of its own here, so it can be read but not
    ''' committed, moved or re-scoped through this wrapper.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        If CheckIfProperClass(theObject) = True Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

#End Region

#Region "Properties"


    <BrowsableAttribute(True), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As string
        Get
            ' A constant that ignores curObj, unlike ManagementClassName, so it does not change
            ' when the wrapped object comes from a derived class.
            Return "root\CimV2"
        End Get
    End Property

    <BrowsableAttribute(True), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As string
        Get
            ' Prefers the live object's __CLASS; it falls back to the fixed name when there is no
            ' object, no class path, or __CLASS is Nothing or empty.
            Dim strRet As String = CreatedClassName
            If Not curObj Is Nothing Then
                If Not curObj.ClassPath Is Nothing Then
                    strRet = CType(curObj("__CLASS"), String)
                    If (( strRet Is Nothing) OrElse ( strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    <BrowsableAttribute(True), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    <BrowsableAttribute(False), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Returns the embedded object or the bound one, whichever curObj holds, so callers can
            ' reach properties that have no typed accessor.
            Return curObj
        End Get
    End Property

    <BrowsableAttribute(True), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            If isEmbedded = False Then
                ' Only the bound object carries a scope; the embedded form reports Nothing rather
                ' than raising an error.
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementScope)
            ' Assignments are silently dropped for an embedded object.
            If isEmbedded = False Then
                PrivateLateBoundObject.Scope = Value
            End If
        End Set
    End Property

    <BrowsableAttribute(False), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal Value As boolean)
            AutoCommitProp = value
        End Set
    End Property

    <BrowsableAttribute(True)> _
    Public Property Path() As ManagementPath
        Get
            If isEmbedded = False Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementPath)
            ' The new path is checked with no scope or options; a mismatch throws before the bound
            ' object is changed, and an embedded wrapper ignores the value.
            If isEmbedded = False Then
                ' By now curObj is set, so the comparison uses the current object's __CLASS; for a
                ' derived-class instance that is the derived name, and the fallback in
                ' CheckIfProperClass may fetch the target to examine its __DERIVATION.
                If CheckIfProperClass(Nothing, Value, Nothing) <> True Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = Value
            End If
        End Set
    End Property

    <BrowsableAttribute(True), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set(ByVal Value As ManagementScope)
            ' Affects every later shared call in the process that passes no scope of its own.
            statMgmtScope = Value
        End Set
    End Property

    <BrowsableAttribute(False), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsAuditedAccessMaskNull() As Boolean
        Get
            ' The Is...Null properties let callers tell a missing value apart from the 0 that the
            ' matching typed getter returns in its place.
            If curObj("AuditedAccessMask") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True), _
     DescriptionAttribute("Bit flags specifying what activities are audited"), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property AuditedAccessMask() As UInteger
        Get
            ' A null value reads as 0. DirectCast needs the stored value to be boxed as exactly
            ' UInteger, or the cast throws.
            If curObj("AuditedAccessMask") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            Else
                Return DirectCast(curObj("AuditedAccessMask"), UInteger)
            End If
        End Get
    End Property

    <BrowsableAttribute(True), _
     DescriptionAttribute("The guid of the type of object this object inherits from"), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GuidInheritedObjectType() As String
        Get
            ' Returns Nothing when the property is unset; there is no companion null flag because
            ' String can already hold Nothing.
            Return CType(curObj("GuidInheritedObjectType"), String)
        End Get
    End Property

    <BrowsableAttribute(True), _
     DescriptionAttribute("The guid of the type of object the security settings are applied to"), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GuidObjectType() As String
        Get
            Return CType(curObj("GuidObjectType"), String)
        End Get
    End Property

    <BrowsableAttribute(False), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInheritanceNull() As Boolean
        Get
            If curObj("Inheritance") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True), _
     DescriptionAttribute("Bit flags specifying how the audit policies are inherited"), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property Inheritance() As UInteger
        Get
            If curObj("Inheritance") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            Else
                ' Same null-to-0 and exact-UInteger rules as AuditedAccessMask.
                Return DirectCast(curObj("Inheritance"), UInteger)
            End If
        End Get
    End Property

    <BrowsableAttribute(True), _
     DescriptionAttribute("The security settings of the share object"), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SecuritySetting() As ManagementPath
        Get
            ' The reference is stored as a path string, so each read parses it into a new
            ' ManagementPath; a null reference yields Nothing.
            If Not (curObj("SecuritySetting") Is Nothing) Then
                Return new ManagementPath(curObj("SecuritySetting").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    <BrowsableAttribute(True), _
     DescriptionAttribute("An entry on the object's SACL"), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Trustee() As ManagementPath
        Get
            ' Same pattern as SecuritySetting: a new ManagementPath is built from the stored
            ' string on every read.
            If Not (curObj("Trustee") Is Nothing) Then
                Return new ManagementPath(curObj("Trustee").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    <BrowsableAttribute(False), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTypeNull() As Boolean
        Get
            If curObj("Type") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True), _
     DescriptionAttribute("The type of access specified for the trustee"), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property Type() As TypeValues
        Get
            ' A null value maps to 0, which equals Audit_success, so only IsTypeNull can tell an
            ' unset value from a real success entry.
            If curObj("Type") Is Nothing Then
                Return CType(System.Convert.ToInt32(0),TypeValues)
            Else
                ' Convert.ToInt32 accepts any boxed numeric type, unlike the DirectCast used for
                ' the UInteger properties.
                Return CType(System.Convert.ToInt32(curObj("Type")),TypeValues)
            End If
        End Get
    End Property

#End Region

#Region "Private, Shared, Helper methods for this Class"
    Private Overloads Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If path IsNot Nothing Then
            ' Fast path: when the path names the class directly, compared case-insensitively, no
            ' WMI round trip is made.
            If String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0 Then
                Return True
            End If
        End If
        ' Otherwise an object is made for the path and the other overload reads its __CLASS and
        ' __DERIVATION, which fetches the instance from WMI and throws if it cannot be found.
        Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
    End Function

    Private Overloads Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' Compares case-insensitively under the invariant culture, so WIN32_LOGICALSHAREAUDITING
        ' also matches.
        If theObj IsNot Nothing AndAlso String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0 Then
            Return True
        Else
            ' __DERIVATION lists the object's ancestor classes; a match anywhere in it means the
            ' object's class derives from the wrapped class.
            Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
            If parentClasses IsNot Nothing Then
                Dim iCounter As Integer = 0
                For iCounter = 0 To parentClasses.Length - 1
                    If String.Compare(CType(parentClasses.GetValue(iCounter), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0 Then
                        Return True
                    End If
                Next
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' These private ShouldSerialize methods follow the ComponentModel naming convention, so a
    ''' PropertyDescriptor's ShouldSerializeValue reports False when the WMI value is null;
    ''' WMIValueTypeConverter relies on that.
    ''' </summary>
    Private Function ShouldSerializeAuditedAccessMask() As Boolean
        If IsAuditedAccessMaskNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeInheritance() As Boolean
        If IsInheritanceNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeType() As Boolean
        If IsTypeNull = False Then
            Return True
        End If
        Return False
    End Function


#End Region

#Region "ManagementClass Methods"
    <BrowsableAttribute(True)> _
    Public Sub CommitObject()
        If (isEmbedded = False) Then
            ' Put writes the bound object's current values back to WMI; an embedded wrapper is not
            ' written.
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Shared Function ConstructPath(ByVal keySecuritySetting As ManagementPath, ByVal keyTrustee As ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_LogicalShareAuditing"
        ' Keys are appended in the order SecuritySetting, then Trustee, using each path's ToString
        ' quoted, with backslashes and quotes escaped. For example, paths A and B give
        ' root\CimV2:Win32_LogicalShareAuditing.SecuritySetting="A",Trustee="B".
        strPath = String.Concat(strPath, String.Concat(".SecuritySetting=", QuoteKeyValue(keySecuritySetting)))
        strPath = String.Concat(strPath, String.Concat(",Trustee=", QuoteKeyValue(keyTrustee)))
        Return strPath
    End Function

    ''' <summary>
    ''' Backslashes are doubled before quotes are escaped, so the backslash added for a quote is not
    ''' doubled again: a\b"c becomes "a\\b\"c".
    ''' </summary>
    Private Shared Function QuoteKeyValue(ByVal keyPath As ManagementPath) As String
        Return String.Concat("""", keyPath.ToString().Replace("\", "\\").Replace("""", "\"""), """")
    End Function

    ''' <summary>
    ''' Every parameterless and partial overload passes Nothing for the missing parts and ends in
    ''' one of two workers: the class enumeration or the query search.
    ''' </summary>
    Public Shared Function GetInstances() As LogicalShareAuditingCollection
        Return GetInstances(Nothing, CType(Nothing, EnumerationOptions))
    End Function

    Public Shared Function GetInstances(ByVal condition As String) As LogicalShareAuditingCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal selectedProperties As String()) As LogicalShareAuditingCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As LogicalShareAuditingCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    ''' <summary>
    ''' Scope order is the argument, then StaticScope, then a new scope on root\CimV2; the argument
    ''' is replaced locally only and is not stored.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As LogicalShareAuditingCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath
        pathObj.ClassName = "Win32_LogicalShareAuditing"
        pathObj.NamespacePath = CreatedWmiNamespace
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Caller-supplied options are used unchanged. The default sets EnsureLocatable so that
        ' returned objects carry path information and can later be re-read, committed or deleted
        ' through their wrappers.
        If enumOptions Is Nothing Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = True
        End If
        ' The returned collection is lazy: each element is wrapped only when it is enumerated or
        ' copied.
        Return New LogicalShareAuditingCollection(clsObject.GetInstances(enumOptions))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As LogicalShareAuditingCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties As String()) As LogicalShareAuditingCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    ''' <summary>
    ''' Builds a SelectQuery on the class, where condition becomes the WHERE clause and
    ''' selectedProperties limits the returned properties; Nothing for either means no filter or all
    ''' properties.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As LogicalShareAuditingCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_LogicalShareAuditing", condition, selectedProperties))
        ' Unlike the enumeration worker, this one takes no options from the caller; it always
        ' searches with EnsureLocatable set.
        Dim enumOptions As New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New LogicalShareAuditingCollection(ObjectSearcher.Get())
    End Function

    <BrowsableAttribute(True)> _
    Public Shared Function [CreateInstance]() As LogicalShareAuditing

        ' Only StaticScope or a fresh root\CimV2 scope is used here; no per-call scope is
        ' accepted.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim clsObject As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the bound constructor is
        ' chosen rather than the embedded one; the new instance exists only locally until
        ' CommitObject calls Put.
        Return New LogicalShareAuditing(clsObject.CreateInstance())
    End Function

    <BrowsableAttribute(True)> _
    Public Sub Delete()
        ' Removes the instance from WMI through the bound object; the wrapper still holds its last
        ' values afterward.
        PrivateLateBoundObject.Delete()
    End Sub

#End Region
    ''' <summary>
    ''' Values read by the Type property; a null Type also reads as Audit_success.
    ''' </summary>
    Public Enum TypeValues
        Audit_success = 0
        Audit_failure = 1
    End Enum


    'Because arrays of references are not usable in a natural way from script or
    'from a high level language, normal MOF classes do not have properties of reference
    'array types.  Instead, the convention is to define a collection class which aggregates
    'references and uses it in a singlevalued reference property.

    'The following collection class aggregates LogicalShareAuditing references
    'for any class that has a LogicalShareAuditing reference array property
    Public Class LogicalShareAuditingCollection
        Implements System.Collections.ICollection

        ''' <summary>
        ''' Copies the raw objects first, then replaces each copied slot with a LogicalShareAuditing
        ''' wrapper around the object in it.
        ''' </summary>
        Public Sub CopyTo(ByVal [array] As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' The destination must accept both ManagementObject and LogicalShareAuditing values,
            ' such as an Object array, because each slot first holds the raw object and is then
            ' overwritten with the wrapper.
            ObjectCollection.CopyTo([array], index)
            Dim i As Integer
            ' Only the slots just filled are rewritten: from index through index plus Count minus
            ' 1, so for index 2 and three items, slots 2, 3 and 4.
            For i = index To index + ObjectCollection.Count - 1
                [array].SetValue(New LogicalShareAuditing(CType([array].GetValue(i),System.Management.ManagementObject)), i)
            Next i
        End Sub

        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property

        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property

        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Locks on this wrapper collection rather than on the underlying
                ' ManagementObjectCollection.
                Return Me
            End Get
        End Property

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.ICollection.GetEnumerator
            ' Wraps the underlying enumerator so that callers receive LogicalShareAuditing objects
            ' rather than raw ManagementObjects.
            Return New LogicalShareAuditingEnumerator(ObjectCollection.GetEnumerator())
        End Function

        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

        Public Class LogicalShareAuditingEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads at the same
                    ' position give distinct wrappers over the same ManagementObject.
                    Return New LogicalShareAuditing(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Position and reset behavior come straight from the underlying
                ' ManagementObjectEnumerator.
                Return ObjectEnumerator.MoveNext()
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    'Helper class to help identify objects from property grid if used with
	'ValueType Converter.
	Public Class WMIValueTypeConverter
	Inherits TypeConverter

    Private baseConverter As TypeConverter

	''' <summary>
	''' TypeDescriptor builds this converter with the property's declared type, and every operation
	''' except ConvertTo is forwarded unchanged to that type's default converter.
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
		' When the property's ShouldSerialize method reports False, meaning the WMI value is null,
		' the grid shows an empty string instead of the 0 that the getter substitutes.
		If Not (context Is Nothing) AndAlso Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
			Return ""
		End If

		Return baseConverter.ConvertTo(context, culture, value, destinationType)
	End Function
End Class

    ''' <summary>
    ''' The expandable converter lets a property grid open SystemProperties as a nested list; each
    ''' getter reads its value live from the wrapped object, not from a cached copy.
    ''' </summary>
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub

        <BrowsableAttribute(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Each getter reads the matching double-underscore system property straight from
                ' the object given to the constructor, so the values follow later changes to that
                ' object.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Holds the ancestor class names, the same list CheckIfProperClass searches when
                ' __CLASS does not match.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class

End Class
