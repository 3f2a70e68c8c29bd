' Wraps one WMI Win32_ComputerSystem object from the root\CimV2 namespace as a typed component
' whose properties read and write the underlying management object by property name. Every
' property access goes through curObj, which points either at a bound ManagementObject, created
' from a scope and path or handed in, or at an embedded ManagementBaseObject that has no bound
' counterpart and is never saved. Setters change curObj and, while AutoCommit is True on a bound
' object, call Put at once; otherwise changes wait for CommitObject. The shared GetInstances and
' CreateInstance pick a scope, in the order argument, then StaticScope, then a new root\CimV2
' scope, and wrap their results through the nested collection and enumerator, which build a
' ComputerSystem per element. ToDateTime and ToDmtfDateTime convert between DMTF date strings and
' DateTime, while the nested converter and the ShouldSerialize helpers decide how null values
' appear in a property grid.
Imports System.ComponentModel
Imports System.Management

''' <summary>
''' Inheriting Component lets the wrapper sit on a designer surface. The Browsable attributes below
''' decide which members a property grid lists, and DesignerSerializationVisibility.Hidden keeps the
''' WMI-backed values out of designer-generated code.
''' </summary>
Public Class ComputerSystem
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Gives the double-underscore system properties of the same object that curObj points to. It
    ''' is assigned only in the constructors and never replaced, so it follows later changes made to
    ''' that object, such as a new Path.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' The bound object used for Put, Delete, Scope, Path and the WMI method calls. It stays
    ''' Nothing for an instance built from an embedded ManagementBaseObject, which is why most
    ''' members that use it check isEmbedded first.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    ''' <summary>
    ''' Starts as True, so each setter and Reset helper saves to WMI as soon as it runs. Setting
    ''' AutoCommit to False lets several changes collect in memory and go out together in one
    ''' CommitObject call.
    ''' </summary>
    Private AutoCommitProp As Boolean = True
    ''' <summary>
    ''' Holds the object passed to the ManagementBaseObject constructor; it is assigned only there,
    ''' together with isEmbedded and curObj.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' The single object that every property getter, setter and Reset helper indexes by WMI
    ''' property name. For bound instances it is the same reference as PrivateLateBoundObject, and
    ''' for embedded ones the same reference as embeddedObj, so reads always see the latest
    ''' in-memory value.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' Becomes True only in the ManagementBaseObject constructor. In that mode Scope and Path read
    ''' as Nothing and ignore writes, setters change only the in-memory object, CommitObject does
    ''' nothing, and the WMI method wrappers return 0 without calling anything.
    ''' </summary>
    Private isEmbedded As Boolean = False
    ''' <summary>
    ''' Shared defaults used to build scopes, class paths and key paths. OriginatingNamespace and
    ''' ConstructPath repeat the same text as literals, so a change here has to be made there as
    ''' well to stay consistent.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    Private Shared CreatedClassName As String = "Win32_ComputerSystem"
    ''' <summary>
    ''' Shared by all instances in the process: GetInstances and CreateInstance fall back to it when
    ''' given no scope, and a new root\CimV2 scope is built only while it is Nothing. Constructors
    ''' never read it; they pass their scope argument straight to ManagementObject.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    ''' <summary>
    ''' Passes Nothing for scope, path and options, so the class check in the main constructor is
    ''' skipped entirely and the object starts without any instance path.
    ''' </summary>
    Public Sub New()
        Me.New(Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Builds the key path from a Name value through ConstructPath; a Nothing keyName fails inside
    ''' ConstructPath, in String.Replace, before any WMI call is made. The scope stays Nothing here,
    ''' so StaticScope is not applied.
    ''' </summary>
    Public Sub New(ByVal keyName As String)
        Me.New(Nothing, New System.Management.ManagementPath(ConstructPath(keyName)), Nothing)
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyName As String)
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyName)), Nothing)
    End Sub

    ''' <summary>
    ''' This and the neighbouring overloads only fill the missing scope or options with Nothing and
    ''' defer to the three-argument constructor, which does all validation and binding.
    ''' </summary>
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub

    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub

    ''' <summary>
    ''' Validates before binding: a path whose class name differs from the expected one is accepted
    ''' only if the object it names is of that class or derives from it; otherwise ArgumentException
    ''' is thrown and no fields are set, leaving nothing half built.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        ' A Nothing path skips validation, which is how the parameterless constructor produces an
        ' object with no path.
        If ((path Is Nothing) = False) Then
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If
        ' PrivateLateBoundObject, the system-properties view and curObj all end up referring to
        ' this one ManagementObject, so reads and writes through any of them act on the same data.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Takes an existing bound object, such as one from a query or from CreateInstance. Its
    ''' __CLASS, or one entry of its __DERIVATION, must name the expected class, compared without
    ''' regard to case, or ArgumentException is thrown and the wrapper is not built.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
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
    ''' Chosen by overload resolution only when the argument's static type is ManagementBaseObject,
    ''' since a ManagementObject argument binds to the more specific overload above. The result is
    ''' embedded: setters and CommitObject never save it, and the WMI method wrappers return 0
    ''' without invoking anything.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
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

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns a fixed literal rather than reading the object, so it reports root\CimV2
            ' even when the wrapper was bound in another namespace through its scope or path.
            Return "root\CimV2"
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' During constructor validation curObj has not been set yet, so CheckIfProperClass
            ' compares against this default class name, Win32_ComputerSystem.
            Dim strRet As String = CreatedClassName
            If ( _
                       (curObj Is Nothing) = False) Then
                If ( _
                                      (curObj.ClassPath Is Nothing) = False) Then
                    ' Reading __CLASS means a subclass instance reports its own class name. Once
                    ' bound, later class checks, such as the one in the Path setter, compare
                    ' against this value rather than against Win32_ComputerSystem.
                    strRet = CStr(curObj("__CLASS"))
                    ' An absent or empty __CLASS, for example on an object whose class is not yet
                    ' known, falls back to the default name so callers never receive Nothing or an
                    ' empty string.
                    If ( _
                                                    (strRet Is Nothing) _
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
            Return PrivateSystemProperties
        End Get
    End Property

    ''' <summary>
    ''' Returns curObj itself, letting callers reach properties the typed members do not cover.
    ''' Changes made directly through it are saved only by a later Put, such as a setter running
    ''' with AutoCommit on or CommitObject.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' For a bound object this reads and writes the ManagementObject's own scope. For an
            ' embedded one the getter returns Nothing and the setter silently does nothing,
            ' without raising an error.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Affects only the setters and Reset helpers. Delete and the WMI method wrappers act
    ''' immediately whatever this is set to, and CommitObject always saves a bound object.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    ''' <summary>
    ''' Path carries no Hidden serialization attribute, so unlike the WMI-backed properties it is
    ''' visible to designer serialization as well as to the property grid.
    ''' </summary>
    <Browsable(True)> _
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
                ' The check runs before assignment, so a rejected path throws ArgumentException
                ' and leaves the current binding in place. It passes neither a scope nor options,
                ' so any WMI lookup it needs does not use this object's Scope.
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            statMgmtScope = value
        End Set
    End Property

    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((path Is Nothing) = False) Then
            ' The cheap test comes first: when the path's class name matches ManagementClassName,
            ' ignoring case under the invariant culture, the path is accepted without touching
            ' WMI. For example a path with class win32_computersystem passes at this point.
            If (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                Return True
            End If
        End If
        ' Otherwise a temporary ManagementObject is built for the same scope, path and options,
        ' and its __CLASS and __DERIVATION decide, so a path naming a derived class can still be
        ' accepted after WMI is consulted.
        Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
    End Function

    ' Helper methods used for class validation
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' Matches when __CLASS equals ManagementClassName, again case-insensitive under the
        ' invariant culture, so the comparison does not change with the current thread's culture.
        If ((theObj Is Nothing) = False) AndAlso (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            ' __DERIVATION lists the ancestor classes, so an instance of a class derived from the
            ' target passes as soon as any entry matches. An object whose derivation array is
            ' absent falls through and returns False.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If ((parentClasses Is Nothing) = False) Then
                Dim count As Integer = 0
                For count = 0 To parentClasses.Length - 1
                    If (String.Compare(CStr(parentClasses.GetValue(count)), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                Next
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Each Is...Null property reports whether WMI holds null for a value; they exist because the
    ''' matching typed getters turn null into 0, False or MinValue. They are hidden from the
    ''' property grid and feed the ShouldSerialize helpers further down.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsAdminPasswordStatusNull() As Boolean
        Get
            If (curObj("AdminPasswordStatus") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null value reads as 0, which is Disabled, exactly like a genuine Disabled, so
    ''' IsAdminPasswordStatusNull is needed to tell them apart. Convert.ToInt32 accepts any numeric
    ''' WMI type, and a number with no enum member passes through unchanged as a bare value.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The AdminPasswordStatus property identifies the system-wide hardware security settings for Administrator Password Status."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property AdminPasswordStatus() As AdminPasswordStatusValues
        Get
            If (curObj("AdminPasswordStatus") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0), AdminPasswordStatusValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("AdminPasswordStatus")), AdminPasswordStatusValues)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsAutomaticResetBootOptionNull() As Boolean
        Get
            If (curObj("AutomaticResetBootOption") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The AutomaticResetBootOption property determines whether the automatic reset boot option is enabled, i.e. whether the machine will try to reboot after a system failure." & vbLf & "Values: TRUE or FALSE. If TRUE, the automatic reset boot option is enabled."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public Property AutomaticResetBootOption() As Boolean
        Get
            ' Null reads as False. CType from Object converts the boxed WMI value through Visual
            ' Basic's runtime conversion rather than requiring an exact Boolean box.
            If (curObj("AutomaticResetBootOption") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("AutomaticResetBootOption"), System.Boolean)
            End If
        End Get
        Set(ByVal value As Boolean)
            ' Writes into curObj first and saves only for a bound object with AutoCommit on. If
            ' Put throws, the new value stays in curObj, so the in-memory object and WMI differ
            ' until a later Put succeeds.
            curObj("AutomaticResetBootOption") = value
            If ((isEmbedded = False) _
                            AndAlso (AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsAutomaticResetCapabilityNull() As Boolean
        Get
            If (curObj("AutomaticResetCapability") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read-only Boolean getters like this one return False both for a real False and for null; the
    ''' paired Is...Null property is the only way to separate the two cases.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The AutomaticResetCapability property determines whether the auto reboot feature is available with this machine. This capability is available on Windows NT but not on Windows 95." & vbLf & "Values: TRUE or FALSE. If TRUE, the automatic reset is enabled."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property AutomaticResetCapability() As Boolean
        Get
            If (curObj("AutomaticResetCapability") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("AutomaticResetCapability"), System.Boolean)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsBootOptionOnLimitNull() As Boolean
        Get
            If (curObj("BootOptionOnLimit") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("Boot Option on Limit. Identifies the system action to be taken when the Reset Limit is reached."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property BootOptionOnLimit() As BootOptionOnLimitValues
        Get
            ' A null value reads as 0, which BootOptionOnLimitValues names Reserved, so Reserved
            ' is returned both for that value and for a missing one.
            If (curObj("BootOptionOnLimit") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0), BootOptionOnLimitValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("BootOptionOnLimit")), BootOptionOnLimitValues)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsBootOptionOnWatchDogNull() As Boolean
        Get
            If (curObj("BootOptionOnWatchDog") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The BootOptionOnWatchDog Property indicates the type of re-boot action to be taken after the time on the watchdog timer has elapsed."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property BootOptionOnWatchDog() As BootOptionOnWatchDogValues
        Get
            ' Same rule as BootOptionOnLimit: null becomes 0, the Reserved member, and any integer
            ' without a member is returned unchanged.
            If (curObj("BootOptionOnWatchDog") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0), BootOptionOnWatchDogValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("BootOptionOnWatchDog")), BootOptionOnWatchDogValues)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsBootROMSupportedNull() As Boolean
        Get
            If (curObj("BootROMSupported") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The BootROMSupported property determines whether a boot ROM is supported." & vbLf & "Values are TRUE or FALSE. If BootROMSupported equals TRUE, then a boot ROM is supported."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property BootROMSupported() As Boolean
        Get
            If (curObj("BootROMSupported") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("BootROMSupported"), System.Boolean)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The BootupState property specifies how the system was started. Fail-safe boot (also called SafeBoot) bypasses the user's startup files. " & vbLf & "Constraints: Must have a value.")> _
    Public ReadOnly Property BootupState() As String
        Get
            ' String getters return Nothing when the WMI value is null, with no default
            ' substituted, so callers must check for Nothing themselves; there is no Is...Null
            ' partner for strings.
            Return CType(curObj("BootupState"), System.String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The Caption property is a short textual description (one-line string) of the object.")> _
    Public ReadOnly Property Caption() As String
        Get
            Return CType(curObj("Caption"), System.String)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsChassisBootupStateNull() As Boolean
        Get
            If (curObj("ChassisBootupState") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The ChassisBootupState property indicates the enclosure's bootup state."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property ChassisBootupState() As ChassisBootupStateValues
        Get
            ' Here 0 is not a real state: the enum assigns it to INVALID_ENUM_VALUE, so a null
            ' ChassisBootupState reads as that member rather than as Other or Unknown.
            If (curObj("ChassisBootupState") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0), ChassisBootupStateValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("ChassisBootupState")), ChassisBootupStateValues)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The CreationClassName property indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified.")> _
    Public ReadOnly Property CreationClassName() As String
        Get
            ' CreationClassName is read like any other string property and plays no part in the
            ' class checks, which use __CLASS and __DERIVATION instead.
            Return CType(curObj("CreationClassName"), System.String)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsCurrentTimeZoneNull() As Boolean
        Get
            If (curObj("CurrentTimeZone") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The CurrentTimeZone property  indicates the amount of time the unitary computer system is offset from Coordinated Universal Time."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public Property CurrentTimeZone() As Short
        Get
            ' CType converts the boxed value to Int16. Null reads as 0, which is also a valid
            ' offset from UTC, so IsCurrentTimeZoneNull is the only way to tell a missing value
            ' from zero.
            If (curObj("CurrentTimeZone") Is Nothing) Then
                Return System.Convert.ToInt16(0)
            Else
                Return CType(curObj("CurrentTimeZone"), System.Int16)
            End If
        End Get
        Set(ByVal value As Short)
            ' The Short is stored into curObj as given; as with every setter here, the change is
            ' in memory first and reaches WMI only through Put.
            curObj("CurrentTimeZone") = value
            If ((isEmbedded = False) _
                            AndAlso (AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDaylightInEffectNull() As Boolean
        Get
            If (curObj("DaylightInEffect") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The DaylightInEffect property specifies if the daylight savings is in effect. " & vbLf & "Values: TRUE or FALSE.  If TRUE, daylight savings is presently being observed.  In most cases this means that the current time is one hour earlier than the standard time."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property DaylightInEffect() As Boolean
        Get
            ' Null reads as False, so an unknown daylight-saving status looks the same as one that
            ' is not in effect.
            If (curObj("DaylightInEffect") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("DaylightInEffect"), System.Boolean)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The Description property provides a textual description of the object. ")> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"), System.String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The Domain property indicates the name of the domain to which the computer belongs.")> _
    Public ReadOnly Property Domain() As String
        Get
            ' Read straight from curObj as a string; a machine in a workgroup still reports
            ' whatever text WMI stores here, and PartOfDomain says which kind of group it is.
            Return CType(curObj("Domain"), System.String)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDomainRoleNull() As Boolean
        Get
            If (curObj("DomainRole") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The DomainRole property indicates the role this computer plays within its assigned domain-workgroup. The domain-workgroup is a collection of computers on the same network.  For example, the DomainRole property may show this computer is a ""Member Workstation"" (value of [1])."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property DomainRole() As DomainRoleValues
        Get
            ' A null value reads as 0, which the enum names Standalone_Workstation, so an unknown
            ' role cannot be told from a standalone workstation without IsDomainRoleNull.
            If (curObj("DomainRole") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0), DomainRoleValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("DomainRole")), DomainRoleValues)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsEnableDaylightSavingsTimeNull() As Boolean
        Get
            If (curObj("EnableDaylightSavingsTime") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The EnableDaylightSavingsTime property indicates whether Daylight Savings Time is recognized on this machine.  FALSE - time does not move an hour ahead or behind in the year.  NULL - the status of DST is unknown on this system"), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public Property EnableDaylightSavingsTime() As Boolean
        Get
            If (curObj("EnableDaylightSavingsTime") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("EnableDaylightSavingsTime"), System.Boolean)
            End If
        End Get
        Set(ByVal value As Boolean)
            ' Writing False and calling ResetEnableDaylightSavingsTime differ: the first stores
            ' False, the second stores null. Both then read back as False, and only
            ' IsEnableDaylightSavingsTimeNull shows which one happened.
            curObj("EnableDaylightSavingsTime") = value
            If ((isEmbedded = False) _
                            AndAlso (AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsFrontPanelResetStatusNull() As Boolean
        Get
            If (curObj("FrontPanelResetStatus") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The FrontPanelResetStatus property identifies the hardware security settings for the reset button on the machine."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property FrontPanelResetStatus() As FrontPanelResetStatusValues
        Get
            ' Same null-to-0 rule as the other password and reset status getters: a missing value
            ' reads as Disabled.
            If (curObj("FrontPanelResetStatus") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0), FrontPanelResetStatusValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("FrontPanelResetStatus")), FrontPanelResetStatusValues)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInfraredSupportedNull() As Boolean
        Get
            If (curObj("InfraredSupported") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The InfraredSupported property determines whether an infrared (IR) port exists on the computer system." & vbLf & "Values are TRUE or FALSE. If InfraredSupported equals TRUE, then an IR port exists."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property InfraredSupported() As Boolean
        Get
            ' Null reads as False, the same as a machine reporting no infrared port.
            If (curObj("InfraredSupported") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("InfraredSupported"), System.Boolean)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("This object contains the data needed to find either the initial load device (its key) or the boot service to request the operating system to start up. In addition, the load parameters (ie, a pathname and parameters) may also be specified.")> _
    Public ReadOnly Property InitialLoadInfo() As String()
        Get
            ' Array getters cast the WMI value straight to String(); a null gives Nothing rather
            ' than an empty array, so callers should test for Nothing before reading Length.
            Return CType(curObj("InitialLoadInfo"), String())
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (curObj("InstallDate") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property InstallDate() As System.DateTime
        Get
            ' Null reads as DateTime.MinValue. A present value goes through ToDateTime, which
            ' shifts it into the local zone and throws ArgumentOutOfRangeException for a malformed
            ' string, so reading this property can throw.
            If (Not (curObj("InstallDate")) Is Nothing) Then
                Return ToDateTime(CType(curObj("InstallDate"), System.String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property

    ' Converts a given datetime in DMTF format to a DateTime value.
    Public Overloads Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' Each component starts from DateTime.MinValue, that is year 1, month 1, day 1, 00:00:00,
        ' so a field written as asterisks keeps that default; for example a year of **** yields
        ' year 1 with the other fields parsed normally.
        Dim initializer As DateTime = DateTime.MinValue
        Dim year As Integer = initializer.Year
        initializer = DateTime.MinValue
        Dim month As Integer = initializer.Month
        initializer = DateTime.MinValue
        Dim day As Integer = initializer.Day
        initializer = DateTime.MinValue
        Dim hour As Integer = initializer.Hour
        initializer = DateTime.MinValue
        Dim minute As Integer = initializer.Minute
        initializer = DateTime.MinValue
        Dim second As Integer = initializer.Second
        Dim millisec As Long = 0
        Dim tempString As String = dmtfDate
        Dim returnValue As DateTime = DateTime.MinValue
        Dim fieldText As String = String.Empty
        Dim UTCOffset As Integer = 0
        Dim OffsetMins As Long = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' Nothing, an empty string and any length other than 25 each throw
        ' ArgumentOutOfRangeException with no message before any field is parsed.
        If (tempString Is Nothing) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (tempString.Length = 0) Then
            Throw New ArgumentOutOfRangeException
        End If
        ' The 25 characters are 14 digits for year through second, a dot, six digits of
        ' microseconds, a sign and three digits of offset minutes, which is exactly the length
        ' ToDmtfDateTime writes.
        If (tempString.Length <> 25) Then
            Throw New ArgumentOutOfRangeException
        End If
        Try
            ' Fields are cut by fixed character position: 0-3 year, 4-5 month, 6-7 day, 8-9 hour,
            ' 10-11 minute and 12-13 second. The dot at position 14 is never read, so any
            ' character there is accepted.
            fieldText = tempString.Substring(0, 4)
            If (fieldText <> "****") Then
                year = Int32.Parse(fieldText)
            End If
            fieldText = tempString.Substring(4, 2)
            If (fieldText <> "**") Then
                month = Int32.Parse(fieldText)
            End If
            fieldText = tempString.Substring(6, 2)
            If (fieldText <> "**") Then
                day = Int32.Parse(fieldText)
            End If
            fieldText = tempString.Substring(8, 2)
            If (fieldText <> "**") Then
                hour = Int32.Parse(fieldText)
            End If
            fieldText = tempString.Substring(10, 2)
            If (fieldText <> "**") Then
                minute = Int32.Parse(fieldText)
            End If
            fieldText = tempString.Substring(12, 2)
            If (fieldText <> "**") Then
                second = Int32.Parse(fieldText)
            End If
            fieldText = tempString.Substring(15, 6)
            If (fieldText <> "******") Then
                ' The six digits are microseconds; multiplying by TicksPerMillisecond / 1000,
                ' which is 10, turns them into ticks, so the value held is a tick count. For
                ' example 123456 gives 1,234,560 ticks, or 123.456 ms, added after the DateTime is
                ' built.
                millisec = CLng(Int64.Parse(fieldText) * (System.TimeSpan.TicksPerMillisecond / 1000))
            End If
            ' Int32.Parse accepts a leading minus sign, for example -1 in a two-character field,
            ' so these checks turn a negative component into ArgumentOutOfRangeException rather
            ' than letting it reach the DateTime constructor.
            If ((((((year < 0) _
                            OrElse (month < 0)) _
                            OrElse (day < 0)) _
                            OrElse (hour < 0)) _
                            OrElse (minute < 0)) _
                            OrElse (minute < 0)) Then
                Throw New ArgumentOutOfRangeException
            End If
            If ((((((millisec < 0) _
                            OrElse (second < 0)) _
                            OrElse (year < 0)) _
                            OrElse (month < 0)) _
                            OrElse (day < 0)) _
                            OrElse (hour < 0)) Then
                Throw New ArgumentOutOfRangeException
            End If
            If (minute < 0) Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch e As Exception
            Throw New ArgumentOutOfRangeException
        End Try
        ' Range errors such as month 13, or day 31 in a 30-day month, are not caught above; the
        ' DateTime constructor raises its own ArgumentOutOfRangeException here. The seconds
        ' argument stops at whole seconds, and the fraction is added next as ticks.
        returnValue = New DateTime(year, month, day, hour, minute, second, 0)
        returnValue = returnValue.AddTicks(millisec)
        ' The local offset is taken for the parsed wall-clock value itself, so the daylight-saving
        ' rule in force at that date applies rather than the one in force when the code runs.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(returnValue)
        ' 600,000,000 ticks make one minute, so OffsetMins is the local offset in minutes. For
        ' example, a local offset of one hour gives 60.
        OffsetMins = CType((tickOffset.Ticks / System.TimeSpan.TicksPerMinute), Long)
        ' An offset of *** means the zone is unspecified, and the value is returned as parsed with
        ' no shift. Otherwise the sign character is included so Int32.Parse yields a signed minute
        ' count; for example +060 gives 60 and -300 gives -300.
        fieldText = tempString.Substring(22, 3)
        If (fieldText <> "***") Then
            fieldText = tempString.Substring(21, 4)
            Try
                UTCOffset = Int32.Parse(fieldText)
            Catch e As Exception
                Throw New ArgumentOutOfRangeException
            End Try
            ' Moves the time from the string's offset to the local one. With a string offset
            ' of +060 and a local offset of +120, OffsetToBeAdjusted is 60 and one hour is added. A string
            ' written in the local zone gives 0 and leaves the value unchanged.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            returnValue = returnValue.AddMinutes(OffsetToBeAdjusted)
        End If
        ' The result has DateTimeKind.Unspecified, since it is built from components and then only
        ' shifted by AddTicks and AddMinutes, even though its value is in local time.
        Return returnValue
    End Function

    ''' <summary>
    ''' Produces the 25-character form that ToDateTime reads: year to second as 14 digits, a dot,
    ''' six microsecond digits, and a signed three-digit offset in minutes from the current time
    ''' zone for that value.
    ''' </summary>
    Public Overloads Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim utcString As String = "+000"
        ' The offset is looked up for this particular date, so two dates in the same zone can be
        ' written with different offsets when daylight saving applies to only one of them.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CType((tickOffset.Ticks / System.TimeSpan.TicksPerMinute), Long)
        ' Three digits hold at most 999 minutes. A larger offset cannot be written, so the date is
        ' converted to UTC and the initial +000 is kept.
        If (System.Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
        Else
            If (tickOffset.Ticks >= 0) Then
                ' A non-negative offset is written as minutes padded to three digits; for example
                ' an offset of one hour gives 60, written +060, and a zero offset gives +000.
                utcString = ("+" + CType((tickOffset.Ticks / System.TimeSpan.TicksPerMinute), String).PadLeft(3, "0"c))
            Else
                Dim strTemp As String = OffsetMins.ToString
                ' For a negative offset the minus sign from ToString is dropped and re-added after
                ' padding, so -300 stays -300 and -30 becomes -030 rather than a field whose width
                ' already includes the sign.
                utcString = ("-" + strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c))
            End If
        End If
        ' Each component is zero-padded to a fixed width so that the positions match the ones
        ' ToDateTime cuts; for example a year 999 becomes 0999 and month 3 becomes 03.
        Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, "0"c)
        dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ".")
        Dim dtTemp As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' dtTemp is the same value truncated to whole seconds. The tick difference times 1000,
        ' divided by TicksPerMillisecond (10,000), is the sub-second part in microseconds; for
        ' example 1,234,567 ticks gives 123456, and integer division drops the last tick.
        Dim microsec As Long = ((([date].Ticks - dtTemp.Ticks) * 1000) \ System.TimeSpan.TicksPerMillisecond)
        Dim strMicrosec As String = microsec.ToString
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        ' Padding restores leading zeros, so 5 microseconds is written 000005 and the string keeps
        ' its fixed 25-character length once the offset is appended.
        dmtfDateTime = (dmtfDateTime + strMicrosec.PadLeft(6, "0"c))
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsKeyboardPasswordStatusNull() As Boolean
        Get
            If (curObj("KeyboardPasswordStatus") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The KeyboardPasswordStatus property identifies the system-wide hardware security settings for Keyboard Password Status."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property KeyboardPasswordStatus() As KeyboardPasswordStatusValues
        Get
            ' Same mapping as AdminPasswordStatus: null reads as 0, Disabled, and only
            ' IsKeyboardPasswordStatusNull tells a missing value from a real one.
            If (curObj("KeyboardPasswordStatus") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0), KeyboardPasswordStatusValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("KeyboardPasswordStatus")), KeyboardPasswordStatusValues)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("This object contains the data identifying either the initial load device (its key) or the boot service that requested the last operating system load. In addition, the load parameters (ie, a pathname and parameters) may also be specified.")> _
    Public ReadOnly Property LastLoadInfo() As String
        Get
            ' Unlike InitialLoadInfo, which is read as a String array, this value is read as a
            ' single string, and null gives Nothing.
            Return CType(curObj("LastLoadInfo"), System.String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The Manufacturer property indicates the name of the computer manufacturer." & vbLf & "Example: Acme")> _
    Public ReadOnly Property Manufacturer() As String
        Get
            Return CType(curObj("Manufacturer"), System.String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The Model property indicates the product name of the computer given by the manufacturer.")> _
    Public ReadOnly Property Model() As String
        Get
            Return CType(curObj("Model"), System.String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.")> _
    Public ReadOnly Property Name() As String
        Get
            ' Name is the key that ConstructPath writes into the object path, so the keyName
            ' constructors look an instance up by this value.
            Return CType(curObj("Name"), System.String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The CIM_ComputerSystem object and its derivatives are Top Level Objects of CIM. They provide the scope for numerous components. Having unique CIM_System keys is required. A heuristic is defined to create the CIM_ComputerSystem name to attempt to always generate the same name, independent of discovery protocol. This prevents inventory and management problems where the same asset or entity is discovered multiple times, but can not be resolved to a single object. Use of the heuristic is optional, but recommended. " & vbLf & vbLf & " The NameFormat property identifies how the computer system name is generated, using a heuristic. The heuristic is outlined, in detail, in the CIM V2 Common Model specification. It assumes that the documented rules are traversed in order, to determine and assign a name. The NameFormat values list defines the precedence order for assigning the computer system name. Several rules do map to the same Value. " & vbLf & vbLf & " Note that the CIM_ComputerSystem Name calculated using the heuristic is the system's key value. Other names can be assigned and used for the CIM_ComputerSystem that better suit the business, using Aliases.")> _
    Public ReadOnly Property NameFormat() As String
        Get
            ' Read as plain text; nothing in this class interprets or checks the name format it
            ' reports.
            Return CType(curObj("NameFormat"), System.String)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsNetworkServerModeEnabledNull() As Boolean
        Get
            If (curObj("NetworkServerModeEnabled") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The NetworkServerModeEnabled property determines whether Network Server Mode is enabled." & vbLf & "Values: TRUE or FALSE.  If TRUE, Network Server Mode is enabled."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property NetworkServerModeEnabled() As Boolean
        Get
            ' Null reads as False, the same as a disabled mode; IsNetworkServerModeEnabledNull
            ' separates the two.
            If (curObj("NetworkServerModeEnabled") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("NetworkServerModeEnabled"), System.Boolean)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsNumberOfProcessorsNull() As Boolean
        Get
            If (curObj("NumberOfProcessors") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The NumberOfProcessors property indicates the number of processors currently available on the system. This is the number of processors whose status is ""enabled"" - versus simply the number of processors for the computer system. The former can be determined by enumerating the number of processor instances associated with the computer system object, using the Win32_ComputerSystemProcessor association."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property NumberOfProcessors() As UInt32
        Get
            If (curObj("NumberOfProcessors") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' DirectCast does no numeric conversion: it succeeds only if the boxed value is
                ' exactly a UInt32, unlike the CType used by the Int16 and Boolean getters. Null
                ' reads as 0.
                Return DirectCast(curObj("NumberOfProcessors"), System.UInt32)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The OEMLogoBitmap array holds the data for a bitmap created by the OEM.")> _
    Public ReadOnly Property OEMLogoBitmap() As Byte()
        Get
            ' Returns the raw byte array from WMI, or Nothing when it is absent; no decoding or
            ' copying is done here.
            Return CType(curObj("OEMLogoBitmap"), Byte())
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("This structure contains free form strings defined by the OEM. Examples of this are: Part Numbers for Reference Documents for the system, contact information for the manufacturer, etc.")> _
    Public ReadOnly Property OEMStringArray() As String()
        Get
            ' Free-form strings returned as WMI gives them, or Nothing when the property is null.
            Return CType(curObj("OEMStringArray"), String())
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPartOfDomainNull() As Boolean
        Get
            If (curObj("PartOfDomain") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The PartOfDomain property indicates whether the computer is part of a domain or workgroup.  If TRUE, the computer is part of a domain.  If FALSE, the computer is part of a workgroup.  If NULL, the computer is not part of a network group, or is unknown."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property PartOfDomain() As Boolean
        Get
            ' Null reads as False, the same as a workgroup member, so check IsPartOfDomainNull
            ' before relying on a False.
            If (curObj("PartOfDomain") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("PartOfDomain"), System.Boolean)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPauseAfterResetNull() As Boolean
        Get
            If (curObj("PauseAfterReset") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The PauseAfterReset property identifies the time delay before the reboot is initiated.  It is used after a system power cycle, system reset (local or remote), and automatic system reset.  A value of -1 indicates that the pause value is unknown"), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property PauseAfterReset() As Long
        Get
            If (curObj("PauseAfterReset") Is Nothing) Then
                Return System.Convert.ToInt64(0)
            Else
                ' CType converts the boxed value to Int64. Null reads as 0, which differs from the
                ' -1 the description reserves for an unknown pause, so a missing value and a zero
                ' delay look alike.
                Return CType(curObj("PauseAfterReset"), System.Int64)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("Indicates the specific power-related capabilities of a computer system and its associated running operating system. The values, 0=""Unknown"", 1=""Not Supported"", and 2=""Disabled"" are self-explanatory. The value, 3=""Enabled"" indicates that the power management features are currently enabled but the exact feature set is unknown or the information is unavailable. ""Power Saving Modes Entered Automatically"" (4) describes that a system can change its power state based on usage or other criteria. ""Power State Settable"" (5) indicates that the SetPowerState method is supported. ""Power Cycling Supported"" (6) indicates that the SetPowerState method can be invoked with the PowerState parameter set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indicates that the SetPowerState method can be invoked with the PowerState parameter set to 5 (""Power Cycle"") and the Time parameter set to a specific date and time, or interval, for power-on.")> _
    Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
        Get
            ' Builds a new enum array on every read by converting each element with
            ' Convert.ToInt32. A null property gives Nothing, and an empty WMI array gives a
            ' zero-length result, since an upper bound of -1 declares no elements. Changing the
            ' returned array never touches curObj.
            Dim arrPowerManagementCapabilities As System.Array = CType(curObj("PowerManagementCapabilities"), System.Array)
            If (arrPowerManagementCapabilities Is Nothing) Then
                Return Nothing
            End If
            Dim arrEnumPowerManagementCapabilities((arrPowerManagementCapabilities.Length) _
                        - (1)) As PowerManagementCapabilitiesValues
            Dim i As Integer = 0
            For i = 0 To arrPowerManagementCapabilities.Length - 1
                arrEnumPowerManagementCapabilities(i) = CType(System.Convert.ToInt32(arrPowerManagementCapabilities.GetValue(i)), PowerManagementCapabilitiesValues)
            Next
            Return arrEnumPowerManagementCapabilities
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
        Get
            If (curObj("PowerManagementSupported") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("Boolean indicating that the ComputerSystem, with its running OperatingSystem, supports power management. This boolean does not indicate that power management features are currently enabled, or if enabled, what features are supported. Refer to the PowerManagementCapabilities array for this information. If this boolean is false, the integer value 1 for the string, ""Not Supported"", should be the only entry in the PowerManagementCapabilities array."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property PowerManagementSupported() As Boolean
        Get
            If (curObj("PowerManagementSupported") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("PowerManagementSupported"), System.Boolean)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPowerOnPasswordStatusNull() As Boolean
        Get
            If (curObj("PowerOnPasswordStatus") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The PowerOnPasswordStatus property identifies the system-wide hardware security settings for Power On Password Status."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property PowerOnPasswordStatus() As PowerOnPasswordStatusValues
        Get
            ' Same null-to-Disabled rule as the other password status getters.
            If (curObj("PowerOnPasswordStatus") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0), PowerOnPasswordStatusValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("PowerOnPasswordStatus")), PowerOnPasswordStatusValues)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPowerStateNull() As Boolean
        Get
            If (curObj("PowerState") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("Indicates the current power state of the computer system and its associated operating system. Regarding the power saving states, these are defined as follows: Value 4 (Unknown) indicates that the system is known to be in a power save mode, but its exact status in this mode is unknown; 2 (Low Power Mode) indicates that the system is in a power save state but still functioning, and may exhibit degraded performance; 3 (Standby) describes that the system is not functioning but could be brought to full power 'quickly'; and value 7 (Warning) indicates that the computerSystem is in a warning state, though also in a power save mode."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property PowerState() As PowerStateValues
        Get
            ' Null reads as 0, which is Unknown and is also a value WMI can report, so
            ' IsPowerStateNull is needed to tell the two apart.
            If (curObj("PowerState") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0), PowerStateValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("PowerState")), PowerStateValues)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPowerSupplyStateNull() As Boolean
        Get
            If (curObj("PowerSupplyState") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The PowerSupplyState identifies the state of the enclosure's power supply (or supplies) when last booted."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property PowerSupplyState() As PowerSupplyStateValues
        Get
            ' Null reads as 0, which lands on INVALID_ENUM_VALUE rather than on any real supply
            ' state.
            If (curObj("PowerSupplyState") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0), PowerSupplyStateValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("PowerSupplyState")), PowerSupplyStateValues)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("A string that provides information on how the primary system owner can be reached (e.g. phone number, email address, ...).")> _
    Public ReadOnly Property PrimaryOwnerContact() As String
        Get
            Return CType(curObj("PrimaryOwnerContact"), System.String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The name of the primary system owner.")> _
    Public ReadOnly Property PrimaryOwnerName() As String
        Get
            Return CType(curObj("PrimaryOwnerName"), System.String)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsResetCapabilityNull() As Boolean
        Get
            If (curObj("ResetCapability") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("If enabled (value = 4), the unitary computer system can be reset via hardware (e.g. the power and reset buttons). If disabled (value = 3), hardware reset is not allowed. In addition to Enabled and Disabled, other values for the property are also defined - ""Not Implemented"" (5), ""Other"" (1) and ""Unknown"" (2)."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property ResetCapability() As ResetCapabilityValues
        Get
            ' Null reads as 0, INVALID_ENUM_VALUE, which is outside the 1 to 5 range the
            ' description lists.
            If (curObj("ResetCapability") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0), ResetCapabilityValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("ResetCapability")), ResetCapabilityValues)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsResetCountNull() As Boolean
        Get
            If (curObj("ResetCount") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The ResetCount property indicates the number of automatic resets since the last intentional reset.  A value of -1 indicates that the count is unknown."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property ResetCount() As Short
        Get
            ' Null reads as 0, a plausible reset count; the -1 the description names for an
            ' unknown count only appears if WMI supplies it.
            If (curObj("ResetCount") Is Nothing) Then
                Return System.Convert.ToInt16(0)
            Else
                Return CType(curObj("ResetCount"), System.Int16)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsResetLimitNull() As Boolean
        Get
            If (curObj("ResetLimit") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The ResetLimit property indicates the number of consecutive time the system reset will be attempted. A value of -1 indicates that the limit is unknown"), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property ResetLimit() As Short
        Get
            ' Same rule as ResetCount: null becomes 0 through Convert.ToInt16 rather than -1.
            If (curObj("ResetLimit") Is Nothing) Then
                Return System.Convert.ToInt16(0)
            Else
                Return CType(curObj("ResetLimit"), System.Int16)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("An array (bag) of strings that specify the roles this System plays in the IT-environment. Subclasses of System may override this property to define explicit Roles values. Alternately, a Working Group may describe the heuristics, conventions and guidelines for specifying Roles. For example, for an instance of a networking system, the Roles property might contain the string, 'Switch' or 'Bridge'.")> _
    Public Property Roles() As String()
        Get
            Return CType(curObj("Roles"), String())
        End Get
        Set(ByVal value As String())
            ' The array is stored into curObj as given. Assigning Nothing has the same effect as
            ' ResetRoles, which stores null and commits under the same conditions.
            curObj("Roles") = value
            If ((isEmbedded = False) _
                            AndAlso (AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states.")> _
    Public ReadOnly Property Status() As String
        Get
            ' Read as plain text; the class keeps no list of valid status words and does not check
            ' them.
            Return CType(curObj("Status"), System.String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The SupportContactDescription property is an array that indicates the support contact information for the Win32 computer system.")> _
    Public ReadOnly Property SupportContactDescription() As String()
        Get
            Return CType(curObj("SupportContactDescription"), String())
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSystemStartupDelayNull() As Boolean
        Get
            If (curObj("SystemStartupDelay") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The SystemStartupDelay property indicates the time to delay before starting the operating system" & vbLf & vbLf & "Note:  The SE_SYSTEM_ENVIRONMENT_NAME privilege is required on IA64bit machines. This privilege is not required for 32bit systems."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public Property SystemStartupDelay() As UInt16
        Get
            If (curObj("SystemStartupDelay") Is Nothing) Then
                Return System.Convert.ToUInt16(0)
            Else
                ' Read back with DirectCast, which needs an exact UInt16 box; the setter stores a
                ' UInt16, so a value written here reads back without conversion.
                Return DirectCast(curObj("SystemStartupDelay"), System.UInt16)
            End If
        End Get
        Set(ByVal value As UInt16)
            ' As with the other setters, the value sits in curObj even when no Put follows, so a
            ' later CommitObject saves it.
            curObj("SystemStartupDelay") = value
            If ((isEmbedded = False) _
                            AndAlso (AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The SystemStartupOptions property array indicates the options for starting up the computer system. Note that this property is not writable on IA64 bit machines. " & vbLf & "Constraints: Must have a value." & vbLf & vbLf & "Note:  The SE_SYSTEM_ENVIRONMENT_NAME privilege is required on IA64bit machines. This privilege is not required for other systems.")> _
    Public Property SystemStartupOptions() As String()
        Get
            Return CType(curObj("SystemStartupOptions"), String())
        End Get
        Set(ByVal value As String())
            ' Stores the array as given; setting Nothing stores null, the same as
            ' ResetSystemStartupOptions.
            curObj("SystemStartupOptions") = value
            If ((isEmbedded = False) _
                            AndAlso (AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSystemStartupSettingNull() As Boolean
        Get
            If (curObj("SystemStartupSetting") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The SystemStartupSetting property indicates the index of the default start profile. This value is 'calculated' so that it usually returns zero (0) because at write-time, the profile string is physically moved to the top of the list. (This is how Windows NT determines which value is the default.)" & vbLf & vbLf & "Note:  The SE_SYSTEM_ENVIRONMENT_NAME privilege is required on IA64bit machines. This privilege is not required for 32bit systems."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public Property SystemStartupSetting() As Byte
        Get
            If (curObj("SystemStartupSetting") Is Nothing) Then
                Return System.Convert.ToByte(0)
            Else
                ' Null reads as 0, which is also the index the description gives as usual, so
                ' IsSystemStartupSettingNull is needed to tell the two apart.
                Return CType(curObj("SystemStartupSetting"), System.Byte)
            End If
        End Get
        Set(ByVal value As Byte)
            curObj("SystemStartupSetting") = value
            If ((isEmbedded = False) _
                            AndAlso (AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The SystemType property indicates the type of system running on the Win32 computer." & vbLf & "Constraints: Must have a value")> _
    Public ReadOnly Property SystemType() As String
        Get
            ' Read as plain text with no default: null gives Nothing.
            Return CType(curObj("SystemType"), System.String)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsThermalStateNull() As Boolean
        Get
            If (curObj("ThermalState") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The ThermalState property identifies the enclosure's thermal state when last booted."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property ThermalState() As ThermalStateValues
        Get
            ' Null reads as 0, INVALID_ENUM_VALUE, like the other enclosure state getters.
            If (curObj("ThermalState") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0), ThermalStateValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("ThermalState")), ThermalStateValues)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTotalPhysicalMemoryNull() As Boolean
        Get
            If (curObj("TotalPhysicalMemory") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The TotalPhysicalMemory property indicates the total size of physical memory." & vbLf & "Example: 67108864"), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property TotalPhysicalMemory() As UInt64
        Get
            If (curObj("TotalPhysicalMemory") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                ' Read with DirectCast as UInt64, so only an exactly matching box converts; null
                ' reads as 0.
                Return DirectCast(curObj("TotalPhysicalMemory"), System.UInt64)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The UserName property indicates the name of the currently-logged-on user." & vbLf & "Constraints: Must have a value. " & vbLf & "Example: johnsmith")> _
    Public ReadOnly Property UserName() As String
        Get
            ' Returns Nothing when WMI reports no value, with no default substituted.
            Return CType(curObj("UserName"), System.String)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsWakeUpTypeNull() As Boolean
        Get
            If (curObj("WakeUpType") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The WakeUpType property indicates the event that caused the system to power up."), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property WakeUpType() As WakeUpTypeValues
        Get
            ' Null reads as 0, which WakeUpTypeValues names Reserved.
            If (curObj("WakeUpType") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0), WakeUpTypeValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("WakeUpType")), WakeUpTypeValues)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The Workgroup property contains the name of the workgroup.  This value is only valid if the PartOfDomain property is FALSE.")> _
    Public Property Workgroup() As String
        Get
            Return CType(curObj("Workgroup"), System.String)
        End Get
        Set(ByVal value As String)
            ' Writable string property: assigning Nothing stores null, the same as ResetWorkgroup.
            curObj("Workgroup") = value
            If ((isEmbedded = False) _
                            AndAlso (AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The ShouldSerialize and Reset helpers are found by name through ComponentModel reflection
    ''' and are not called from this class. Each ShouldSerialize returns True only when the WMI
    ''' value is not null, and WMIValueTypeConverter.ConvertTo consults it through the property
    ''' descriptor.
    ''' </summary>
    Private Function ShouldSerializeAdminPasswordStatus() As Boolean
        If (IsAdminPasswordStatusNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeAutomaticResetBootOption() As Boolean
        If (IsAutomaticResetBootOptionNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Property reset
    Private Sub ResetAutomaticResetBootOption()
        ' Stores null rather than False and saves like a setter; afterwards the getter still
        ' returns False while IsAutomaticResetBootOptionNull becomes True.
        curObj("AutomaticResetBootOption") = Nothing
        If ((isEmbedded = False) _
                    AndAlso (AutoCommitProp = True)) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeAutomaticResetCapability() As Boolean
        If (IsAutomaticResetCapabilityNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeBootOptionOnLimit() As Boolean
        If (IsBootOptionOnLimitNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeBootOptionOnWatchDog() As Boolean
        If (IsBootOptionOnWatchDogNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeBootROMSupported() As Boolean
        If (IsBootROMSupportedNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeChassisBootupState() As Boolean
        If (IsChassisBootupStateNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeCurrentTimeZone() As Boolean
        If (IsCurrentTimeZoneNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Property reset
    Private Sub ResetCurrentTimeZone()
        ' Only writable properties have a Reset helper; each one stores null and commits under the
        ' same AutoCommit and isEmbedded rule as the setters.
        curObj("CurrentTimeZone") = Nothing
        If ((isEmbedded = False) _
                    AndAlso (AutoCommitProp = True)) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeDaylightInEffect() As Boolean
        If (IsDaylightInEffectNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeDomainRole() As Boolean
        If (IsDomainRoleNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeEnableDaylightSavingsTime() As Boolean
        If (IsEnableDaylightSavingsTimeNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Property reset
    Private Sub ResetEnableDaylightSavingsTime()
        curObj("EnableDaylightSavingsTime") = Nothing
        If ((isEmbedded = False) _
                    AndAlso (AutoCommitProp = True)) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeFrontPanelResetStatus() As Boolean
        If (IsFrontPanelResetStatusNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeInfraredSupported() As Boolean
        If (IsInfraredSupportedNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeInstallDate() As Boolean
        ' Also governs how InstallDate is shown: when it is null, the converter displays its fixed
        ' text instead of the MinValue the getter returns.
        If (IsInstallDateNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeKeyboardPasswordStatus() As Boolean
        If (IsKeyboardPasswordStatusNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeNetworkServerModeEnabled() As Boolean
        If (IsNetworkServerModeEnabledNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeNumberOfProcessors() As Boolean
        If (IsNumberOfProcessorsNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializePartOfDomain() As Boolean
        If (IsPartOfDomainNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializePauseAfterReset() As Boolean
        If (IsPauseAfterResetNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializePowerManagementSupported() As Boolean
        If (IsPowerManagementSupportedNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializePowerOnPasswordStatus() As Boolean
        If (IsPowerOnPasswordStatusNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializePowerState() As Boolean
        If (IsPowerStateNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializePowerSupplyState() As Boolean
        If (IsPowerSupplyStateNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeResetCapability() As Boolean
        If (IsResetCapabilityNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeResetCount() As Boolean
        If (IsResetCountNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeResetLimit() As Boolean
        If (IsResetLimitNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Property reset
    Private Sub ResetRoles()
        ' After this, Roles reads back as Nothing, since the getter casts the null straight to a
        ' String array.
        curObj("Roles") = Nothing
        If ((isEmbedded = False) _
                    AndAlso (AutoCommitProp = True)) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeSystemStartupDelay() As Boolean
        If (IsSystemStartupDelayNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Property reset
    Private Sub ResetSystemStartupDelay()
        ' After this the getter takes its null branch and returns 0, instead of unboxing a stored
        ' UInt16.
        curObj("SystemStartupDelay") = Nothing
        If ((isEmbedded = False) _
                    AndAlso (AutoCommitProp = True)) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ' Helper method for EmbeddedObject Property reset
    Private Sub ResetSystemStartupOptions()
        curObj("SystemStartupOptions") = Nothing
        If ((isEmbedded = False) _
                    AndAlso (AutoCommitProp = True)) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeSystemStartupSetting() As Boolean
        If (IsSystemStartupSettingNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Property reset
    Private Sub ResetSystemStartupSetting()
        ' Stores null; the getter then returns 0, the same number a real first-profile index would
        ' give.
        curObj("SystemStartupSetting") = Nothing
        If ((isEmbedded = False) _
                    AndAlso (AutoCommitProp = True)) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeThermalState() As Boolean
        If (IsThermalStateNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeTotalPhysicalMemory() As Boolean
        If (IsTotalPhysicalMemoryNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Persistence
    Private Function ShouldSerializeWakeUpType() As Boolean
        If (IsWakeUpTypeNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Helper method for EmbeddedObject Property reset
    Private Sub ResetWorkgroup()
        curObj("Workgroup") = Nothing
        If ((isEmbedded = False) _
                    AndAlso (AutoCommitProp = True)) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    <Browsable(True)> _
    Public Sub CommitObject()
        ' The explicit save for AutoCommit False: one Put writes the pending changes made through
        ' curObj. For an embedded instance it does nothing, since there is no bound object to
        ' save.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Shared Function ConstructPath(ByVal keyName As String) As String
        ' keyName is placed between double quotes, with backslashes and quotes escaped. For
        ' example, "PC01" gives root\CimV2:Win32_ComputerSystem.Name="PC01".
        Dim strPath As String = "root\CimV2:Win32_ComputerSystem"
        ' Backslashes are doubled before quotes are escaped; doing it the other way round would
        ' also double the backslash added in front of each quote.
        strPath = (strPath + (".Name=" _
                    + ("""" _
                    + (keyName.Replace("\", "\\").Replace("""", "\""") + """"))))
        Return strPath
    End Function

    Public Shared Function GetInstances() As ComputerSystemCollection
        ' The casts pick the overload that takes a scope and EnumerationOptions, which enumerates
        ' the class; an untyped Nothing pair would match several overloads.
        Return ComputerSystem.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    Public Shared Function GetInstances(ByVal condition As String) As ComputerSystemCollection
        ' The condition becomes the WHERE clause of a SelectQuery on Win32_ComputerSystem, for
        ' example PartOfDomain = TRUE.
        Return ComputerSystem.GetInstances(Nothing, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal selectedProperties() As String) As ComputerSystemCollection
        ' Selecting properties limits what WMI returns; any property left out reads as null, so
        ' its typed getter returns 0, False or Nothing.
        Return ComputerSystem.GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ComputerSystemCollection
        Return ComputerSystem.GetInstances(Nothing, condition, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As ComputerSystemCollection
        ' Enumerates every instance of the class rather than running a query. The scope falls back
        ' from the argument to StaticScope and then to a new scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        pathObj.ClassName = CreatedClassName
        pathObj.NamespacePath = CreatedWmiNamespace
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' Default options set EnsureLocatable so returned objects carry enough path information
        ' for Put and method calls. Options passed in are used as given, including an
        ' EnsureLocatable of False.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = True
        End If
        Return New ComputerSystemCollection(clsObject.GetInstances(enumOptions))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As ComputerSystemCollection
        Return ComputerSystem.GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As ComputerSystemCollection
        Return ComputerSystem.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ComputerSystemCollection
        ' This query overload always sets EnsureLocatable itself and, unlike the enumeration
        ' overload, takes no options from the caller.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery(CreatedClassName, condition, selectedProperties))
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        ' Results are wrapped lazily: ComputerSystem objects are created only as the collection is
        ' enumerated or copied, not here.
        Return New ComputerSystemCollection(ObjectSearcher.Get)
    End Function

    <Browsable(True)> _
    Public Shared Function CreateInstance() As ComputerSystem
        ' Creates a new, unsaved instance of the class in the chosen scope; nothing exists in WMI
        ' until a setter with AutoCommit or CommitObject calls Put.
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the bound-object
        ' constructor is chosen and the result is not embedded.
        Return New ComputerSystem(tmpMgmtClass.CreateInstance)
    End Function

    <Browsable(True)> _
    Public Sub Delete()
        ' Deletes the WMI instance this wrapper is bound to; AutoCommit has no bearing on it.
        PrivateLateBoundObject.Delete()
    End Sub

    Public Function JoinDomainOrWorkgroup(ByVal AccountOU As String, ByVal FJoinOptions As UInt32, ByVal Name As String, ByVal Password As String, ByVal UserName As String) As UInt32
        ' Each WMI method wrapper fetches the method's input parameter object, fills it by name,
        ' invokes the method on the bound instance and converts ReturnValue to UInt32. An embedded
        ' instance returns 0 without invoking, so a 0 from one does not mean the call ran.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("JoinDomainOrWorkgroup")
            inParams("AccountOU") = AccountOU
            ' FJoinOptions is passed as the UInt32 the caller gives; this wrapper does not check
            ' the flag bits.
            inParams("FJoinOptions") = FJoinOptions
            inParams("Name") = Name
            inParams("Password") = Password
            inParams("UserName") = UserName
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("JoinDomainOrWorkgroup", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    Public Function Rename(ByVal Name As String, ByVal Password As String, ByVal UserName As String) As UInt32
        ' Same call pattern as JoinDomainOrWorkgroup: the new name and credentials are passed
        ' through unchanged, and the result is ReturnValue as a UInt32.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("Rename")
            inParams("Name") = Name
            inParams("Password") = Password
            inParams("UserName") = UserName
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Rename", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    Public Function SetPowerState(ByVal PowerState As UInt16, ByVal Time As DateTime) As UInt32
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("SetPowerState")
            inParams("PowerState") = PowerState
            ' Time goes through ToDmtfDateTime, so it is sent with the local zone's offset for
            ' that date, or as UTC with +000 when the offset exceeds 999 minutes.
            inParams("Time") = (ToDmtfDateTime(Time))
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    Public Function UnjoinDomainOrWorkgroup(ByVal FUnjoinOptions As UInt32, ByVal Password As String, ByVal UserName As String) As UInt32
        ' Same call pattern, with an unjoin options value in place of the join options and no
        ' account location.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("UnjoinDomainOrWorkgroup")
            inParams("FUnjoinOptions") = FUnjoinOptions
            inParams("Password") = Password
            inParams("UserName") = UserName
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("UnjoinDomainOrWorkgroup", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    ''' <summary>
    ''' Wraps a ManagementObjectCollection and exposes its items as ComputerSystem objects through
    ''' CopyTo and a wrapping enumerator; it keeps no list of its own.
    ''' </summary>
    Public Class ComputerSystemCollection
        Implements ICollection
        Private ObjectCollection As ManagementObjectCollection

        ' The constructor that will be used by the 
        ' ClassnameManagement class to create typed
        ' collections.
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

        <Browsable(False)> _
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                ' Count and IsSynchronized are forwarded from the inner collection unchanged.
                Return ObjectCollection.Count
            End Get
        End Property

        <Browsable(False)> _
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property

        <Browsable(False)> _
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' SyncRoot is this wrapper, not the inner collection, so locking on it does not
                ' lock the ManagementObjectCollection that IsSynchronized describes.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            Dim j As Integer = 0
            ' array must accept both ManagementObject and ComputerSystem values, as an Object
            ' array does. After the copy, each copied element, from position index onward, is
            ' replaced by a wrapper.
            ObjectCollection.CopyTo(array, index)
            For j = index To (index + ObjectCollection.Count) - 1
                array.SetValue(New ComputerSystem(CType(array.GetValue(j), System.Management.ManagementObject)), j)
            Next j
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
            ' Each call starts from a fresh inner enumerator; the wrapper adds only the conversion
            ' done in Current.
            Return New ComputerSystemEnumerator(ObjectCollection.GetEnumerator)
        End Function

        ' An enumerator that is used to return a typed enumerator.
        Public Class ComputerSystemEnumerator
            Implements IEnumerator
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            ' The constructor.
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            ' The current item of the collection.
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Current builds a new ComputerSystem, running the class check, on every read,
                    ' so two reads of Current for one element give two different wrapper objects.
                    Return New ComputerSystem(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
                End Get
            End Property

            ' A method to move to the next element.
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function

            ' Method to reset the collection.
            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' Delegates every operation to the standard converter for the property's type and changes only
    ''' ConvertTo, so a property with no WMI value shows a fixed text in a property grid.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        Private baseConverter As TypeConverter

        ' Creates a new type converter.
        Public Sub New(ByVal baseType As Type)
            ' ComponentModel passes the property type when it builds the converter named in a
            ' TypeConverter attribute, so baseConverter is the enum converter for an enum
            ' property, the Boolean converter for a Boolean one, and so on.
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

        Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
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

        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' With a context, the property descriptor's ShouldSerializeValue decides; through the
            ' ShouldSerialize helpers it is False when the WMI value is null, and then the literal
            ' (perspective) is returned for any destination type. Without a context the base
            ' converter always runs.
            If ((context Is Nothing) _
                        = False) Then
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False) Then
                    Return "(perspective)"
                End If
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

    ''' <summary>
    ''' Reads the WMI system properties, whose names start with two underscores, from the object it
    ''' is given, keeping that reference so values reflect the object's current state.
    ''' ExpandableObjectConverter lets a property grid open it as a nested list.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> Public Class ManagementSystemProperties

        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> _
        Public ReadOnly Property [GENUS]() As Integer
            Get
                ' CType converts the boxed values: GENUS and PROPERTY_COUNT become Integer, and
                ' the names and paths become String.
                Return CType(PrivateLateBoundObject("__GENUS"), System.Int32)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), System.String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [SUPERCLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), System.String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [DYNASTY]() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), System.String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [RELPATH]() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), System.String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [PROPERTY_COUNT]() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), System.Int32)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [DERIVATION]() As String()
            Get
                ' DERIVATION lists the ancestor classes; CheckIfProperClass scans the same
                ' __DERIVATION value when deciding whether an object belongs to the class.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), System.String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), System.String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [PATH]() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"), System.String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Members carry the integers WMI stores. Getters cast the converted number directly, so a
    ''' value outside these members is kept as a bare number rather than rejected, and a null maps
    ''' to the member numbered 0.
    ''' </summary>
    Public Enum AdminPasswordStatusValues
        Disabled = 0
        Enabled = 1
        [Not_Implemented] = 2
        Unknown = 3
    End Enum

    Public Enum BootOptionOnLimitValues
        Reserved = 0
        Operating_system = 1
        System_utilities = 2
        [Do_not_reboot] = 3
    End Enum

    Public Enum BootOptionOnWatchDogValues
        Reserved = 0
        Operating_system = 1
        System_utilities = 2
        [Do_not_reboot] = 3
    End Enum

    ''' <summary>
    ''' INVALID_ENUM_VALUE fills 0, which the other members leave unused, so a null read by the
    ''' getter lands here rather than on a real state.
    ''' </summary>
    Public Enum ChassisBootupStateValues
        Other = 1
        Unknown = 2
        Safe = 3
        Warning = 4
        Critical = 5
        [Non_recoverable] = 6
        INVALID_ENUM_VALUE = 0
    End Enum

    ''' <summary>
    ''' Because 0 is Standalone_Workstation, a null DomainRole reads as that member;
    ''' IsDomainRoleNull separates the two cases.
    ''' </summary>
    Public Enum DomainRoleValues
        [Standalone_Workstation] = 0
        [Member_Workstation] = 1
        [Standalone_Server] = 2
        [Member_Server] = 3
        [Backup_Domain_Controller] = 4
        [Primary_Domain_Controller] = 5
    End Enum

    Public Enum FrontPanelResetStatusValues
        Disabled = 0
        Enabled = 1
        [Not_Implemented] = 2
        Unknown = 3
    End Enum

    Public Enum KeyboardPasswordStatusValues
        Disabled = 0
        Enabled = 1
        [Not_Implemented] = 2
        Unknown = 3
    End Enum

    ''' <summary>
    ''' Used only as the element type of the array that PowerManagementCapabilities builds from the
    ''' WMI values.
    ''' </summary>
    Public Enum PowerManagementCapabilitiesValues
        Unknown = 0
        [Not_Supported] = 1
        Disabled = 2
        Enabled = 3
        Power_Saving_Modes_Entered_Automatically = 4
        Power_State_Settable = 5
        Power_Cycling_Supported = 6
        Timed_Power_On_Supported = 7
    End Enum

    Public Enum PowerOnPasswordStatusValues
        Disabled = 0
        Enabled = 1
        [Not_Implemented] = 2
        Unknown = 3
    End Enum

    ''' <summary>
    ''' Names the values the PowerState getter returns; SetPowerState takes a plain UInt16 instead,
    ''' so a member must be converted when passed to it.
    ''' </summary>
    Public Enum PowerStateValues
        Unknown = 0
        Full_Power = 1
        Power_Save_Low_Power_Mode = 2
        Power_Save_Standby = 3
        Power_Save_Unknown = 4
        Power_Cycle = 5
        Power_Off = 6
        Power_Save_Warning = 7
        Power_Save_Hibernate = 8
        Power_Save_Soft_Off = 9
    End Enum

    Public Enum PowerSupplyStateValues
        Other = 1
        Unknown = 2
        Safe = 3
        Warning = 4
        Critical = 5
        [Non_recoverable] = 6
        INVALID_ENUM_VALUE = 0
    End Enum

    Public Enum ResetCapabilityValues
        Other = 1
        Unknown = 2
        Disabled = 3
        Enabled = 4
        [Not_Implemented] = 5
        INVALID_ENUM_VALUE = 0
    End Enum

    Public Enum ThermalStateValues
        Other = 1
        Unknown = 2
        Safe = 3
        Warning = 4
        Critical = 5
        [Non_recoverable] = 6
        INVALID_ENUM_VALUE = 0
    End Enum

    ''' <summary>
    ''' Reserved takes 0, so a null WakeUpType reads as Reserved.
    ''' </summary>
    Public Enum WakeUpTypeValues
        Reserved = 0
        Other = 1
        Unknown = 2
        [APM_Timer] = 3
        [Modem_Ring] = 4
        [LAN_Remote] = 5
        [Power_Switch] = 6
        [PCI_PME_] = 7
        [AC_Power_Restored] = 8
    End Enum
End Class
