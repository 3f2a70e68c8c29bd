' Wraps one instance of the WMI class Win32_TimeZone in the root\CimV2 namespace as a component
' with typed, read-only properties. Every property read goes through curObj. That field points
' either at a bound ManagementObject, fetched by path or passed in, or at an embedded
' ManagementBaseObject; in the embedded case Scope, Path and CommitObject do nothing. The
' Is...Null properties feed the ShouldSerialize... methods, which WMIValueTypeConverter consults
' so that missing WMI values show as empty text instead of the zero the typed getters fall back
' to. The static GetInstances overloads and CreateInstance pick a scope from the argument, then
' StaticScope, then a new local root\CimV2 scope, and TimeZoneCollection wraps each returned
' object as it is enumerated or copied.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Collections
Imports System.Management
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom

''' <summary>
''' Deriving from Component lets designers host the wrapper. The class check in the constructors
''' keeps curObj on Win32_TimeZone or a class whose derivation list contains it.
''' </summary>
Public Class TimeZone
    Inherits System.ComponentModel.Component


    ''' <summary>
    ''' Built once in each constructor over the same object reference that curObj holds, so it
    ''' reports the system properties of whatever the data properties read.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' Only the path-based and ManagementObject constructors set this. It stays Nothing when the
    ''' wrapper was built from a ManagementBaseObject, which is why Scope, Path and CommitObject
    ''' test isEmbedded first.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    Private AutoCommitProp As Boolean = True
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor, together with isEmbedded.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' The single source for every data property getter and for ManagementClassName. It aliases
    ''' either PrivateLateBoundObject or embeddedObj, so new getters must read through it to work in
    ''' both cases.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' True when no ManagementObject backs the wrapper. Scope and Path then return Nothing, and
    ''' their setters, like CommitObject, return without doing anything.
    ''' </summary>
    Private isEmbedded As Boolean = False
    ''' <summary>
    ''' Namespace and class name used by CreateInstance and as the fallback for ManagementClassName.
    ''' GetInstances, OriginatingNamespace and ConstructPath spell the same strings literally, so a
    ''' change must be made in each place.
    ''' </summary>
    Shared CreatedWmiNamespace As String = "root\CimV2"
    Shared CreatedClassName As String = "Win32_TimeZone"
    ''' <summary>
    ''' Process-wide default scope shared by all instances and the static factories. While it is
    ''' Nothing, each static call that gets no scope builds a fresh local scope on root\CimV2.
    ''' </summary>
    Shared statMgmtScope As System.Management.ManagementScope = Nothing

    ''' <summary>
    ''' Passes a Nothing path, and the main constructor skips the class check when the path is
    ''' Nothing, so this yields a wrapper around a ManagementObject with no path yet.
    ''' </summary>
    Public Sub New()
        Me.New(Nothing, Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Builds the key path from a StandardName value. For "Eastern Standard Time" the path's class
    ''' name is Win32_TimeZone, so the class check passes on the name alone.
    ''' </summary>
    Public Sub New(ByVal keyStandardName As String)
        Me.New(Nothing, New System.Management.ManagementPath(TimeZone.ConstructPath(keyStandardName)), Nothing)
    End Sub
    ''' <summary>
    ''' Same as the key-only constructor, but the ManagementObject is bound to the given scope
    ''' instead of the default one.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyStandardName As String)
        Me.New(mgmtScope, New System.Management.ManagementPath(TimeZone.ConstructPath(keyStandardName)), Nothing)
    End Sub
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
    ''' At this point curObj is still Nothing, so ManagementClassName yields CreatedClassName, and
    ''' the check compares path.ClassName with Win32_TimeZone ignoring case. Only on a mismatch does
    ''' CheckIfProperClass build a ManagementObject and inspect its __CLASS and __DERIVATION.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        ' A Nothing path skips validation entirely; a non-matching path throws before any field is
        ' assigned.
        If (Not (path) Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) = False) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        ' The bound object, the system-properties view and curObj share one reference, so later
        ' changes through Scope or Path are seen by all three.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    ''' <summary>
    ''' Validates an existing object by its __CLASS or, failing that, by each name in its
    ''' __DERIVATION. A subclass instance is therefore accepted and wrapped as a bound object.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        If CheckIfProperClass(theObject) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    ''' <summary>
    ''' Wraps an object with no ManagementObject behind it. Values can be read, but Scope, Path and
    ''' CommitObject have no effect, and PrivateLateBoundObject stays Nothing.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New()
        If CheckIfProperClass(theObject) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub


    ''' <summary>
    ''' Returns the fixed literal; the actual namespace of the wrapped object is available through
    ''' SystemProperties.NAMESPACE.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property
    ''' <summary>
    ''' Falls back to CreatedClassName when there is no object, the object has no ClassPath, or
    ''' __CLASS is Nothing or empty, so the class checks always have a name to compare. Example:
    ''' during the main constructor curObj is Nothing and this returns Win32_TimeZone; for a wrapped
    ''' subclass instance it returns that subclass's __CLASS.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            If curObj Is Nothing = False Then
                If curObj.ClassPath Is Nothing = False Then
                    strRet = CStr(curObj("__CLASS"))
                    If (strRet Is Nothing) OrElse (strRet = String.Empty) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    ''' <summary>
    ''' The view returned here is the one built in the constructor; it reads __GENUS, __CLASS and
    ''' the other system properties from the same object as the data properties.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    ''' <summary>
    ''' Returns curObj, so callers get the embedded object when isEmbedded is True and the bound
    ''' ManagementObject otherwise.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property
    ''' <summary>
    ''' Reads and writes are forwarded to the bound ManagementObject. On an embedded wrapper the
    ''' getter returns Nothing and an assigned value is dropped without error.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property Scope() As System.Management.ManagementScope
        Get
            If isEmbedded = False Then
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
    ''' <summary>
    ''' Only stores the flag; no property in this class calls Put, so CommitObject must still be
    ''' called to write anything back.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            AutoCommitProp = value
        End Set
    End Property
    ''' <summary>
    ''' The setter validates with a Nothing scope and Nothing options. A path whose class name
    ''' matches ManagementClassName passes at once; any other path is checked by building a
    ''' ManagementObject from it on the default scope. On an embedded wrapper the assignment is
    ''' ignored.
    ''' </summary>
    <Browsable(True)> Public Property Path() As System.Management.ManagementPath
        Get
            If isEmbedded = False Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.Management.ManagementPath)
            If (isEmbedded = False) Then
                If CheckIfProperClass(Nothing, Value, Nothing) = True Then
                    PrivateLateBoundObject.Path = Value
                Else
                    Throw New ArgumentException("Class name does not match.")
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Changing it affects every later GetInstances and CreateInstance call that gets no scope, but
    ''' not wrappers that are already built, because they keep their own bound object.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            statMgmtScope = value
        End Set
    End Property
    ''' <summary>
    ''' Needed because each typed getter returns 0 for a missing value, which callers cannot tell
    ''' apart from a stored 0. Each ShouldSerialize method relies on its matching Is...Null
    ''' property.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsBiasNull() As Boolean
        Get
            If curObj("Bias") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 when WMI has no value. With Option Strict Off, CType on the boxed value uses
    ''' Visual Basic runtime conversion, so any numeric type WMI returns is turned into Integer.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The Bias property specifies the current bias for local time translation. The bias is the difference between Coordinated Universal Time (UTC) and local time. All translations between UTC and local time are based on the following formula: UTC = local time + bias. This member is required.")> Public ReadOnly Property Bias() As Integer
        Get
            If curObj("Bias") Is Nothing Then
                Return 0
            Else
                Return CType(curObj("Bias"), Integer)
            End If
        End Get
    End Property
    ''' <summary>
    ''' String properties have no Is...Null partner and no fallback; a missing value comes back as
    ''' Nothing.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("A short textual description (one-line string) of the CIM_Setting object.")> Public ReadOnly Property Caption() As String
        Get
            Return CType(curObj("Caption"), String)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsDaylightBiasNull() As Boolean
        Get
            If curObj("DaylightBias") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Kept signed, so negative offsets survive. Following the description's rule of adding it to
    ''' Bias, a Bias of 300 and a DaylightBias of -60 give 240 during daylight time.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The DaylightBias property specifies a bias value to be used during local time translations that occur during daylight time. This member is ignored if a value for the DaylightDay member is not supplied. The value of this member is added to the Bias member to form the bias used during daylight time. In most time zones, the value of this member is -60.")> Public ReadOnly Property DaylightBias() As Integer
        Get
            If curObj("DaylightBias") Is Nothing Then
                Return 0
            Else
                Return CType(curObj("DaylightBias"), Integer)
            End If
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsDaylightDayNull() As Boolean
        Get
            If curObj("DaylightDay") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' 0 is both the missing-value result and a valid stored value; IsDaylightDayNull tells them
    ''' apart.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The DaylightDay property specifies the day of the DaylightMonth when the transition from standard time to daylight savings time occurs on this operating system. " & ControlChars.Lf & ControlChars.Lf & "Example: 15 " & ControlChars.Lf & "The property specifies a SYSTEMTIME structure that contains a date and local time when the transition from standard time to daylight time occurs on this operating system. If this date is not specified, the wMonth member in the SYSTEMTIME structure must be zero. If this date is specified, the StandardDate value in the TIME_ZONE_INFORMATION structure must also be specified. This member supports the absolute and day-in-month time formats described for the StandardDate member. ")> Public ReadOnly Property DaylightDay() As UInt32
        Get
            If curObj("DaylightDay") Is Nothing Then
                Return CType(0, UInt32)
            Else
                Return CType(curObj("DaylightDay"), UInt32)
            End If
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsDaylightDayOfWeekNull() As Boolean
        Get
            If curObj("DaylightDayOfWeek") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Convert.ToInt32 accepts whatever numeric type the value is boxed as before the cast to the
    ''' enum. A stored 1 becomes Monday because the enum starts at Sunday = 0, and a missing value
    ''' also becomes Sunday, so check IsDaylightDayOfWeekNull first.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The DaylightDayOfWeek property specifies the day of the week when the transition from standard time to daylight savings time occurs on this operating system." & ControlChars.Lf & "Example: 1")> Public ReadOnly Property DaylightDayOfWeek() As DaylightDayOfWeekValues
        Get
            If curObj("DaylightDayOfWeek") Is Nothing Then
                Return CType(0, DaylightDayOfWeekValues)
            Else
                Return CType(Convert.ToInt32(curObj("DaylightDayOfWeek")), DaylightDayOfWeekValues)
            End If
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsDaylightHourNull() As Boolean
        Get
            If curObj("DaylightHour") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Missing values read as hour 0, the same as midnight; IsDaylightHourNull separates the two.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The DaylightHour property specifies the hour of the day when the transition from standard time to daylight savings time occurs on this operating system." & ControlChars.Lf & "Example: 2")> Public ReadOnly Property DaylightHour() As UInt32
        Get
            If curObj("DaylightHour") Is Nothing Then
                Return CType(0, UInt32)
            Else
                Return CType(curObj("DaylightHour"), UInt32)
            End If
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsDaylightMillisecondNull() As Boolean
        Get
            If curObj("DaylightMillisecond") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The DaylightMillisecond property specifies the millisecond of the DaylightSecond when the transition from standard time to daylight savings time occurs on this operating system.")> Public ReadOnly Property DaylightMillisecond() As UInt32
        Get
            If curObj("DaylightMillisecond") Is Nothing Then
                Return CType(0, UInt32)
            Else
                Return CType(curObj("DaylightMillisecond"), UInt32)
            End If
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsDaylightMinuteNull() As Boolean
        Get
            If curObj("DaylightMinute") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The DaylightMinute property specifies the minute of the DaylightHour when the transition from standard time to daylight savings time occurs on this operating system." & ControlChars.Lf & "Example: 59")> Public ReadOnly Property DaylightMinute() As UInt32
        Get
            If curObj("DaylightMinute") Is Nothing Then
                Return CType(0, UInt32)
            Else
                Return CType(curObj("DaylightMinute"), UInt32)
            End If
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsDaylightMonthNull() As Boolean
        Get
            If curObj("DaylightMonth") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Converted through Int64 because the enum is Long-based. A stored 3 maps to March, while a
    ''' missing value maps to INVALID_ENUM_VALUE (0), which is distinct from January = 1.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The DaylightMonth property specifies the month when the transition from standard time to daylight savings time occurs on this operating system." & ControlChars.Lf & "Example: 1 = January")> Public ReadOnly Property DaylightMonth() As DaylightMonthValues
        Get
            If curObj("DaylightMonth") Is Nothing Then
                Return CType(0, DaylightMonthValues)
            Else
                Return CType(Convert.ToInt64(curObj("DaylightMonth")), DaylightMonthValues)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returned as is; Nothing when WMI has no value.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The DaylightName property indicates the name of the time zone being represented when daylight savings time is in effect." & ControlChars.Lf & "Example: EDT = Eastern Daylight Time. ")> Public ReadOnly Property DaylightName() As String
        Get
            Return CType(curObj("DaylightName"), String)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsDaylightSecondNull() As Boolean
        Get
            If curObj("DaylightSecond") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The DaylightSecond property specifies the second of of the DaylightMinute when the transition from standard time to daylight savings time occurs on this operating system." & ControlChars.Lf & "Example: 59")> Public ReadOnly Property DaylightSecond() As UInt32
        Get
            If curObj("DaylightSecond") Is Nothing Then
                Return CType(0, UInt32)
            Else
                Return CType(curObj("DaylightSecond"), UInt32)
            End If
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsDaylightYearNull() As Boolean
        Get
            If curObj("DaylightYear") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' 0 comes back both for a missing year and for a stored 0; IsDaylightYearNull is the only way
    ''' to tell them apart.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The DaylightYear property indicates the year when daylight saving time is in effect. This member is not required." & ControlChars.Lf & "Example: 1997")> Public ReadOnly Property DaylightYear() As UInt32
        Get
            If curObj("DaylightYear") Is Nothing Then
                Return CType(0, UInt32)
            Else
                Return CType(curObj("DaylightYear"), UInt32)
            End If
        End Get
    End Property
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("A textual description of the CIM_Setting object.")> Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The identifier by which the CIM_Setting object is known.")> Public ReadOnly Property SettingID() As String
        Get
            Return CType(curObj("SettingID"), String)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsStandardBiasNull() As Boolean
        Get
            If curObj("StandardBias") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 when absent. Its ShouldSerialize method makes the converter show blank text in
    ''' that case instead of 0.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The StandardBias property specifies a bias value to be used when daylight savings time is not in effect. This member is ignored if a value for the StandardDay member is not supplied. The value of this member is added to the Bias member to form the bias during standard time." & ControlChars.Lf & "Example: 0")> Public ReadOnly Property StandardBias() As UInt32
        Get
            If curObj("StandardBias") Is Nothing Then
                Return CType(0, UInt32)
            Else
                Return CType(curObj("StandardBias"), UInt32)
            End If
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsStandardDayNull() As Boolean
        Get
            If curObj("StandardDay") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same fallback as DaylightDay: a missing value reads as 0.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The StandardDay property specifies the day of the StandardMonth when the transition from daylight savings time to standard time occurs on this operating system." & ControlChars.Lf & ControlChars.Lf & "Example: 31 " & ControlChars.Lf & "The property specifies a SYSTEMTIME structure that contains a date and local time when the transition from daylight time to standard time occurs on this operating system. If this date is not specified, the wMonth member in the SYSTEMTIME structure must be zero. If this date is specified, the DaylightDate value in the TIME_ZONE_INFORMATION structure must also be specified. " & ControlChars.Lf & "This member supports two date formats. Absolute format specifies an exact date and time when standard time begins. In this form, the wYear, wMonth, wDay, wHour, wMinute, wSecond, and wMilliseconds members of the SYSTEMTIME structure are used to specify an exact date. " & ControlChars.Lf & "Day-in-month format is specified by setting the wYear member to zero, setting the wDayOfWeek member to an appropriate weekday, and using a wDay value in the range 1 through 5 to select the correct day in the month. Using this notation, the first Sunday in April can be specified, as can the last Thursday in October (5 is equal to ""the last""). ")> Public ReadOnly Property StandardDay() As UInt32
        Get
            If curObj("StandardDay") Is Nothing Then
                Return CType(0, UInt32)
            Else
                Return CType(curObj("StandardDay"), UInt32)
            End If
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsStandardDayOfWeekNull() As Boolean
        Get
            If curObj("StandardDayOfWeek") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same mapping as DaylightDayOfWeek, but into its own enum type, so the two results need a
    ''' cast to be compared.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The StandardDayOfWeek property specifies the day of the week when the transition from daylight savings time to standard time occurs on this operating system." & ControlChars.Lf & "Example: 1")> Public ReadOnly Property StandardDayOfWeek() As StandardDayOfWeekValues
        Get
            If curObj("StandardDayOfWeek") Is Nothing Then
                Return CType(0, StandardDayOfWeekValues)
            Else
                Return CType(Convert.ToInt32(curObj("StandardDayOfWeek")), StandardDayOfWeekValues)
            End If
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsStandardHourNull() As Boolean
        Get
            If curObj("StandardHour") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The StandardHour property specifies the hour of the day when the transition from daylight savings time to standard time occurs on this operating system." & ControlChars.Lf & "Example: 11")> Public ReadOnly Property StandardHour() As UInt32
        Get
            If curObj("StandardHour") Is Nothing Then
                Return CType(0, UInt32)
            Else
                Return CType(curObj("StandardHour"), UInt32)
            End If
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsStandardMillisecondNull() As Boolean
        Get
            If curObj("StandardMillisecond") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The StandardMillisecond property specifies the millisecond of the StandardSecond when the transition from daylight savings time to standard time occurs on this operating system.")> Public ReadOnly Property StandardMillisecond() As UInt32
        Get
            If curObj("StandardMillisecond") Is Nothing Then
                Return CType(0, UInt32)
            Else
                Return CType(curObj("StandardMillisecond"), UInt32)
            End If
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsStandardMinuteNull() As Boolean
        Get
            If curObj("StandardMinute") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The StandardMinute property specifies the minute of the StandardDay when the transition from daylight savings time to standard time occurs on this operating system." & ControlChars.Lf & "Example: 59")> Public ReadOnly Property StandardMinute() As UInt32
        Get
            If curObj("StandardMinute") Is Nothing Then
                Return CType(0, UInt32)
            Else
                Return CType(curObj("StandardMinute"), UInt32)
            End If
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsStandardMonthNull() As Boolean
        Get
            If curObj("StandardMonth") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' A stored 12 maps to December; a missing value maps to INVALID_ENUM_VALUE rather than to a
    ''' real month.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The StandardMonth property specifies the month when the transition from daylight savings time to standard time occurs on this operating system." & ControlChars.Lf & "Example: 12")> Public ReadOnly Property StandardMonth() As StandardMonthValues
        Get
            If curObj("StandardMonth") Is Nothing Then
                Return CType(0, StandardMonthValues)
            Else
                Return CType(Convert.ToInt64(curObj("StandardMonth")), StandardMonthValues)
            End If
        End Get
    End Property
    ''' <summary>
    ''' This is the key property that ConstructPath builds paths from, so a value read here can be
    ''' passed to the single-string constructor to bind the same instance again.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The StandardName property indicates the name of the time zone being represented when standard time is in effect." & ControlChars.Lf & "Example: EST = Eastern Standard Time. ")> Public ReadOnly Property StandardName() As String
        Get
            Return CType(curObj("StandardName"), String)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsStandardSecondNull() As Boolean
        Get
            If curObj("StandardSecond") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The StandardSecond property specifies the second of the StandardMinute when the transition from daylight savings time to standard time occurs on this operating system." & ControlChars.Lf & "Example: 59")> Public ReadOnly Property StandardSecond() As UInt32
        Get
            If curObj("StandardSecond") Is Nothing Then
                Return CType(0, UInt32)
            Else
                Return CType(curObj("StandardSecond"), UInt32)
            End If
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsStandardYearNull() As Boolean
        Get
            If curObj("StandardYear") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The StandardYear property indicates the year when standard time is in effect. This member is not required." & ControlChars.Lf & "Example: 1997")> Public ReadOnly Property StandardYear() As UInt32
        Get
            If curObj("StandardYear") Is Nothing Then
                Return CType(0, UInt32)
            Else
                Return CType(curObj("StandardYear"), UInt32)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Cheap test first: if the path already names the expected class, no WMI object is built.
    ''' Otherwise a ManagementObject is created from the same scope, path and options, and the
    ''' object overload checks it. This lets a path without a class name, or a path to a subclass,
    ''' still pass.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing) AndAlso String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    ''' <summary>
    ''' Comparison ignores case and uses the invariant culture, so win32_timezone matches
    ''' Win32_TimeZone.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing) AndAlso String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            ' __DERIVATION lists ancestor class names, so an object whose own class differs passes
            ' when any ancestor equals ManagementClassName. A Nothing array means no ancestors and
            ' the check fails.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (parentClasses Is Nothing = False) Then
                Dim i As Integer = 0
                For i = 0 To parentClasses.Length - 1
                    If (String.Compare(CType(parentClasses.GetValue(i), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                Next i
            End If
            Return False
        End If
    End Function

    ''' <summary>
    ''' Found by name through the ComponentModel ShouldSerialize convention. It returns True only
    ''' when WMI holds a value, which WMIValueTypeConverter.ConvertTo uses to show an empty string
    ''' instead of 0. Each of the methods below follows the same rule for its own property.
    ''' </summary>
    Private Function ShouldSerializeBias() As Boolean
        If IsBiasNull = False Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeDaylightBias() As Boolean
        If IsDaylightBiasNull = False Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeDaylightDay() As Boolean
        If IsDaylightDayNull = False Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeDaylightDayOfWeek() As Boolean
        If IsDaylightDayOfWeekNull = False Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeDaylightHour() As Boolean
        If IsDaylightHourNull = False Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeDaylightMillisecond() As Boolean
        If IsDaylightMillisecondNull = False Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeDaylightMinute() As Boolean
        If IsDaylightMinuteNull = False Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeDaylightMonth() As Boolean
        If IsDaylightMonthNull = False Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeDaylightSecond() As Boolean
        If IsDaylightSecondNull = False Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeDaylightYear() As Boolean
        If IsDaylightYearNull = False Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeStandardBias() As Boolean
        If IsStandardBiasNull = False Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeStandardDay() As Boolean
        If IsStandardDayNull = False Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeStandardDayOfWeek() As Boolean
        If IsStandardDayOfWeekNull = False Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeStandardHour() As Boolean
        If IsStandardHourNull = False Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeStandardMillisecond() As Boolean
        If IsStandardMillisecondNull = False Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeStandardMinute() As Boolean
        If IsStandardMinuteNull = False Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeStandardMonth() As Boolean
        If IsStandardMonthNull = False Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeStandardSecond() As Boolean
        If IsStandardSecondNull = False Then
            Return True
        End If
        Return False
    End Function
    Private Function ShouldSerializeStandardYear() As Boolean
        If IsStandardYearNull = False Then
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    ''' Writes the bound object back with Put; on an embedded wrapper nothing is written. The data
    ''' properties here are read-only, so changes made through LateBoundObject are what reach WMI
    ''' this way.
    ''' </summary>
    <Browsable(True)> Public Sub CommitObject()
        If isEmbedded = False Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' The key is placed between double quotes, with backslashes and quotes escaped. For example, "Eastern Standard Time"
    ''' becomes root\CimV2:Win32_TimeZone.StandardName="Eastern Standard Time".
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyStandardName As String) As String
        ' Backslashes are doubled before quotes are escaped. Reversing the order would double the
        ' backslash just placed in front of each quote. Example: a\"b becomes a\\\"b. A Nothing
        ' key throws when Replace is called.
        Dim strPath As String = "root\CimV2:Win32_TimeZone"
        strPath = String.Concat(strPath, String.Concat(".StandardName=", String.Concat("""", String.Concat(keyStandardName.Replace("\", "\\").Replace("""", "\"""), """"))))
        Return strPath
    End Function

    ''' <summary>
    ''' The shorter overloads pass Nothing for the parts they omit. This one reaches the worker that
    ''' enumerates the class directly; the condition and property overloads reach the worker that
    ''' runs a SelectQuery.
    ''' </summary>
    Public Shared Function GetInstances() As TimeZoneCollection
        Return TimeZone.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    Public Shared Function GetInstances(ByVal condition As String) As TimeZoneCollection
        Return TimeZone.GetInstances(Nothing, condition, Nothing)
    End Function
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As TimeZoneCollection
        Return TimeZone.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As TimeZoneCollection
        Return TimeZone.GetInstances(Nothing, condition, selectedProperties)
    End Function
    ''' <summary>
    ''' Scope resolution order: the argument, then StaticScope, then a fresh local scope on
    ''' root\CimV2.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As TimeZoneCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New System.Management.ManagementPath()
        pathObj.ClassName = "Win32_TimeZone"
        pathObj.NamespacePath = "root\CimV2"
        ' The class is bound to the resolved scope with a path that fixes both the class name and
        ' the namespace.
        Dim classObj As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' Caller-supplied options are used as given. Only the default options set EnsureLocatable,
        ' which makes returned objects carry enough path information for later Put or Delete calls
        ' through CommitObject or Delete.
        If enumOptions Is Nothing Then
            enumOptions = New System.Management.EnumerationOptions()
            enumOptions.EnsureLocatable = True
        End If
        ' The ManagementObjectCollection is stored, not enumerated here; wrappers are created
        ' later as the collection is enumerated or copied.
        Return New TimeZoneCollection(classObj.GetInstances(enumOptions))
    End Function
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As TimeZoneCollection
        Return TimeZone.GetInstances(mgmtScope, condition, Nothing)
    End Function
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As TimeZoneCollection
        Return TimeZone.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    ''' <summary>
    ''' The condition becomes the WHERE clause and selectedProperties the column list of a
    ''' SelectQuery on Win32_TimeZone. Nothing for either means no filter or all properties.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As TimeZoneCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_TimeZone", condition, selectedProperties))
        ' EnsureLocatable is always set here, replacing the searcher's default options, so every
        ' returned object keeps a usable path.
        Dim enumOptions As New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New TimeZoneCollection(ObjectSearcher.Get())
    End Function


    ''' <summary>
    ''' Takes no scope argument: it uses StaticScope or a fresh local scope on CreatedWmiNamespace.
    ''' The new instance exists only in memory until CommitObject calls Put on it.
    ''' </summary>
    <Browsable(True)> Public Shared Function CreateInstance() As TimeZone
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' CreateInstance on ManagementClass returns a ManagementObject, so the bound-object
        ' constructor is chosen and the wrapper is not embedded.
        Return New TimeZone(tmpMgmtClass.CreateInstance())
    End Function
    ''' <summary>
    ''' Deletes the WMI instance that the bound object's path refers to.
    ''' </summary>
    <Browsable(True)> Public Sub Delete()
        PrivateLateBoundObject.Delete()
    End Sub

    ''' <summary>
    ''' ICollection over a ManagementObjectCollection that hands out TimeZone wrappers. CopyTo and
    ''' each read of the enumerator's Current create new wrapper objects rather than caching them.
    ''' </summary>
    Public Class TimeZoneCollection
        Implements System.Collections.ICollection
        ''' <summary>
        ''' Held by reference from GetInstances; Count, IsSynchronized and enumeration are all
        ''' delegated to it.
        ''' </summary>
        Private ObjectCollection As System.Management.ManagementObjectCollection

        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            ObjectCollection = objCollection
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
        ''' <summary>
        ''' Returns this wrapper rather than anything from the inner collection, so locking on it
        ''' does not coordinate with code that locks the ManagementObjectCollection itself.
        ''' </summary>
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property
        ''' <summary>
        ''' Raw ManagementObjects are copied first, then each copied slot is overwritten with a
        ''' TimeZone wrapper. The target array must therefore accept both types; an Object array
        ''' does.
        ''' </summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer = 0
            ' The loop covers exactly Count slots starting at index, so earlier slots are left
            ' alone. With index 2 and three objects, slots 2, 3 and 4 are wrapped.
            For i = index To index + ObjectCollection.Count - 1
                array.SetValue(New TimeZone(CType(array.GetValue(i), System.Management.ManagementObject)), i)
            Next i
        End Sub
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.ICollection.GetEnumerator
            ' Wraps the inner enumerator, so enumeration order and Reset behaviour are those of
            ' ManagementObjectCollection.
            Return (New TimeZoneEnumerator(ObjectCollection.GetEnumerator()))
        End Function

        ''' <summary>
        ''' Adapts the ManagementObject enumerator so that foreach over TimeZoneCollection yields
        ''' TimeZone objects.
        ''' </summary>
        Public Class TimeZoneEnumerator
            Implements System.Collections.IEnumerator
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Builds a new TimeZone on each read, so two reads at the same position return
                    ' distinct wrappers around the same ManagementObject. Each construction also
                    ' runs the class check.
                    Return New TimeZone(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
                End Get
            End Property
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Advancing and resetting are passed straight through; only Current adds the
                ' wrapping step.
                Return ObjectEnumerator.MoveNext()
            End Function
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' Delegates every operation to the default TypeDescriptor converter for the type it is
    ''' constructed with; only ConvertTo adds behaviour of its own.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        Private baseConverter As TypeConverter
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New()
            ' Looked up once per converter instance, so all calls reuse the same base converter.
            baseConverter = TypeDescriptor.GetConverter(baseType)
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
        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As System.ComponentModel.PropertyDescriptorCollection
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
            ' When a context is given and its property has nothing to serialize, the text becomes
            ' an empty string instead of the base converter's output. Through ShouldSerializeValue
            ' this reaches the matching ShouldSerialize method, so a missing Bias shows blank
            ' rather than 0. Without a context the base converter is used unchanged.
            If (Not (context) Is Nothing) AndAlso (Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance))) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' Shown as an expandable node in property grids. Each getter reads a WMI system property
    ''' directly from the held object every time, with no caching.
    ''' </summary>
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> Public Class ManagementSystemProperties
        ''' <summary>
        ''' Set once by the constructor; the owning TimeZone passes the same object that its curObj
        ''' refers to.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub
        <Browsable(True)> Public ReadOnly Property GENUS() As Integer
            Get
                ' CType under Option Strict Off converts whatever numeric type WMI boxes __GENUS
                ' as into Integer.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property
        <Browsable(True)> Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property
        <Browsable(True)> Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property
        <Browsable(True)> Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property
        <Browsable(True)> Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property
        <Browsable(True)> Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property
        ''' <summary>
        ''' Cast straight to String(); it holds the ancestor class names that CheckIfProperClass
        ''' walks.
        ''' </summary>
        <Browsable(True)> Public ReadOnly Property DERIVATION() As String()
            Get
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property
        <Browsable(True)> Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property
        <Browsable(True)> Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property
        ''' <summary>
        ''' The full object path as WMI reports it; for an instance created in memory by
        ''' CreateInstance it may be Nothing until the object is committed.
        ''' </summary>
        <Browsable(True)> Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Members take implicit values from Sunday = 0 through Saturday = 6, matching the integers
    ''' DaylightDayOfWeek converts.
    ''' </summary>
    Public Enum DaylightDayOfWeekValues
        Sunday
        Monday
        Tuesday
        Wednesday
        Thursday
        Friday
        Saturday
    End Enum
    ''' <summary>
    ''' Long-based to match the Int64 conversion in DaylightMonth. Months start at 1, and 0 is kept
    ''' for INVALID_ENUM_VALUE, which is also what a missing month yields.
    ''' </summary>
    Public Enum DaylightMonthValues As Long
        January = 1
        February
        March
        April
        May
        June
        July
        August
        September
        October
        November
        December
        ''' <summary>
        ''' Listed last but explicitly set to 0, so it does not collide with January and does not
        ''' shift the implicit values 2 through 12.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum
    ''' <summary>
    ''' Separate type with the same 0 to 6 values as DaylightDayOfWeekValues, used only by
    ''' StandardDayOfWeek.
    ''' </summary>
    Public Enum StandardDayOfWeekValues
        Sunday
        Monday
        Tuesday
        Wednesday
        Thursday
        Friday
        Saturday
    End Enum
    ''' <summary>
    ''' Mirrors DaylightMonthValues for StandardMonth, again Long-based with 0 kept for
    ''' INVALID_ENUM_VALUE.
    ''' </summary>
    Public Enum StandardMonthValues As Long
        January = 1
        February
        March
        April
        May
        June
        July
        August
        September
        October
        November
        December
        INVALID_ENUM_VALUE = 0
    End Enum
End Class
