' Wraps one Win32_QuotaSetting instance from the root\CimV2 WMI namespace as a component with
' typed properties. Each constructor binds the wrapper either to a live ManagementObject, which it
' fetches by path or by volume key, or to an embedded ManagementBaseObject. Every property then
' reads and writes through curObj. A writable setter stores the value locally and calls Put at
' once unless AutoCommit is off or the object is embedded; otherwise CommitObject sends the
' changes. Shared GetInstances and CreateInstance use StaticScope when no scope is given, and
' QuotaSettingCollection wraps each query result lazily as a QuotaSetting.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

'''<summary>
'''The CIM_Setting abstract class describes configuration information that is used by other classes. This class may be used, for example, to describe configuration object information, such as boot settings, that are used by other CIM objects.
'''</summary>
Public Class QuotaSetting
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Gives access to the double-underscore system properties of whichever object the constructor
    ''' bound, live or embedded.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties

    ''' <summary>
    ''' Set only for live objects and stays Nothing for embedded ones, which is why Put, Scope and
    ''' Path first check isEmbedded before touching it.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject

    ''' <summary>
    ''' Defaults to True, so each setter and Reset method writes the change to WMI immediately
    ''' unless a caller turns this off.
    ''' </summary>
    Private AutoCommitProp As Boolean = True

    Private embeddedObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' The single object that every property getter and setter reads; it points at
    ''' PrivateLateBoundObject for live instances and at embeddedObj for embedded ones.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' Only the ManagementBaseObject constructor sets this to True; it blocks every Put and makes
    ''' Scope and Path return Nothing.
    ''' </summary>
    Private isEmbedded As Boolean = False

    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    ''' <summary>
    ''' Fallback class name used by ManagementClassName and the class CreateInstance builds from.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_QuotaSetting"

    ''' <summary>
    ''' Shared default scope for GetInstances and CreateInstance; while Nothing, those methods build
    ''' a new scope with its namespace path set to root\CimV2. The constructors never read it.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    ''' <summary>
    ''' No path is given, so the class check is skipped and the ManagementObject is left unbound.
    ''' </summary>
    Public Sub New()
        Me.New(Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Builds the object path from the VolumePath key, for example D:\ becomes
    ''' root\CimV2:Win32_QuotaSetting.VolumePath="D:\\", and then fetches through the main
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal keyVolumePath As String)
        Me.New(Nothing, New ManagementPath(ConstructPath(keyVolumePath)), Nothing)
    End Sub

    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyVolumePath As String)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyVolumePath)), Nothing)
    End Sub

    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub

    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub

    Public Sub New(ByVal path As ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub

    ''' <summary>
    ''' Validates the class before creating the wrapped object, so a mismatched path throws
    ''' ArgumentException and leaves nothing bound. While this runs curObj is still Nothing, so
    ''' ManagementClassName yields Win32_QuotaSetting for the comparison.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        ' A Nothing path skips the check; otherwise CheckIfProperClass compares the path's class
        ' name and, if that differs, loads the object to inspect its class and ancestors.
        If (Not path Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) = False) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Used for objects that already exist, such as enumeration results; they are accepted if their
    ''' class is Win32_QuotaSetting or derives from it, compared without regard to case.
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
    ''' Binds an embedded object: property reads and writes work on it in memory only, and no change
    ''' is ever sent with Put.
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

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Prefers the __CLASS of the wrapped object, so a derived instance reports its own
            ' class. It falls back to Win32_QuotaSetting when there is no object, no class path,
            ' or an empty class name.
            Dim strRet As String = CreatedClassName
            If Not curObj Is Nothing Then
                If Not curObj.ClassPath Is Nothing Then
                    strRet = CType(curObj("__CLASS"), String)
                    If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns curObj, so an embedded wrapper hands back the embedded object rather than
            ' Nothing.
            Return curObj
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded objects have no scope of their own; the getter returns Nothing and the
            ' setter does nothing.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As ManagementScope)
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As ManagementPath)
            ' The new path is checked against the current object's class name, which comes from
            ' __CLASS because curObj is bound by now. Embedded wrappers ignore the assignment
            ' silently.
            If (isEmbedded = False) Then
                If Not CheckIfProperClass(Nothing, value, Nothing) = True Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set(ByVal Value As ManagementScope)
            statMgmtScope = Value
        End Set
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Description("A short textual description (one-line string) of the CIM_Setting object.")> _
    Public ReadOnly Property Caption() As String
        Get
            Return CType(curObj("Caption"), String)
        End Get
    End Property

    ''' <summary>
    ''' Lets callers tell a missing DefaultLimit apart from a real zero, because the getter returns
    ''' 0 in both cases.
    ''' </summary>
    <Browsable(False)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property IsDefaultLimitNull() As Boolean
        Get
            If curObj("DefaultLimit") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        <TypeConverter(GetType(WMIValueTypeConverter))> _
        <Description("The DefaultLimit property indicates the default limit set for quotas on this particular volume.")> _
        Public Property DefaultLimit() As ULong
        Get
            ' A null value reads as 0. DirectCast needs the boxed value to be exactly UInt64; any
            ' other numeric type raises InvalidCastException.
            If curObj("DefaultLimit") Is Nothing Then
                Return Convert.ToUInt64(0)
            Else
                Return DirectCast(curObj("DefaultLimit"), ULong)
            End If
        End Get
        Set(ByVal value As ULong)
            ' The local value changes before Put runs, so if Put throws, curObj still holds the
            ' new value while WMI keeps the old one.
            curObj("DefaultLimit") = value
            If (isEmbedded = False) AndAlso (AutoCommitProp = True) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <Browsable(False)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property IsDefaultWarningLimitNull() As Boolean
        Get
            If curObj("DefaultWarningLimit") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        <TypeConverter(GetType(WMIValueTypeConverter))> _
        <Description("The DefaultWarningLimit property indicates the default warning limit set for quotas on this particular volume.")> _
        Public Property DefaultWarningLimit() As ULong
        Get
            ' As with DefaultLimit, null reads as 0; use IsDefaultWarningLimitNull to detect it.
            If curObj("DefaultWarningLimit") Is Nothing Then
                Return Convert.ToUInt64(0)
            Else
                Return DirectCast(curObj("DefaultWarningLimit"), ULong)
            End If
        End Get
        Set(ByVal value As ULong)
            curObj("DefaultWarningLimit") = value
            If (isEmbedded = False) AndAlso (AutoCommitProp = True) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <Browsable(True)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        <Description("A textual description of the CIM_Setting object.")> _
        Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property

    <Browsable(False)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property IsExceededNotificationNull() As Boolean
        Get
            If curObj("ExceededNotification") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        <TypeConverter(GetType(WMIValueTypeConverter))> _
        <Description("The ExceedNotification property indicates whether or not events will be written to the event log when quotas are exceeded.")> _
        Public Property ExceededNotification() As Boolean
        Get
            ' Convert.ToBoolean(0) is False, so a null flag reads as False.
            If curObj("ExceededNotification") Is Nothing Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("ExceededNotification"), Boolean)
            End If
        End Get
        Set(ByVal value As Boolean)
            curObj("ExceededNotification") = value
            If (isEmbedded = False) AndAlso (AutoCommitProp = True) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <Browsable(True)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        <Description("The identifier by which the CIM_Setting object is known.")> _
        Public ReadOnly Property SettingID() As String
        Get
            Return CType(curObj("SettingID"), String)
        End Get
    End Property

    <Browsable(False)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property IsStateNull() As Boolean
        Get
            If curObj("State") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        <TypeConverter(GetType(WMIValueTypeConverter))> _
        <Description("The State property indicates what the level of quota management set for this particular volume. Disabled indicates that Quota management is not enabled on this volume. Tracked indicates that Quota's are tracked but the limit value is not enforced and users may exceed their quota limit. Enforced indicates that Quota's are tracked and enforce on this volume.")> _
        Public Property State() As StateValues
        Get
            If curObj("State") Is Nothing Then
                ' Null reads as Disabled. Convert.ToInt64 accepts whatever integer type WMI boxes
                ' before the cast to the enum; for example, a stored 2 becomes Enforced.
                Return CType(Convert.ToInt64(0), StateValues)
            Else
                Return CType(Convert.ToInt64(curObj("State")), StateValues)
            End If
        End Get
        Set(ByVal value As StateValues)
            ' Commits like the other setters: local store first, then Put only for live objects
            ' with AutoCommit on.
            curObj("State") = value
            If (isEmbedded = False) AndAlso (AutoCommitProp = True) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <Browsable(True)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        <Description("The VolumePath property indicates the name of the volume that disk quotas are on. It can be volume name, volume path (ex D:\) or it can be the unique volume name like \\?Volume{GUID}\.")> _
        Public ReadOnly Property VolumePath() As String
        Get
            Return CType(curObj("VolumePath"), String)
        End Get
    End Property

    <Browsable(False)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property IsWarningExceededNotificationNull() As Boolean
        Get
            If curObj("WarningExceededNotification") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        <TypeConverter(GetType(WMIValueTypeConverter))> _
        <Description("The WarningExceedNotification property indicates whether or not events will be written to the event log when warnings are exceeded.")> _
        Public Property WarningExceededNotification() As Boolean
        Get
            ' A null flag reads as False, the same as an explicit False;
            ' IsWarningExceededNotificationNull separates the two.
            If curObj("WarningExceededNotification") Is Nothing Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("WarningExceededNotification"), Boolean)
            End If
        End Get
        Set(ByVal value As Boolean)
            curObj("WarningExceededNotification") = value
            If (isEmbedded = False) AndAlso (AutoCommitProp = True) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    ''' <summary>
    ''' OrElse short-circuits, so a ManagementObject is created and inspected only when the path
    ''' names no class or a different one, such as a derived class. Reading that object's properties
    ''' binds it to WMI, so this branch can contact the server and fail there.
    ''' </summary>
    Private Function CheckIfProperClass( _
                    ByVal mgmtScope As ManagementScope, _
                    ByVal path As ManagementPath, _
                    ByVal OptionsParam As ObjectGetOptions) _
                    As Boolean
        If ((Not path Is Nothing) AndAlso _
            (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) _
            OrElse (CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam)) = True) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True on a direct __CLASS match or when any entry of __DERIVATION, the instance's
    ''' ancestor class list, matches. For example, an instance of a class derived from
    ''' Win32_QuotaSetting passes through the loop.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not theObj Is Nothing) AndAlso _
            (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Dim parents As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (Not parents Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                While count < parents.Length
                    If String.Compare(CType(parents.GetValue(count), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0 Then
                        Return True
                    End If
                    count = count + 1
                End While
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' The ShouldSerialize and Reset pairs follow the component model's naming convention, so
    ''' property descriptors find them by name. A False result here is what makes
    ''' WMIValueTypeConverter show NOT_INITIALIZED for a null DefaultLimit.
    ''' </summary>
    Private Function ShouldSerializeDefaultLimit() As Boolean
        If (IsDefaultLimitNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Sub ResetDefaultLimit()
        ' Setting Nothing makes the WMI property null, so afterwards IsDefaultLimitNull is True
        ' and the getter returns 0.
        curObj("DefaultLimit") = Nothing
        If (isEmbedded = False) AndAlso (AutoCommitProp = True) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Function ShouldSerializeDefaultWarningLimit() As Boolean
        If (IsDefaultWarningLimitNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Sub ResetDefaultWarningLimit()
        ' Clears the value to null and commits under the same rule as the setter.
        curObj("DefaultWarningLimit") = Nothing
        If (isEmbedded = False) AndAlso (AutoCommitProp = True) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Function ShouldSerializeExceededNotification() As Boolean
        If (IsExceededNotificationNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Sub ResetExceededNotification()
        ' After this, ExceededNotification reads as False and ShouldSerializeExceededNotification
        ' returns False.
        curObj("ExceededNotification") = Nothing
        If (isEmbedded = False) AndAlso (AutoCommitProp = True) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Function ShouldSerializeState() As Boolean
        If (IsStateNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Sub ResetState()
        ' A null State reads back as Disabled through the getter.
        curObj("State") = Nothing
        If (isEmbedded = False) AndAlso (AutoCommitProp = True) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Function ShouldSerializeWarningExceededNotification() As Boolean
        If (IsWarningExceededNotificationNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Sub ResetWarningExceededNotification()
        ' Commits only for live objects with AutoCommit on, like every other Reset method.
        curObj("WarningExceededNotification") = Nothing
        If (isEmbedded = False) AndAlso (AutoCommitProp = True) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    <Browsable(True)> _
    Public Sub CommitObject()
        ' Needed to save changes made while AutoCommit was False; it does nothing for embedded
        ' wrappers.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' keyVolumePath must not be Nothing, because Replace is called on it. A value with a
    ''' backslash, such as D:\, is escaped to D:\\ inside the quotes.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyVolumePath As String) As String
        Dim strPath As String = "root\CimV2:Win32_QuotaSetting"
        ' keyVolumePath is inserted between double quotes, with backslashes and quotes escaped.
        ' For example, D: becomes root\CimV2:Win32_QuotaSetting.VolumePath="D:".
        strPath = String.Concat(strPath, String.Concat(".VolumePath=", String.Concat("""", String.Concat(keyVolumePath.Replace("\", "\\").Replace("""", "\"""), """"))))
        Return strPath
    End Function

    '''<summary>
    '''Enumerates all the instances of the current class
    '''</summary>
    Public Shared Function GetInstances() As QuotaSettingCollection
        ' Every overload funnels into one of two workers: the scope-plus-options one enumerates
        ' class instances directly, and the scope-condition-properties one runs a SelectQuery.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    '''<summary>
    '''Enumerates all the instances of the current class based on the condition
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String) As QuotaSettingCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    '''<summary>
    '''Enumerates all the instances of the current class based on the condition and sets the required properties
    '''</summary>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As QuotaSettingCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '''<summary>
    '''Enumerates all the instances of the current class based on the condition and sets the required properties
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As QuotaSettingCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    '''<summary>
    '''Enumerates all the instances of the current class based on the parameters
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As QuotaSettingCollection
        ' Scope is resolved in order: the explicit argument, then StaticScope, then a new scope on
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath()
        pathObj.ClassName = "Win32_QuotaSetting"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Default options set EnsureLocatable so returned objects carry paths usable by Put and
        ' Delete. Options passed in by the caller are used exactly as given.
        If enumOptions Is Nothing Then
            enumOptions = New EnumerationOptions()
            enumOptions.EnsureLocatable = True
        End If
        Return New QuotaSettingCollection(clsObject.GetInstances(enumOptions))
    End Function

    '''<summary>
    '''Enumerates all the instances of the current class based on the condition
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As QuotaSettingCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    '''<summary>
    '''Enumerates all the instances of the current class based on the condition and sets the required properties
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As QuotaSettingCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    '''<summary>
    '''Enumerates all the instances of the current class based on the condition and sets the required properties
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As QuotaSettingCollection
        ' Same scope resolution order as the enumeration worker.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' The condition becomes the WHERE clause and selectedProperties limits the selected
        ' columns; Nothing for either leaves that part of the query unrestricted.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_QuotaSetting", condition, selectedProperties))
        ' Options are always built here, because no overload of this worker accepts enumeration
        ' options from the caller.
        Dim enumOptions As New EnumerationOptions()
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New QuotaSettingCollection(ObjectSearcher.Get)
    End Function

    <Browsable(True)> _
    Public Shared Function CreateInstance() As QuotaSetting
        Dim mgmtScope As ManagementScope = Nothing
        ' Uses StaticScope when set, otherwise a new scope on root\CimV2; no scope argument is
        ' accepted.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The instance exists only in memory until a setter commits it or CommitObject is called.
        ' Because CreateInstance returns a ManagementObject, the live constructor is chosen and
        ' isEmbedded stays False.
        Return New QuotaSetting(tmpMgmtClass.CreateInstance)
    End Function

    <Browsable(True)> _
    Public Sub Delete()
        ' Removes the WMI instance that the bound object's path identifies.
        PrivateLateBoundObject.Delete()
    End Sub

    ''' <summary>
    ''' Holds the raw query results and creates QuotaSetting wrappers only when items are copied or
    ''' enumerated.
    ''' </summary>
    Public Class QuotaSettingCollection
        Implements ICollection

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

        ''' <summary>
        ''' Returns the wrapper itself, not the inner collection's sync root.
        ''' </summary>
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Raw ManagementObjects are copied first and each copied slot is then replaced with a
            ' wrapper. The array must accept both types, so an Object() array is needed.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            ' Covers exactly the slots just filled; for example, index 2 with 3 results replaces
            ' slots 2, 3 and 4.
            For i = index To index + ObjectCollection.Count - 1 Step 1
                array.SetValue(New QuotaSetting(CType(array.GetValue(i), ManagementObject)), i)
            Next i
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Wraps the inner enumerator, so iteration order and Reset behaviour come from
            ' ManagementObjectCollection.
            Return (New QuotaSettingEnumerator(ObjectCollection.GetEnumerator))
        End Function

        Public Class QuotaSettingEnumerator
            Implements IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator


            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Builds a new wrapper on each read, so two reads of Current return different
                    ' QuotaSetting objects over the same ManagementObject. Each read reruns the
                    ' class check and throws ArgumentException on a mismatch.
                    Return New QuotaSetting(CType(ObjectEnumerator.Current, ManagementObject))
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
    ''' Takes the property's type in its constructor and forwards everything to that type's standard
    ''' converter; only ConvertTo behaves differently.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As Type)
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

        Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' With a context, a property whose ShouldSerializeValue is False returns the string
            ' NOT_INITIALIZED, whatever destinationType is. For example, a null DefaultLimit shows
            ' that text instead of 0.
            If Not (context Is Nothing) AndAlso _
                Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
                Return "NOT_INITIALIZED"
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' The ExpandableObjectConverter lets a property grid expand this object. Each getter reads the
    ''' bound object on every call, so values always reflect its current state.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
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
        Public ReadOnly Property SUPERCLASS() As String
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
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Casts the __DERIVATION array to String(), listing the instance's ancestor class
                ' names.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SERVER() As String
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
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Backs the State property, whose getter maps a null value to Disabled.
    ''' </summary>
    Public Enum StateValues As Long
        Disabled = 0
        Tracked = 1
        Enforced = 2
    End Enum
End Class
