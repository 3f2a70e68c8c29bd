' Wraps one WMI Win32_SystemAccount instance from root\CimV2 as a designer-friendly component, and
' every typed property getter reads its value through curObj by WMI property name. Constructors
' either bind a ManagementObject from a scope, path or key values, or adopt an existing
' ManagementObject or embedded ManagementBaseObject. Except for the default constructor,
' CheckIfProperClass first confirms the class name or an ancestor in __DERIVATION; isEmbedded then
' decides whether Scope, Path and CommitObject act on the live object. The shared GetInstances
' overloads run class or WQL queries and wrap the results in SystemAccountCollection, which
' creates a SystemAccount per element on access. ToDateTime and ToDmtfDateTime convert DMTF
' datetime strings using the current time zone offset, and statMgmtScope, set through StaticScope,
' is the fallback scope for every shared query and CreateInstance.
Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization


''' <summary>
''' Each constructor that returns without throwing sets curObj and PrivateSystemProperties, so later
''' getters can index curObj directly; a WMI property holding null yields Nothing for strings and a
''' default value for the value-type properties.
''' </summary>
Public Class SystemAccount
    Inherits System.ComponentModel.Component

    'Private variable to hold the embedded property representing the instance.
    Private PrivateSystemProperties As ManagementSystemProperties

    'Private variable to hold the contained ManagementObject instance
    Private PrivateLateBoundObject As System.Management.ManagementObject

    'Private variable to hold the AutoCommit state
    Private AutoCommitProp As Boolean = True

    'Private variable to hold the embedded object representing the WMI instance
    Private embeddedObj As System.Management.ManagementBaseObject

    'Private variable to hold a reference to the Current contained 
    'ManagementObject instance (either PrivateLateBoundObject or
    'embeddedObj)
    Private curObj As System.Management.ManagementBaseObject

    'A flag indicating whether this instance is embedded
    Private isEmbedded As Boolean = False

    'The name of the WMI namespace from which this WMI class was generated.
    Shared CreatedWmiNamespace As String = "root\CimV2"

    'The name of the WMI class from which this managed class was generated.
    Shared CreatedClassName As String = "Win32_SystemAccount"

    'Private variable to hold the scope of all instances of this class.
    ' The scope of the class determines the namespace into which instances of the class
    ' will be created.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing


    ''' <summary>
    ''' Nothing is cast to each parameter type because an untyped Nothing would fit both
    ''' three-argument overloads (scope/path/options and scope/domain/name). With a null path the
    ''' class check is skipped, giving an unbound object that a caller can point somewhere later
    ''' through Path or Scope.
    ''' </summary>
    Sub New()
        MyClass.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub


    ''' <summary>
    ''' The key values become a full object path such as
    ''' root\CimV2:Win32_SystemAccount.Domain="HOST",Name="SYSTEM", and the default scope is used
    ''' because the scope argument is Nothing.
    ''' </summary>
    Sub New(ByVal keyDomain As String, ByVal keyName As String)
        MyClass.New(Nothing, New System.Management.ManagementPath(ConstructPath(keyDomain, keyName)), Nothing)
    End Sub

    ''' <summary>
    ''' The path built from the keys already names root\CimV2, so the scope given here mainly
    ''' supplies the machine and connection options.
    ''' </summary>
    Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyDomain As String, ByVal keyName As String)
        MyClass.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyDomain, keyName)), Nothing)
    End Sub


    Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyClass.New(Nothing, path, getOptions)
    End Sub


    Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        MyClass.New(mgmtScope, path, Nothing)
    End Sub


    Sub New(ByVal path As System.Management.ManagementPath)
        MyClass.New(Nothing, path, Nothing)
    End Sub


    ''' <summary>
    ''' All path-based constructors funnel here; validation runs before the wrapped ManagementObject
    ''' exists, so during the check curObj is still Nothing and ManagementClassName falls back to
    ''' Win32_SystemAccount.
    ''' </summary>
    Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        If (Not (path) Is Nothing) Then
            ' A path naming another class fails the quick name test and falls back to loading the
            ' object to inspect its class and ancestors, so a mismatch throws ArgumentException
            ' before any field is set.
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If

        ' Creating the ManagementObject here does not by itself copy any property values into this
        ' wrapper; values are read through curObj each time a property is accessed.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub


    ''' <summary>
    ''' A ManagementObject argument leaves isEmbedded False, so Scope, Path, CommitObject and Delete
    ''' all act on this same object reference.
    ''' </summary>
    Sub New(ByVal theObject As System.Management.ManagementObject)
        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub


    ''' <summary>
    ''' Overload resolution picks this constructor only when the argument is typed as
    ''' ManagementBaseObject but not ManagementObject; in that case Scope and Path return Nothing
    ''' and CommitObject does nothing.
    ''' </summary>
    Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        If (CheckIfProperClass(theObject) = True) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Returns the fixed namespace this wrapper targets, not the namespace of the bound instance;
    ''' SystemProperties.NAMESPACE gives the live value.
    ''' </summary>
    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property


    ''' <summary>
    ''' Supplies the class name that CheckIfProperClass compares against; it prefers the instance's
    ''' own __CLASS so a wrapped subclass reports its real class.
    ''' </summary>
    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CStr(curObj("__CLASS"))
                    ' An unbound object can return a null or empty __CLASS, so the fixed class
                    ' name is kept in that case rather than an empty string.
                    If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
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


    ''' <summary>
    ''' Exposes the underlying WMI object so callers can read or set properties this wrapper has no
    ''' typed member for.
    ''' </summary>
    <BrowsableAttribute(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property


    ''' <summary>
    ''' For an embedded object there is no ManagementObject to carry a scope, so the getter returns
    ''' Nothing and the setter silently ignores the value.
    ''' </summary>
    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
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


    <BrowsableAttribute(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            AutoCommitProp = value
        End Set
    End Property


    ''' <summary>
    ''' The setter rejects a path for an unrelated class with ArgumentException, using the same
    ''' check as the constructors; on an embedded instance both getter and setter do nothing useful.
    ''' </summary>
    <BrowsableAttribute(True)> _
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
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Shared by every instance and every shared method in the process: once set, GetInstances and
    ''' CreateInstance use it whenever they are given no scope.
    ''' </summary>
    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            statMgmtScope = value
        End Set
    End Property

    ''' <summary>
    ''' String properties return Nothing when the WMI value is null, because CType of Nothing to
    ''' String yields Nothing.
    ''' </summary>
    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The Caption property is a short textual description (one-line string) of the object.")> _
    Public ReadOnly Property Caption() As String
        Get
            Return CType(curObj("Caption"), String)
        End Get
    End Property

    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The Description property provides a textual description of the object. ")> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property

    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The Domain property indicates the name of the Windows domain to which the system account belongs." & vbLf & "Example: NA-SALES")> _
    Public ReadOnly Property Domain() As String
        Get
            Return CType(curObj("Domain"), String)
        End Get
    End Property


    ''' <summary>
    ''' Lets callers and ShouldSerializeInstallDate tell a missing InstallDate apart from the
    ''' DateTime.MinValue placeholder the InstallDate getter returns.
    ''' </summary>
    <BrowsableAttribute(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            ' Check if property is null (for nullable types) and if it is then return a special value
            If curObj("InstallDate") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True), TypeConverter(GetType(WMIValueTypeConverter)), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.")> _
    Public ReadOnly Property InstallDate() As DateTime
        Get
            ' Check if property is null (for nullable types) and if it is then return a special value
            If (Not (curObj("InstallDate")) Is Nothing) Then
                ' WMI hands datetimes over as DMTF strings, so ToDateTime parses and converts them
                ' to local time; a malformed string throws ArgumentOutOfRangeException.
                Return ToDateTime(CType(curObj("InstallDate"), String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Needed because LocalAccount returns False both for a real False and for a null value.
    ''' </summary>
    <BrowsableAttribute(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsLocalAccountNull() As Boolean
        Get
            ' Check if property is null (for nullable types) and if it is then return a special value
            If curObj("LocalAccount") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True), TypeConverter(GetType(WMIValueTypeConverter)), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The LocalAccount property indicates whether the account is defined on the local machine. To retrieve only accounts defined on the local machine state a query that includes the condition 'LocalAccount=TRUE'.")> _
    Public ReadOnly Property LocalAccount() As Boolean
        Get
            ' Check if property is null (for nullable types) and if it is then return a special value
            If curObj("LocalAccount") Is Nothing Then
                ' Convert.ToBoolean(0) is False, so a null LocalAccount reads the same as an
                ' explicit False unless IsLocalAccountNull is checked.
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("LocalAccount"), Boolean)
            End If
        End Get
    End Property

    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The Name property indicates the name of the Win32 system account on the domain specified by the Domain member of this class.")> _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"), String)
        End Get
    End Property

    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The SID property contains the security identifier (SID) for this account. a SID is a string value of variable length used to identify a trustee. Each account has a unique SID issued by an authority (such as a Windows domain), stored in a security database. When a user logs on, the system retrieves the user's SID from the database and places it in the user's access token. The system uses the SID in the user's access token to identify the user in all subsequent interactions with Windows security. When a SID has been used as the unique identifier for a user or group, it cannot be used again to identify another user or group.")> _
    Public ReadOnly Property SID() As String
        Get
            Return CType(curObj("SID"), String)
        End Get
    End Property

    ''' <summary>
    ''' Distinguishes a null SIDType from the INVALID_ENUM_VALUE placeholder returned by SIDType in
    ''' that case.
    ''' </summary>
    <BrowsableAttribute(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSIDTypeNull() As Boolean
        Get
            ' Check if property is null (for nullable types) and if it is then return a special value
            If curObj("SIDType") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True), TypeConverter(GetType(WMIValueTypeConverter)), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The SIDType property contains enumerated values that specify the type of security identifier (SID). SIDTypes include:" & vbLf & "SidTypeUser - Indicates a user SID." & vbLf & "SidTypeGroup - Indicates a group SID." & vbLf & "SidTypeDomain - Indicates a domain SID." & vbLf & "SidTypeAlias - Indicates an alias SID." & vbLf & "SidTypeWellKnownGroup - Indicates a SID for a well-known group." & vbLf & "SidTypeDeletedAccount - Indicates a SID for a deleted account." & vbLf & "SidTypeInvalid - Indicates an invalid SID." & vbLf & "SidTypeUnknown - Indicates an unknown SID type." & vbLf & "SidTypeComputer - Indicates a SID for a computer." & vbLf)> _
    Public ReadOnly Property SIDType() As SIDTypeValues
        Get
            ' Check if property is null (for nullable types) and if it is then return a special value
            If curObj("SIDType") Is Nothing Then
                ' A null value maps to 0, which is INVALID_ENUM_VALUE in SIDTypeValues.
                Return CType(System.Convert.ToInt32(0), SIDTypeValues)
            Else
                ' Convert.ToInt32 accepts whichever integral type the WMI value is boxed as; the
                ' enum cast does not range-check, so a value outside 0 to 9 passes through as an
                ' unnamed enum value.
                Return CType(System.Convert.ToInt32(curObj("SIDType")), SIDTypeValues)
            End If
        End Get
    End Property

    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states.")> _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"), String)
        End Get
    End Property


    ''' <summary>
    ''' The quick test compares path.ClassName with ManagementClassName case-insensitively under the
    ''' invariant culture, so win32_systemaccount matches. Otherwise the object at the path is
    ''' loaded and checked by the second overload, which lets a path naming a class derived from
    ''' Win32_SystemAccount pass through its __DERIVATION list.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function


    ''' <summary>
    ''' Accepts the object when its own __CLASS matches or when any entry of __DERIVATION, the list
    ''' of its ancestor classes, matches, so instances of subclasses are also accepted.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing) AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim iCtr As Integer = 0
                ' Linear scan over the ancestor names with the same case-insensitive invariant
                ' comparison; the first match returns True and an exhausted list falls through to
                ' False.
                While (iCtr < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(iCtr), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                    iCtr = (iCtr + 1)
                End While
            End If
        End If
        Return False
    End Function

    '*********** WMI DateTime Conversion Functions ***********

    '*** This function takes a DMTF datetime string and
    '*** returns it as a .NET DateTime type.
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' Parses the 25-character DMTF layout yyyymmddHHMMSS.mmmmmm followed by a sign and three
        ' offset digits. Each field written as asterisks keeps the DateTime.MinValue component as
        ' its default (year 1, month 1, day 1, zeros for the time), and the result is shifted into
        ' the local time zone.
        Dim initializer As DateTime = System.DateTime.MinValue

        Dim year As Integer = initializer.Year
        Dim month As Integer = initializer.Month
        Dim day As Integer = initializer.Day
        Dim hour As Integer = initializer.Hour
        Dim minute As Integer = initializer.Minute
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim tempDate As DateTime = System.DateTime.MinValue
        Dim tempString As String = String.Empty

        ' Null, empty and wrong-length input all throw the same ArgumentOutOfRangeException, so
        ' callers cannot tell the causes apart.
        If dmtf Is Nothing Then
            Throw New ArgumentOutOfRangeException
        End If
        If dmtf.Length = 0 Then
            Throw New ArgumentOutOfRangeException
        End If
        If dmtf.Length <> 25 Then
            Throw New ArgumentOutOfRangeException
        End If
        Try
            ' Year occupies characters 0 to 3, then month, day, hour, minute and second take two
            ' characters each up to index 13.
            tempString = dmtf.Substring(0, 4)
            If ("****" <> tempString) Then
                year = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(4, 2)
            If ("**" <> tempString) Then
                month = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(6, 2)
            If ("**" <> tempString) Then
                day = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(8, 2)
            If ("**" <> tempString) Then
                hour = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(10, 2)
            If ("**" <> tempString) Then
                minute = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(12, 2)
            If ("**" <> tempString) Then
                second = Integer.Parse(tempString)
            End If
            ' Index 14 holds the dot separator and is skipped; characters 15 to 20 hold the
            ' microseconds.
            tempString = dmtf.Substring(15, 6)
            If ("******" <> tempString) Then
                ' Six digits of microseconds times ten gives ticks of 100 ns. So "123456"
                ' becomes 1234560 ticks, or 0.123456 s.
                ticks = CLng(Long.Parse(tempString) * 10.0)
            End If
            ' Integer.Parse accepts a leading minus sign, so a field such as -1 parses and is
            ' rejected only by this range test.
            If year < 0 OrElse month < 0 OrElse day < 0 OrElse hour < 0 OrElse minute < 0 OrElse minute < 0 OrElse second < 0 OrElse ticks < 0 Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch e As Exception
            Throw New ArgumentOutOfRangeException
        End Try

        ' Out-of-range parts such as month 13 or day 31 in a 30-day month make the DateTime
        ' constructor throw ArgumentOutOfRangeException here, outside the try block.
        tempDate = New DateTime(year, month, day, hour, minute, second, 0)
        tempDate = tempDate.AddTicks(ticks)
        ' The offset is taken for the parsed date itself, so a daylight-saving date gets the
        ' daylight offset of the current zone.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(tempDate)

        'Convert the +/- UTC into number
        Dim diff As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' Converts the local offset to whole minutes, for example +02:00 gives 120.
        Dim localdiff As Long = CLng(tickOffset.Ticks / TimeSpan.TicksPerMinute)
        tempString = dmtf.Substring(22, 3)

        ' Only characters 22 to 24 are tested for the wildcard; when present, no zone shift is
        ' applied and the time is returned as written.
        If (tempString <> "***") Then
            tempString = dmtf.Substring(21, 4)
            Try
                ' Characters 21 to 24 include the sign, so +060 parses to 60 and -300 to -300.
                diff = Integer.Parse(tempString)
            Catch e As Exception
                Throw New ArgumentOutOfRangeException
            End Try
            ' Shifting by local minus string offset converts to local time: a string offset of
            ' -300 with a local offset of +60 adds 360 minutes, so 10:00 becomes 16:00.
            OffsetToBeAdjusted = localdiff - diff
            tempDate = tempDate.AddMinutes(OffsetToBeAdjusted)
        End If

        Return tempDate
    End Function

    '*** This function takes a .NET DateTime type
    '*** and returns a DMTF datetime string
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        ' Produces the same 25-character layout that ToDateTime reads, taking the date's fields as
        ' given and labelling them with the current zone's offset in minutes for that date.
        Dim utcString As String = String.Empty
        Dim tempLocal As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CLng(tempLocal.Ticks / TimeSpan.TicksPerMinute)
        Dim tempString As String
        ' The DMTF offset field has only three digits, so an offset beyond 999 minutes cannot be
        ' written; the date is converted to UTC and labelled +000 instead.
        If (Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (tempLocal.Ticks >= 0) Then
                ' A non-negative whole-minute offset is padded to three digits, so 120 gives +120
                ' and a zero offset gives +000.
                utcString = String.Concat("+", (tempLocal.Ticks / TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c))
            Else
                tempString = OffsetMins.ToString
                ' The minus sign is stripped from the minute count before padding and added back
                ' in front, so -60 gives -060 and -300 gives -300.
                utcString = String.Concat("-", tempString.Substring(1, (tempString.Length - 1)).PadLeft(3, "0"c))
            End If
        End If

        Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, "0"c)
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Month.ToString.PadLeft(2, "0"c))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Day.ToString.PadLeft(2, "0"c))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Hour.ToString.PadLeft(2, "0"c))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Minute.ToString.PadLeft(2, "0"c))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Second.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime & ".")

        ' Rebuilding the date with whole seconds only lets the tick difference below isolate the
        ' fraction of a second.
        Dim tempDateTime As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Multiplying by 1000 and integer-dividing by 10000 ticks per millisecond divides by ten,
        ' so 1234567 ticks become 123456 microseconds and the final 100-nanosecond tick is
        ' dropped.
        Dim microsec As Long = (([date].Ticks - tempDateTime.Ticks) * 1000) \ TimeSpan.TicksPerMillisecond
        tempString = microsec.ToString
        If (tempString.Length > 6) Then
            tempString = tempString.Substring(0, 6)
        End If
        ' Left padding keeps the field six characters wide, so 45 microseconds are written as
        ' 000045.
        dmtfDateTime = (dmtfDateTime & tempString.PadLeft(6, "0"c))
        dmtfDateTime = (dmtfDateTime & utcString)
        Return dmtfDateTime
    End Function

    ''' <summary>
    ''' Found by name through the ComponentModel ShouldSerialize convention; WMIValueTypeConverter
    ''' reaches it through ShouldSerializeValue and shows a blank instead of the placeholder when
    ''' the value is null.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (Me.IsInstallDateNull()) = False Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same convention for LocalAccount, so a null value is shown blank rather than as False.
    ''' </summary>
    Private Function ShouldSerializeLocalAccount() As Boolean
        If (Me.IsLocalAccountNull()) = False Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same convention for SIDType, so a null value is shown blank rather than as
    ''' INVALID_ENUM_VALUE.
    ''' </summary>
    Private Function ShouldSerializeSIDType() As Boolean
        If (Me.IsSIDTypeNull()) = False Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Writes the in-memory property values back to WMI through Put; the doubled comparison is
    ''' simply Not isEmbedded, so embedded instances are never written.
    ''' </summary>
    <BrowsableAttribute(True)> _
    Public Sub CommitObject()
        If ((isEmbedded = False) _
         = True) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Shared Function ConstructPath(ByVal keyDomain As String, ByVal keyName As String) As String
        Dim strPath As String = "root\CimV2:Win32_SystemAccount"
        ' Key values are placed between double quotes, with backslashes and quotes escaped.
        ' Domain "HOST" and name "SYSTEM" give root\CimV2:Win32_SystemAccount.Domain="HOST",Name="SYSTEM".
        strPath = String.Concat(strPath, String.Concat(".Domain=", String.Concat("""", String.Concat(keyDomain.Replace("\", "\\").Replace("""", "\"""), """"))))
        strPath = String.Concat(strPath, String.Concat(",Name=", String.Concat("""", String.Concat(keyName.Replace("\", "\\").Replace("""", "\"""), """"))))
        Return strPath
    End Function

    '   The following functions are added to the class to provide static methods to get collections of 
    '    this managed class based on various WMI Query Language (WQL) choices.

    'Enumerates all instances of the class
    Public Shared Function GetInstances() As SystemAccountCollection
        ' The typed Nothing values select the scope-and-options overload, which lists every
        ' instance of the class.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    'Enumerates instances of the class based on the WQL condition passed
    Public Shared Function GetInstances(ByVal condition As String) As SystemAccountCollection
        ' Passing Nothing for the selected properties makes the query return every property.
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    'Enumerates the instances of the class based on the selected properties set 
    '(only key and selected property values will be retrieved)
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As SystemAccountCollection
        ' A Nothing condition produces a query with no WHERE clause.
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    'Enumerates the instances of the class based on the WQL condition and the selected properties set passed
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SystemAccountCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    'Enumerates the instances of the class based on the WMI management scope and enumerations options passed
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As SystemAccountCollection
        ' Scope resolution order is the caller's scope, then StaticScope, then a fresh local scope
        ' on root\CimV2; the same order appears in the other overload and in CreateInstance.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New System.Management.ManagementPath
        pathObj.ClassName = "Win32_SystemAccount"
        pathObj.NamespacePath = "root\CimV2"
        ' Listing through ManagementClass.GetInstances returns every instance, with no filtering,
        ' unlike the searcher overload below.
        Dim clsObj As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            ' Caller-supplied options are used unchanged; only the default options get
            ' EnsureLocatable, which makes the returned objects carry paths so Put and Delete work
            ' on them.
            enumOptions.EnsureLocatable = True
        End If
        Return New SystemAccountCollection(clsObj.GetInstances(enumOptions))
    End Function

    'Enumerates all instances of the class in the WMI scoped passed
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As SystemAccountCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    'Enumerates all instances of the class in the WMI scoped passed
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As SystemAccountCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    'Enumerates the instances of the class based on the WMI management scope, WQL,
    ' and selected properties set passed
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SystemAccountCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery turns the class name, optional WHERE condition and optional property list
        ' into a WQL SELECT; a Nothing property list selects all properties.
        Dim objectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SystemAccount", condition, selectedProperties))
        Dim enumOptions As New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ' Options are always replaced with locatable enumeration options, so this overload offers
        ' no way to pass custom EnumerationOptions.
        objectSearcher.Options = enumOptions
        Return New SystemAccountCollection(objectSearcher.Get())
    End Function

    '   The functions below are added to the class to provide a mechanism for 
    '   user-extensibility of this managed class in a level of scoping.

    <BrowsableAttribute(True)> _
    Public Shared Function CreateInstance() As SystemAccount
        ' Creates a new instance in memory from the class definition; nothing exists in WMI until
        ' CommitObject calls Put.
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the non-embedded
        ' constructor runs and CommitObject will write it.
        Return New SystemAccount(tmpMgmtClass.CreateInstance())
    End Function

    <BrowsableAttribute(True)> _
    Public Sub Delete()
        ' Removes the instance from WMI through the wrapped object's Delete call.
        PrivateLateBoundObject.Delete()
    End Sub

    'Enum for SIDType
    Public Enum SIDTypeValues

        ''' <summary>
        ''' Numbered to match the integer codes WMI stores in SIDType; the getter casts the raw
        ''' value straight to this enum.
        ''' </summary>
        SidTypeUser = 1
        SidTypeGroup = 2
        SidTypeDomain = 3
        SidTypeAlias = 4
        SidTypeWellKnownGroup = 5
        SidTypeDeletedAccount = 6
        SidTypeInvalid = 7
        SidTypeUnknown = 8
        SidTypeComputer = 9
        ''' <summary>
        ''' Returned by SIDType when the WMI value is null.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum

    ''' <summary>
    ''' Wraps the query result without copying it; each access through the enumerator or CopyTo
    ''' builds new SystemAccount wrappers around the underlying ManagementObjects.
    ''' </summary>
    Public Class SystemAccountCollection
        Implements ICollection

        Private ObjectCollection As System.Management.ManagementObjectCollection

        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

        ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property

        ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property

        ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns this wrapper rather than the inner collection, so locking on SyncRoot
                ' does not lock the ManagementObjectCollection itself.
                Return Me
            End Get
        End Property

        Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' The raw ManagementObjects are copied first and each slot is then overwritten with a
            ' wrapper, so the array's element type must accept both ManagementObject and
            ' SystemAccount, as Object() does.
            ObjectCollection.CopyTo(array, index)
            Dim I As Integer
            ' Walks exactly the slots just filled, from index to index plus Count minus one.
            For I = index To (index + ObjectCollection.Count - 1)
                array.SetValue(New SystemAccount(CType(array.GetValue(I), System.Management.ManagementObject)), I)
            Next I
        End Sub

        Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New SystemAccountEnumerator(ObjectCollection.GetEnumerator())
        End Function

        Public Class SystemAccountEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads without
                    ' MoveNext give two distinct SystemAccount objects over the same WMI object.
                    Return New SystemAccount(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
                End Get
            End Property

            Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Movement and reset are delegated, so enumeration follows the underlying
                ' ManagementObjectEnumerator.
                Return ObjectEnumerator.MoveNext
            End Function

            Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub

        End Class

    End Class


    '   The custom TypeConverter below will convert default WMI values to strings 
    '   when null and to it's primitive and vice versa

    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        ''' <summary>
        ''' Every member except ConvertTo forwards to the standard converter for the property's own
        ''' type, such as the Boolean converter for LocalAccount.
        ''' </summary>
        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As Type)
            ' When TypeConverterAttribute creates this converter, ComponentModel passes the
            ' property type to a constructor that takes a Type, which is how baseType is supplied.
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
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
        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            If (Not (context) Is Nothing) Then
                ' ShouldSerializeValue ends up calling the matching ShouldSerialize method, so a
                ' null WMI value shows as an empty string rather than MinValue, False or
                ' INVALID_ENUM_VALUE.
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False) Then
                    Return ""
                End If
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' Groups the WMI system properties, the names starting with two underscores, of the same
    ''' object as the outer wrapper; ExpandableObjectConverter lets a property grid expand it as a
    ''' nested node.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            ' Keeps a reference rather than a snapshot, so each getter reads the current value
            ' from the WMI object.
            PrivateLateBoundObject = ManagedObject
        End Sub

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [GENUS]() As Integer
            Get
                ' The CType conversions assume the WMI value types match; a null numeric value
                ' such as __GENUS converts to 0.
                Return CType(PrivateLateBoundObject("__GENUS"), System.Int32)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), System.String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [SUPERCLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), System.String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [DYNASTY]() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), System.String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [RELPATH]() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), System.String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [PROPERTY_COUNT]() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), System.Int32)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [DERIVATION]() As String()
            Get
                ' Lists the ancestor class names that CheckIfProperClass also scans when matching
                ' subclasses.
                Return CType(PrivateLateBoundObject("__DERIVATION"), System.String())
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), System.String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), System.String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [PATH]() As String
            Get
                ' The full object path, including server and namespace; it is null for objects
                ' created in memory and not yet written to WMI.
                Return CType(PrivateLateBoundObject("__PATH"), System.String)
            End Get
        End Property
    End Class

End Class
