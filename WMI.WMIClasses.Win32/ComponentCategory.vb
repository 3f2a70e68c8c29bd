' Wraps one Win32_ComponentCategory object from the root\CimV2 WMI namespace, or an embedded
' management object of that class, as a component whose read-only properties read straight from
' the wrapped object. Each constructor stores that object in curObj, and all property getters read
' through it. isEmbedded decides whether Scope, Path and CommitObject go through the bound
' ManagementObject or are ignored. Shared GetInstances and CreateInstance take a scope from the
' argument, then StaticScope, then a new default scope. ToDateTime and ToDmtfDateTime convert DMTF
' strings, and the nested classes present library objects as ComponentCategory values.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections

'''<summary>
''' Provides WMI object mapping for class: "Win32_ComponentCategory"
''' </summary>
Public Class ComponentCategory
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Exposes the double-underscore system properties of whichever object the constructor stored,
    ''' bound or embedded.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties

    ''' <summary>
    ''' Bound object behind Scope, Path, CommitObject and Delete; stays Nothing when the instance
    ''' wraps an embedded object.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject

    ''' <summary>
    ''' Backing value for AutoCommit, which each constructor initialises to True.
    ''' </summary>
    Private AutoCommitProp As Boolean

    ''' <summary>
    ''' Holds the object passed to the ManagementBaseObject constructor; set only on that path,
    ''' together with isEmbedded.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject

    ''' <summary>
    ''' The object every property getter reads: either the bound object or the embedded one,
    ''' whichever a constructor stored.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject

    ''' <summary>
    ''' True only after the ManagementBaseObject constructor accepts its argument; then Scope and
    ''' Path read as Nothing, and their setters and CommitObject do nothing.
    ''' </summary>
    Private isEmbedded As Boolean

    ''' <summary>
    ''' Namespace used to build default scopes and the class path in GetInstances and
    ''' CreateInstance.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    ''' <summary>
    ''' Fallback for ManagementClassName and the class that GetInstances and CreateInstance query or
    ''' create.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_ComponentCategory"

    ''' <summary>
    ''' Shared by all instances through StaticScope; GetInstances and CreateInstance use it when no
    ''' scope is passed, but the constructors never consult it.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    '''<summary>
    ''' Initializes a new instance of the <see cref='ComponentCategory'/> class.
    ''' Constructor  for the class
    '''</summary>
    Public Sub New()
        ' Passes a null path, so the class check is skipped and the ManagementObject starts
        ' without a path until Path is set.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    ''' Initializes a new instance of the <see cref='ComponentCategory'/> class.
    ''' Constructor  for the class
    '''</summary>
    Public Sub New(ByVal keyCategoryId As String)
        ' ConstructPath builds a full keyed path, e.g. key abc becomes
        ' root\CimV2:Win32_ComponentCategory.CategoryId="abc", so the main constructor's class
        ' check passes on the class name alone.
        Me.New(CType(Nothing, System.Management.ManagementScope), _
                    New System.Management.ManagementPath(ConstructPath(keyCategoryId)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    ''' Initializes a new instance of the <see cref='ComponentCategory'/> class.
    ''' Constructor  for the class
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyCategoryId As String)
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyCategoryId)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    ''' Initializes a new instance of the <see cref='ComponentCategory'/> class.
    ''' Constructor  for the class
    '''</summary>
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub

    '''<summary>
    ''' Initializes a new instance of the <see cref='ComponentCategory'/> class.
    ''' Constructor  for the class
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    ''' Initializes a new instance of the <see cref='ComponentCategory'/> class.
    ''' Constructor  for the class
    '''</summary>
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    ''' Initializes a new instance of the <see cref='ComponentCategory'/> class.
    ''' Constructor  for the class
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' Main constructor that all the scope, path and options overloads funnel into.
        MyBase.New()
        AutoCommitProp = true
        isEmbedded = false
        ' With a path, its class name must match case-insensitively, or else the object it points
        ' to must be that class or derive from it; a null path skips the check.
        ' ManagementClassName still yields the shared class name here because curObj is not yet
        ' set.
        If ((Not (path) Is Nothing) _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        ' Scope, path and options may each be Nothing; the ManagementObject carries them, and
        ' curObj then routes every property read to it.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    '''<summary>
    ''' Initializes a new instance of the <see cref='ComponentCategory'/> class.
    ''' Construct an object given it's ManagementObject
    '''</summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        AutoCommitProp = true
        isEmbedded = false
        ' Accepts the object if its __CLASS matches or its __DERIVATION list contains the class
        ' name, so a subclass instance is kept; otherwise it throws before any field refers to the
        ' object.
        If CheckIfProperClass(theObject) = true Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    '''<summary>
    ''' Initializes a new instance of the <see cref='ComponentCategory'/> class.
    ''' Construct an object given the ManagementBaseObject
    '''</summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        ' A ManagementObject argument binds to the previous overload, the more specific type, so
        ' this one receives plain base objects such as embedded property values.
        AutoCommitProp = true
        isEmbedded = false
        ' Same class test as for a ManagementObject; on success the object is held as embedded, so
        ' Scope and Path return Nothing and CommitObject writes nothing.
        If CheckIfProperClass(theObject) = true Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    <Browsable(true), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Overloads ReadOnly Property OriginatingNamespace() As String
        Get
            ' Fixed string, independent of the scope actually in use.
            Return "root\CimV2"
        End Get
    End Property

    <Browsable(true), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Prefers the wrapped object's __CLASS, which for a subclass instance is the subclass
            ' name. It falls back to the shared class name when there is no object, no class path,
            ' or an empty or null __CLASS.
            Dim strRet As String = CreatedClassName
            If ((Not (curObj) Is Nothing) _
                        AndAlso (Not (curObj.ClassPath) Is Nothing)) Then
                strRet = CType(curObj("__CLASS"),String)
                If ((strRet Is Nothing) _
                            OrElse (strRet = String.Empty)) Then
                    strRet = CreatedClassName
                End If
            End If
            Return strRet
        End Get
    End Property

    <Browsable(true), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    <Browsable(false), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns the embedded object when isEmbedded, otherwise the bound ManagementObject,
            ' so callers can reach WMI properties not wrapped here.
            Return curObj
        End Get
    End Property

    <Browsable(true), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope: the getter returns Nothing and the setter drops the
            ' assigned value.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            if (isEmbedded = false) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    <Browsable(false), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property

    <Browsable(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Assigning a path re-runs the class test and throws on a mismatch; an embedded
            ' instance ignores the assignment without checking it.
            If (isEmbedded = false) Then
                if (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    <Browsable(true), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            ' Affects later GetInstances and CreateInstance calls from any instance, not objects
            ' already created.
            statMgmtScope = value
        End Set
    End Property

    <Browsable(true), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        Description("The Caption property is a short textual description (one-line string) of the " & _
        "object.")>  _
    Public ReadOnly Property Caption() As String
        Get
            ' Like the other string getters, a WMI null value comes back as Nothing through CType.
            Return CType(curObj("Caption"),String)
        End Get
    End Property

    <Browsable(true), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        Description("The CategoryId property indicates a GUID for this component category.")>  _
    Public ReadOnly Property CategoryId() As String
        Get
            Return CType(curObj("CategoryId"),String)
        End Get
    End Property

    <Browsable(true), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        Description("The Description property provides a textual description of the object. ")>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"),String)
        End Get
    End Property

    <Browsable(false), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            ' Lets callers tell a missing InstallDate from a real one, since InstallDate maps null
            ' to DateTime.MinValue; ShouldSerializeInstallDate builds on this.
            If (curObj("InstallDate") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        Description("The InstallDate property is datetime value indicating when the object was " & _
        "installed. A lack of a value does not indicate that the object is not " & _
        "installed."), _
        TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property InstallDate() As DateTime
        Get
            If (Not (curObj("InstallDate")) Is Nothing) Then
                ' The stored value is a DMTF string; ToDateTime shifts it to local time and throws
                ' ArgumentOutOfRangeException if it is badly formed.
                Return ToDateTime(CType(curObj("InstallDate"),String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property

    <Browsable(true), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        Description("The Name property indicates a descriptive name of this component category."& _
        "")>  _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"),String)
        End Get
    End Property

    <Browsable(true), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        Description("The Status property is a string indicating the current status of the object" & _
        ". Various operational and non-operational statuses can be defined. " & _
        "Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicate" & _
        "s that an element may be functioning properly but predicting a failure " & _
        "in the near future. An example is a SMART-enabled hard drive. Non-opera" & _
        "tional statuses can also be specified. These are ""Error"", ""Starting"", ""S" & _
        "topping"" and ""Service"". The latter, ""Service"", could apply during mirror-" & _
        "resilvering of a disk, reload of a user permissions list, or other admi" & _
        "nistrative work. Not all such work is on-line, yet the managed element " & _
        "is neither ""OK"" nor in one of the other states.")>  _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"),String)
        End Get
    End Property

    ''' <summary>
    ''' A path whose class name matches is accepted without reading any object. Otherwise a new
    ''' ManagementObject is built from scope, path and options, and its __CLASS and __DERIVATION are
    ''' read, which requires retrieving that object, so a path naming a subclass instance passes
    ''' after that lookup.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        if ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' Case-insensitive, culture-invariant comparison, so a class name differing only in letter
        ' case is accepted.
        if ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        End If

        ' __DERIVATION lists the ancestor classes, so finding the name anywhere in it accepts
        ' subclass objects whose own __CLASS differs.
        Dim parents As Array = CType(theObj("__DERIVATION"), Array)
        if (parents Is Nothing = false) Then
            Dim count As Integer = 0
            For count = 0 To parents.Length - 1
                if (String.Compare(CType(parents.GetValue(count),String), _
                            ManagementClassName, _
                            true, _
                            System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                    Return True
                End If
            Next count
        End If
        Return false
    End Function

    '''<summary>
    ''' Converts from dmtf datetime format string to datetime
    ''' There are two possible formats that this conversion supports:
    '''- "YYYYMMDDHHMMSS.******&plusmn;UUU" 
    '''- "YYYYMMDDHHMMSS.******&plusmn;***" 
    ''' (the latter being for unknown timezone).
    '''</summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As System.DateTime
        ' Starting from the DateTime.MinValue parts means a field written as asterisks falls back
        ' to year 1, month 1, day 1, or zero for hour, minute and second.
        Dim iYear As Integer = System.DateTime.MinValue.Year
        Dim iMonth As Integer = System.DateTime.MinValue.Month
        Dim iDay As Integer = System.DateTime.MinValue.Day
        Dim iHour As Integer = System.DateTime.MinValue.Hour
        Dim iMinute As Integer = System.DateTime.MinValue.Minute
        Dim iSecond As Integer = System.DateTime.MinValue.Second
        Dim timespan As System.TimeSpan

        Dim microsec As Long = 0
        Dim OffsetToBeAdjusted As Long
        Dim UTCOffset As Integer
        Dim minuteDifference As Long
        Dim tempString As String = String.Empty
        Dim tempTimeStamp As System.DateTime = System.DateTime.MinValue

        ' The DMTF form is exactly 25 characters: fourteen date and time digits, a dot, six
        ' microsecond digits, a sign and three offset digits; any other length, including empty,
        ' is rejected.
        If dmtfDate Is Nothing Then
            Throw New ArgumentOutOfRangeException()
        ElseIf dmtfDate.Length = 0 Then
            Throw New ArgumentOutOfRangeException()
        ElseIf dmtfDate.Length <> 25 Then
            Throw New ArgumentOutOfRangeException()
        End If

        Try
            ' Each fixed-position field is parsed unless it is all asterisks; a non-numeric field
            ' makes Parse throw, and the Catch turns that into a bare ArgumentOutOfRangeException.
            tempString = dmtfDate.Substring(0, 4)
            If "****" <> tempString Then
                iYear = Integer.Parse(tempString)
            End If

            tempString = dmtfDate.Substring(4, 2)
            If "**" <> tempString Then
                iMonth = Integer.Parse(tempString)
            End If

            tempString = dmtfDate.Substring(6, 2)
            If "**" <> tempString Then
                iDay = Integer.Parse(tempString)
            End If

            tempString = dmtfDate.Substring(8, 2)
            If "**" <> tempString Then
                iHour = Integer.Parse(tempString)
            End If

            tempString = dmtfDate.Substring(10, 2)
            If "**" <> tempString Then
                iMinute = Integer.Parse(tempString)
            End If

            tempString = dmtfDate.Substring(12, 2)
            If "**" <> tempString Then
                iSecond = Integer.Parse(tempString)
            End If

            tempString = dmtfDate.Substring(15, 6)
            If "******" <> tempString Then
                ' Multiplying by ten turns microseconds into 100-nanosecond ticks: 123456 becomes
                ' 1234560 ticks, i.e. 0.123456 second.
                microsec = Long.Parse(tempString) * 10
            End If

            ' Parse accepts a leading sign, so a field such as "-1" survives parsing; this check
            ' rejects it and the Catch rethrows it as ArgumentOutOfRangeException.
            If (iYear < 0) Or (iMonth < 0) Or (iDay < 0) Or (iHour < 0) Or (iMinute < 0) _
                Or (iMinute < 0) Or (iSecond < 0) Or (microsec < 0) Then
                Throw New ArgumentOutOfRangeException()
            End If
        Catch e As Exception
            Throw New ArgumentOutOfRangeException()
        End Try

        ' Out-of-range values such as month 13 or day 31 in a 30-day month make the DateTime
        ' constructor throw ArgumentOutOfRangeException here, outside the Try.
        tempTimeStamp = New DateTime(iYear, iMonth, iDay, iHour, iMinute, iSecond, 0)

        tempTimeStamp = tempTimeStamp.AddTicks(microsec)
        ' The local offset is taken at the parsed wall-clock time, so daylight-saving rules apply
        ' at that moment rather than at the current time.
        timespan = System.TimeZone.CurrentTimeZone.GetUtcOffset(tempTimeStamp)
        UTCOffset = 0
        OffsetToBeAdjusted = 0
        ' Expresses the local offset in whole minutes, e.g. a two-hour offset gives 120.
        minuteDifference = CLng(timespan.Ticks / System.TimeSpan.TicksPerMinute)

        tempString = dmtfDate.Substring(22, 3)
        ' Offset characters of "***" mean an unknown zone, and the parsed value is then returned
        ' without any shift.
        If tempString <> "***" Then
            ' Takes the sign together with the digits so Integer.Parse yields a signed minute
            ' count, e.g. "-300" gives -300 and "+060" gives 60.
            tempString = dmtfDate.Substring(21, 4)
            Try
                UTCOffset = Integer.Parse(tempString)
            Catch e As Exception
                Throw New ArgumentOutOfRangeException()
            End Try

            ' This moves the value from the string's own offset to the local offset. For
            ' example, with local offset +120 and string offset +060, OffsetToBeAdjusted is 60 and an hour is
            ' added. With local +060 and string -300, 360 minutes are added.
            OffsetToBeAdjusted = minuteDifference - UTCOffset
            tempTimeStamp = tempTimeStamp.AddMinutes(OffsetToBeAdjusted)
        End If

        ' The result holds local wall-clock time; the constructor left its Kind as Unspecified,
        ' and the tick and minute additions keep it.
        ToDateTime = tempTimeStamp

    End Function

    '''<summary>
    ''' Converts the datetime to a string value formatted as a DTMF date or timestamp or time
    ''' interval string. Notice that DTMF format for timestamp doesn't translate to any other
    ''' date format that DateTime handles in case of intervals. In case of timestamps, it
    ''' represents the date and time when a WBEM event occured. When formatting the returned string,
    ''' all date and time elements must be present.
    '''- "YYYYMMDDHHMMSS.mmmmmmsUUU" for time or datetime (s is a plus sign or minus sign, UUU
    ''' is a UTC offset).
    ''' In datetime (timestamp) format all the elements must be present                   
    '''</summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim utcString As String = String.empty
        Dim tempUtc As Long = 0
        Dim tempString As String
        Dim tempTimeStamp As System.DateTime
        tempString = String.Empty
        Dim timespan As System.TimeSpan
        Dim microsec As Long

        timespan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        tempUtc = CLng(timespan.Ticks / System.TimeSpan.TicksPerMinute)

        ' DMTF has only three offset digits, so an offset beyond 999 minutes is dropped by
        ' converting the value to UTC and writing +000.
        If Math.Abs(tempUtc) > 999 Then
            [date] = [date].ToUniversalTime()
            utcString = "+000"
        ElseIf (timespan.Ticks >= 0) Then
            ' Zero or positive offsets get a plus sign and are zero-padded to three digits, e.g.
            ' 60 minutes becomes +060.
            utcString = "+" + (timespan.Ticks / System.TimeSpan.TicksPerMinute).ToString().PadLeft(3,"0"C)
        Else
            ' For negative offsets the minus sign is stripped from the text and re-added after
            ' padding: -300 becomes "300" and then -300, and -60 becomes -060.
            tempString = tempUtc.ToString()
            utcString = "-" + tempString.Substring(1, tempString.Length - 1).PadLeft(3, "0"C)
        End If

        ' Each date part is zero-padded to its fixed width so the text lines up with the
        ' 25-character layout that ToDateTime reads back.
        ToDmtfDateTime = [date].Year.ToString().PadLeft(4, "0"C)
        ToDmtfDateTime = ToDmtfDateTime + [date].Month.ToString().PadLeft(2, "0"C)
        ToDmtfDateTime = ToDmtfDateTime + [date].Day.ToString().PadLeft(2, "0"C)
        ToDmtfDateTime = ToDmtfDateTime + [date].Hour.ToString().PadLeft(2, "0"C)
        ToDmtfDateTime = ToDmtfDateTime + [date].Minute.ToString().PadLeft(2, "0"C)
        ToDmtfDateTime = ToDmtfDateTime + [date].Second.ToString().PadLeft(2, "0"C)
        ToDmtfDateTime = ToDmtfDateTime + "."

        ' Rebuilding the value without its sub-second part isolates the fraction: the tick
        ' difference times 1000, divided by 10000 ticks per millisecond, is whole microseconds,
        ' e.g. 1234567 ticks gives 123456, with integer division dropping the rest.
        tempTimeStamp = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        microsec = (([date].Ticks - tempTimeStamp.Ticks) * 1000) \ System.TimeSpan.TicksPerMillisecond
        tempString = microsec.ToString()
        ' Keeps the microsecond field to at most six characters before it is padded on the left.
        If tempString.Length > 6 Then
            tempString = tempString.Substring(0, 6)
        End If

        ToDmtfDateTime = ToDmtfDateTime + tempString.PadLeft(6, "0"C)
        ToDmtfDateTime = ToDmtfDateTime + utcString

    End Function

    ''' <summary>
    ''' The component model finds this method by its ShouldSerialize naming pattern; it reports
    ''' whether InstallDate has a value, and WMIValueTypeConverter renders an empty string when it
    ''' returns False.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        if (IsInstallDateNull = false) Then
            Return true
        End If
        Return false
    End Function

    <Browsable(true)>  _
    Public Sub CommitObject()
        ' Put writes the bound object's property values back to WMI, which is also how an object
        ' from CreateInstance gets stored; for an embedded object nothing is written.
        if (isEmbedded = false) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Shared Function ConstructPath(ByVal keyCategoryId As String) As String
        Dim strPath As String = "root\CimV2:Win32_ComponentCategory"
        ' Backslashes are doubled before quotes are escaped, since the reverse order would double
        ' the backslashes just added for quotes; e.g. a"b\c becomes "a\"b\\c". A Nothing key
        ' throws when Replace is called on it.
        strPath = strPath & ".CategoryId=" & """" & keyCategoryId.Replace("\", "\\").Replace("""", "\""") & """"
        Return strPath
    End Function

    '''<summary>
    ''' Returns a new ComponentCategoryCollection containing a collection of all instances
    '''</summary>
    Public Shared Function GetInstances() As ComponentCategoryCollection
        ' Goes through the scope-and-options overload, so instances come from enumerating the
        ' class rather than from a query.
        Return ComponentCategory.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    '''<summary>
    ''' Returns a new ComponentCategoryCollection containing a collection of the instances of 
    ''' the class that match the optional condition parameter
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String) As ComponentCategoryCollection
        ' With Nothing for scope and properties this resolves to the three-argument overload,
        ' which builds a SelectQuery with condition as its WHERE text.
        Return ComponentCategory.GetInstances(Nothing, condition, Nothing)
    End Function

    '''<summary>
    ''' Returns a new ComponentCategoryCollection containing a collection of the instances of 
    ''' the class that match the optional select array parameter
    '''</summary>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As ComponentCategoryCollection
        Return ComponentCategory.GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '''<summary>
    ''' Returns a new ComponentCategoryCollection containing a collection of the instances of 
    ''' the class that match the optional condition and select array parameters
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ComponentCategoryCollection
        Return ComponentCategory.GetInstances(Nothing, condition, selectedProperties)
    End Function

    '''<summary>
    ''' Returns a new ComponentCategoryCollection containing a collection of all instances
    ''' of the class and using the enumeration options
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As ComponentCategoryCollection
        ' Scope resolution order: the argument wins, then StaticScope, then a new scope whose
        ' namespace is set to root\CimV2.
        if (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim mgmtPath As New System.Management.ManagementPath()
        mgmtPath.ClassName = CreatedClassName
        mgmtPath.NamespacePath = CreatedWmiNamespace
        Dim ObjMgmt As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' Default options are built only when none are passed; EnsureLocatable asks for each
        ' returned object's location information. Caller-supplied options are used unchanged.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions()
            enumOptions.EnsureLocatable = true
        End If
        ' Each item becomes a ComponentCategory only when it is enumerated or copied, not when the
        ' collection is built.
        Return new ComponentCategoryCollection(ObjMgmt.GetInstances(enumOptions))
    End Function

    '''<summary>
    ''' Returns a new ComponentCategoryCollection containing a collection of the instances of 
    ''' the class matching the specified condition under the specified management scope
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As ComponentCategoryCollection
        Return ComponentCategory.GetInstances(mgmtScope, condition, Nothing)
    End Function

    '''<summary>
    ''' Returns a new ComponentCategoryCollection containing a collection of the instances of 
    ''' the class matching the specified selected property array under the specified 
    ''' management scope
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As ComponentCategoryCollection
        Return ComponentCategory.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    '''<summary>
    ''' Returns a new ComponentCategoryCollection containing a collection of the instances of 
    ''' the class matching the specified condition and property array under the specified 
    ''' management scope
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ComponentCategoryCollection
        ' Same scope resolution order as the enumeration overload: argument, then StaticScope,
        ' then a new root\CimV2 scope.
        if (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' The query always names the shared class, and the condition and property list narrow it;
        ' unlike the enumeration overload, the options here are always freshly built with
        ' EnsureLocatable set.
        Dim ObjSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery(CreatedClassName, condition, selectedProperties))
        Dim enumOptions As New System.Management.EnumerationOptions()
        enumOptions.EnsureLocatable = true
        ObjSearcher.Options = enumOptions
        Return new ComponentCategoryCollection(ObjSearcher.Get())
    End Function

    '''<summary>
    ''' Creates a new 'Win32_ComponentCategory' in WMI and returns an instance of the class
    '''</summary>
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As ComponentCategory
        ' Takes no scope argument: it uses StaticScope or, when that is Nothing, a new root\CimV2
        ' scope.
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New System.Management.ManagementPath(CreatedClassName)
        Dim ObjClass As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns an unsaved ManagementObject, so the wrapper
        ' exists only in memory until CommitObject calls Put; the wrapping constructor still runs
        ' the class check on it.
        Return new ComponentCategory(ObjClass.CreateInstance())
    End Function

    '''<summary>
    ''' Deletes the WMI object mapped instance
    '''</summary>
    <Browsable(true)>  _
    Public Sub Delete()
        PrivateLateBoundObject.Delete()
    End Sub

    ''' <summary>
    ''' Adapts a ManagementObjectCollection to ICollection, wrapping each ManagementObject as it is
    ''' read rather than all at once.
    ''' </summary>
    Public Class ComponentCategoryCollection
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

        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' The wrapper itself serves as the lock object, not the inner collection.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Copies the raw ManagementObject values first, then overwrites each slot from index
            ' up to index plus Count with a ComponentCategory, so the array must hold both types,
            ' such as an Object array. With index 2 and three items, slots 2, 3 and 4 are
            ' replaced.
            ObjectCollection.CopyTo(array, index)
            Dim i As integer = index
            Dim last As Integer = index + ObjectCollection.Count
            Do While (i < last)
                array.SetValue(New ComponentCategory(CType(array.GetValue(i), System.Management.ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Each call starts a fresh inner enumerator over the wrapped collection.
            Return New ComponentCategoryEnumerator(ObjectCollection.GetEnumerator())
        End Function

        Public Class ComponentCategoryEnumerator
            Implements IEnumerator
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Builds a new wrapper on every read, so two reads of Current return distinct
                    ' ComponentCategory objects over the same ManagementObject.
                    Return New ComponentCategory(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext()
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub

        End Class

    End Class

    ''' <summary>
    ''' Delegates every member to the default converter for the property's type, except ConvertTo,
    ''' which can blank out the value.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As System.Type)
            ' The component model passes the property's type to this constructor, so for
            ' InstallDate the base is the DateTime converter.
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
            ' When the property should not be serialized, as with an InstallDate that has no
            ' value, an empty string is returned instead of the base conversion of
            ' DateTime.MinValue.
            if ((not context Is Nothing) AndAlso _
                    (not context.PropertyDescriptor.ShouldSerializeValue(context.Instance))) then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' Read-only view of the wrapped object's WMI system properties; ExpandableObjectConverter lets
    ''' a property grid expand it under SystemProperties.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Each getter reads the wrapped object by its double-underscore system property
                ' name at the time of the call, and nothing is cached here.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property

        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property

        <Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property

        <Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property

        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property

        <Browsable(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property

        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION lists the ancestor classes; the same list drives the subclass test
                ' in CheckIfProperClass.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property

        <Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property

        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property

        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property

    End Class

End Class
