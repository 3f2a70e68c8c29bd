' Wraps one WMI instance of Win32_LogicalProgramGroup from root\CimV2 as a designer-friendly
' Component and exposes its properties as typed read-only members. Every constructor ends by
' pointing curObj at either a live ManagementObject bound to a scope and path, or an embedded
' ManagementBaseObject. All property getters read through curObj, so it must be set before any
' property is used. The shared GetInstances and CreateInstance factories pick a scope (the
' argument, then StaticScope, then a new root\CimV2 scope), run a query or create an instance, and
' hand back results through the nested collection and enumerator, which build a wrapper per
' ManagementObject when an item is read. ToDateTime and ToDmtfDateTime convert between
' 25-character DMTF strings and DateTime, and WMIValueTypeConverter together with
' ShouldSerializeInstallDate shows a null InstallDate as an empty string.
Imports System.ComponentModel
Imports System.Management
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.Globalization

'------------------------------------------------------------------------------
' This class represents a WMI instance of the class Win32_LogicalProgramGroup
'
'------------------------------------------------------------------------------
Public Class LogicalProgramGroup
    Inherits System.ComponentModel.Component

    'Private variable to hold the embedded WMI object
    Private PrivateLateBoundObject As System.Management.ManagementObject

    'Flag to indicate if changes are committed automatically
    Private AutoCommitProp As Boolean = True

    'The embedded object, if the instance is an embedded object representation
    Private embeddedObj As System.Management.ManagementBaseObject

    'The current WMI object used
    Private curObj As System.Management.ManagementBaseObject

    'Flag to indicate if the instance is an embedded object representation
    Private isEmbedded As Boolean = False

    ''' <summary>
    ''' Namespace used by CreateInstance when no StaticScope is set; the GetInstances overloads and
    ''' OriginatingNamespace write the same literal themselves instead of reading this field.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    ''' <summary>
    ''' Fallback for ManagementClassName when curObj has no class path or no __CLASS value, and the
    ''' class that CreateInstance builds a new instance of.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_LogicalProgramGroup"

    ' The static scope object and WMI path for all the instances
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    '-----------------------------------------------------------------------------------
    ' Win32_LogicalProgramGroup constructor
    '
    '-----------------------------------------------------------------------------------
    Public Sub New()
        ' Passing Nothing for the path skips the class check in the main constructor, so the
        ' result is a ManagementObject with no scope or path yet.
        Me.New((Nothing), (Nothing), (Nothing))
    End Sub

    Public Sub New(ByVal keyName As String)
        ' ConstructPath turns the key into a full object path; a Nothing key throws there, because
        ' ConstructPath calls Replace on it.
        Me.New((Nothing), New System.Management.ManagementPath(ConstructPath(keyName)), Nothing)
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyName As String)
        ' Same as the key-only overload but bound to the given scope; a Nothing scope is passed
        ' through to the ManagementObject constructor unchanged.
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyName)), Nothing)
    End Sub

    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' Leaves the scope as Nothing, so it is the ManagementObject constructor that decides
        ' which scope applies.
        Me.New((Nothing), path, getOptions)
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub

    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New((Nothing), path, (Nothing))
    End Sub

    ''' <summary>
    ''' All path-based constructors end here. When a path is given it is checked against the class
    ''' before the ManagementObject is built, and a mismatch raises ArgumentException.
    ''' PrivateSystemProperties and curObj then both refer to the same live object.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        If (Not (path) Is Nothing) Then
            ' CheckIfProperClass first compares the class name written in the path, and only when
            ' that fails does it build a ManagementObject and read its __CLASS and __DERIVATION.
            ' At this point curObj is still Nothing, so the comparison is against the fixed class
            ' name.
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If

        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        Me.curObj = Me.PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Wraps an existing live object, such as one from an enumeration. It is accepted when its
    ''' __CLASS matches or the class appears in its __DERIVATION list; otherwise ArgumentException
    ''' is raised.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        If (CheckIfProperClass(theObject) = True) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' A ManagementObject argument binds to the more specific overload above, so only other base
    ''' objects reach this one. Here only embeddedObj and curObj are set, and isEmbedded makes
    ''' Scope, Path and CommitObject skip the live object.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        If (CheckIfProperClass(theObject) = True) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    'Property returns the namespace of the WMI class.
    <Browsable(True), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns the fixed literal, not the namespace of the bound object's scope.
            Return "root\CimV2"
        End Get
    End Property

    'Property returns the Managmenet Class
    <Browsable(True), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the fixed class name and replaces it with the object's __CLASS only when
            ' curObj exists and has a class path. An empty or missing __CLASS falls back to the
            ' fixed name again.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    ' For a bound object this is the instance's real class. That is why the Path
                    ' setter compares a new path against the current object's class rather than
                    ' the fixed name.
                    strRet = CType(curObj("__CLASS"), String)
                    If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' Exposes the WMI system properties of the same object that curObj points to, through
            ' the nested ManagementSystemProperties wrapper.
            Return Me.PrivateSystemProperties
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Gives callers the raw WMI object, live or embedded, for anything this class does not
            ' wrap.
            Return Me.curObj
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded object is given no scope here, so the getter returns Nothing and the
            ' setter does nothing.
            If (isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            If (isEmbedded = False) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' As with Scope, an embedded object reports no path and ignores assignments.
            If (isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementPath)
            If (isEmbedded = False) Then
                ' Since curObj is already set, ManagementClassName here reads the bound object's
                ' __CLASS. A path naming another class is rejected before the live object is
                ' changed.
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                ' The same ManagementObject is kept, so curObj and SystemProperties still refer to
                ' it after the path changes.
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    <Browsable(True), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared across all instances and factories. GetInstances and CreateInstance use it
            ' whenever no scope argument is given, but the instance constructors never read it.
            Return statMgmtScope
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            statMgmtScope = Value
        End Set
    End Property


    <DescriptionAttribute("The Caption property is a short textual description (one-line string) of the " & _
        "object."), _
    Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Caption() As String
        Get
            ' Reads through curObj, so it works for live and embedded objects alike; a missing
            ' value comes back as Nothing.
            Return CType(curObj("Caption"), String)
        End Get
    End Property

    <DescriptionAttribute("The Description property provides a textual description of the object. "), _
    Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Description() As String
        Get
            ' Same pattern as Caption: a direct read of the named property from curObj, cast to
            ' String.
            Return CType(curObj("Description"), String)
        End Get
    End Property

    <DescriptionAttribute("The GroupName property indicates the name of the Win32 program group. Program gr" & _
        "oups are implemented as file folders in Win32." & Microsoft.VisualBasic.ChrW(10) & "Examp" & _
        "le: Accessories\System Tools"), _
    Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupName() As String
        Get
            ' Read directly from curObj; Nothing when WMI supplies no value.
            Return CType(curObj("GroupName"), String)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            ' True when WMI reports no value. InstallDate then returns DateTime.MinValue, so
            ' callers use this to tell a real date from that default. ShouldSerializeInstallDate
            ' also relies on it.
            If (curObj("InstallDate") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <DescriptionAttribute("The InstallDate property is datetime value indicating when the object was insta" & _
        "lled. A lack of a value does not indicate that the object is not installed."), _
    Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property InstallDate() As System.DateTime
        Get
            ' The raw value is a DMTF string. ToDateTime turns it into a local DateTime and throws
            ' ArgumentOutOfRangeException if it is not 25 characters long or a field will not
            ' parse.
            If (Not (curObj("InstallDate")) Is Nothing) Then
                Return ToDateTime(CType(curObj("InstallDate"), String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property


    <DescriptionAttribute("The Name property indicates the user assigned name followed by the group name. " & _
        "Program groups are implemented as file folders in Win32." & Microsoft.VisualBasic.ChrW(10) & "Example: All Users:Accessori" & _
        "es\System Tools"), _
    Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Name() As String
        Get
            ' Name is the key that ConstructPath writes into the object path, so this value can be
            ' passed to the key constructors to bind the same group again.
            Return CType(curObj("Name"), String)
        End Get
    End Property

    <DescriptionAttribute("The Status property is a string indicating the current status of the object. Var" & _
        "ious operational and non-operational statuses can be defined. Operational statuse" & _
        "s are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functio" & _
        "ning properly but predicting a failure in the near future. An example is a SMART-" & _
        "enabled hard drive. Non-operational statuses can also be specified. These are ""E" & _
        "rror"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirr" & _
        "or-resilvering of a disk, reload of a user permissions list, or other administrat" & _
        "ive work. Not all such work is on-line, yet the managed element is neither ""OK""" & _
        " nor in one of the other states."), _
    Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Status() As String
        Get
            ' Read directly from curObj as a String; Nothing when absent.
            Return CType(curObj("Status"), String)
        End Get
    End Property

    <DescriptionAttribute("The UserName property indicates the users who can access the Win32 program group" & _
        ". Program groups are implemented as file folders in Win32." & Microsoft.VisualBasic.ChrW(10) & "Example: All Users"), _
    Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property UserName() As String
        Get
            ' Read directly from curObj as a String; Nothing when absent.
            Return CType(curObj("UserName"), String)
        End Get
    End Property

    <Browsable(True)> _
    Public Sub CommitObject()
        If (isEmbedded = False) Then
            ' Put writes the current property values back through WMI. An embedded object has no
            ' live object to write through, so nothing happens for it.
            Me.PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' Path-based check. It accepts at once when the path names the class, ignoring case; otherwise
    ''' it falls back to the object-based check on a new ManagementObject. That fallback lets a path
    ''' naming a subclass pass if the class is in its __DERIVATION list.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' The object built here exists only so its class and derivation can be read; the
            ' constructor later builds its own ManagementObject.
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ''' <summary>
    ''' Object-based check. It compares __CLASS first, then walks __DERIVATION, the instance's list
    ''' of ancestor classes, so an instance of a derived class is accepted. All comparisons ignore
    ''' case and use the invariant culture.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Dim arrClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (Not (arrClasses) Is Nothing) Then
                Dim i As Integer = 0
                For i = 0 To arrClasses.Length - 1
                    ' For example, an object whose __CLASS is a subclass but whose __DERIVATION
                    ' contains Win32_LogicalProgramGroup returns True at this point.
                    If (0 = String.Compare(CType(arrClasses.GetValue(i), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture)) Then
                        Return True
                    End If
                Next i
            End If
        End If

        Return False
    End Function

    'Converts a given datetime in DMTF format to System.DateTime object.
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' Every field starts from the matching part of DateTime.MinValue (year 1, month 1, day 1,
        ' time zero), so a field written as asterisks in the DMTF string keeps that default.
        Dim initializer As System.DateTime = System.DateTime.MinValue
        Dim year As Integer = initializer.Year
        initializer = System.DateTime.MinValue
        Dim month As Integer = initializer.Month
        initializer = System.DateTime.MinValue
        Dim day As Integer = initializer.Day
        initializer = System.DateTime.MinValue
        Dim hour As Integer = initializer.Hour
        initializer = System.DateTime.MinValue
        Dim minute As Integer = initializer.Minute
        initializer = System.DateTime.MinValue
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim strDmtf As String = dmtfDate
        Dim resultDate As System.DateTime = System.DateTime.MinValue
        Dim tempString As String = String.Empty
        If (strDmtf Is Nothing) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (strDmtf.Length = 0) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        ' The layout is fixed at 25 characters: year at 0, then month, day, hour, minute and
        ' second as two digits each up to index 13, a dot at 14, six microsecond digits at 15 to
        ' 20, a sign at 21 and a three-digit minute offset at 22 to 24.
        If (strDmtf.Length <> 25) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        Try
            ' Each field is taken by fixed position. A field of all asterisks means unspecified
            ' and is skipped; any other non-numeric text makes Integer.Parse throw, which the
            ' Catch turns into ArgumentOutOfRangeException.
            tempString = strDmtf.Substring(0, 4)
            If (Not ("****" = tempString)) Then
                year = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(4, 2)
            If (Not ("**" = tempString)) Then
                month = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(6, 2)
            If (Not ("**" = tempString)) Then
                day = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(8, 2)
            If (Not ("**" = tempString)) Then
                hour = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(10, 2)
            If (Not ("**" = tempString)) Then
                minute = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(12, 2)
            If (Not ("**" = tempString)) Then
                second = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(15, 6)
            If (Not ("******" = tempString)) Then
                ' The six-digit field is in microseconds and one microsecond is 10 ticks, so this
                ' value is in ticks. For example, "500000" gives 5,000,000 ticks,
                ' which is 0.5 s when added below.
                ticks = (Long.Parse(tempString) * 10)
            End If
            ' Rejects fields that parsed as negative numbers, such as "-1" in the month position.
            If (((((((year < 0) OrElse (month < 0)) OrElse (day < 0)) OrElse (hour < 0)) OrElse (minute < 0)) _
                        OrElse (minute < 0)) OrElse (second < 0)) OrElse (ticks < 0) Then
                Throw New System.ArgumentOutOfRangeException
            End If
        Catch e As System.Exception
            ' Every failure inside the Try surfaces as the same ArgumentOutOfRangeException,
            ' without the original exception attached.
            Throw New System.ArgumentOutOfRangeException
        End Try
        ' Values that parse but are out of range, such as month 13 or hour 25, are rejected here
        ' by the DateTime constructor, outside the Try block, with its own
        ' ArgumentOutOfRangeException.
        resultDate = New System.DateTime(year, month, day, hour, minute, second, 0)
        resultDate = resultDate.AddTicks(ticks)
        ' The local offset is looked up for the parsed date itself, so daylight saving in effect
        ' on that date is taken into account.
        Dim tempTimeSpan As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(resultDate)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' Converts the offset to whole minutes. For example, a one-hour offset is 36,000,000,000
        ' ticks divided by 600,000,000 ticks per minute, which gives 60.
        Dim OffsetMins As Long = (tempTimeSpan.Ticks / TimeSpan.TicksPerMinute)
        ' An offset of "***" means unknown, and the parsed time is then returned without any
        ' shift.
        tempString = strDmtf.Substring(22, 3)
        'If the timezone is other than '***'
        If (Not (tempString = "***")) Then
            ' The sign at index 21 is included in the text that is parsed, so "-300" becomes -300
            ' minutes and "+060" becomes 60.
            tempString = strDmtf.Substring(21, 4)
            Try
                UTCOffset = Integer.Parse(tempString)
            Catch e As System.Exception
                Throw New System.ArgumentOutOfRangeException
            End Try
            ' Moves the time from the string's offset to the local offset. With a local offset of
            ' 60 and a string offset of +000, the difference is 60 minutes, so 12:00 in the string
            ' becomes 13:00 local.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            resultDate = resultDate.AddMinutes(OffsetToBeAdjusted)
        End If
        Return resultDate
    End Function

    'Converts a given System.DateTime object to DMTF datetime format.
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        ' Builds the same 25-character layout that ToDateTime reads, using the local offset that
        ' applies on the given date.
        Dim tempString As String = String.Empty
        Dim tempTimeSpan As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = (tempTimeSpan.Ticks / TimeSpan.TicksPerMinute)
        Dim utcStringVal As String
        ' The offset field has only three digits, so an offset beyond 999 minutes is avoided by
        ' converting the date to UTC and writing +000.
        If (Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcStringVal = "+000"
        Else
            If (tempTimeSpan.Ticks >= 0) Then
                ' Positive offsets are padded to three digits; for example, 60 minutes becomes
                ' "+060".
                utcStringVal = ("+" & (tempTimeSpan.Ticks / TimeSpan.TicksPerMinute).ToString.PadLeft(3, Microsoft.VisualBasic.ChrW(48)))
            Else
                ' For a negative offset the minus sign is removed from the digits and put back in
                ' front after padding. So -300 becomes "-300" and -60 becomes "-060".
                Dim OffsetVal As String = OffsetMins.ToString
                utcStringVal = ("-" & OffsetVal.Substring(1, (OffsetVal.Length - 1)).PadLeft(3, Microsoft.VisualBasic.ChrW(48)))
            End If
        End If
        ' Each date part is zero-padded to a fixed width, so year 987 gives "0987" and month 3
        ' gives "03", keeping every field at the position ToDateTime expects.
        tempString = String.Concat(tempString, _
        [date].Year.ToString.PadLeft(4, Microsoft.VisualBasic.ChrW(48)))
        tempString = String.Concat(tempString, _
        [date].Month.ToString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
        tempString = String.Concat(tempString, _
        [date].Day.ToString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
        tempString = String.Concat(tempString, _
        [date].Hour.ToString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
        tempString = String.Concat(tempString, _
        [date].Minute.ToString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
        tempString = String.Concat(tempString, _
        [date].Second.ToString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
        tempString = (tempString & ".")
        ' Removing the sub-second part leaves only the fraction in the tick difference computed
        ' below.
        Dim truncatedDate As System.DateTime = New System.DateTime([date].Year, [date].Month, [date].Day, [date].Hour, _
        [date].Minute, [date].Second, 0)
        ' The tick fraction times 1000, divided by 10,000 ticks per millisecond, gives
        ' microseconds. For example, 5,000,000 ticks becomes 5,000,000,000 divided by 10,000,
        ' which is 500,000.
        Dim microsec As Long = ((([date].Ticks - truncatedDate.Ticks) _
                    * 1000) _
                    \ TimeSpan.TicksPerMillisecond)
        Dim strMicrosec As String = microsec.ToString
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        ' Padding keeps the field six characters wide; for example, 500 microseconds becomes
        ' "000500".
        tempString = (tempString & strMicrosec.PadLeft(6, Microsoft.VisualBasic.ChrW(48)))
        tempString = (tempString & utcStringVal)
        Return tempString
    End Function

    ''' <summary>
    ''' The component model finds this method by its name, paired with the InstallDate property.
    ''' WMIValueTypeConverter.ConvertTo reaches it through the property descriptor and shows an
    ''' empty string when InstallDate is null.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (Me.IsInstallDateNull = False) Then
            Return True
        End If
        Return False
    End Function

    <Browsable(True)> _
    Public Sub Delete()
        ' Deletes the WMI instance that the live ManagementObject is bound to.
        Me.PrivateLateBoundObject.Delete()
    End Sub

    ''' <summary>
    ''' Set by every constructor over the same object that curObj refers to.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties

    ''' <summary>
    ''' Builds a namespace-qualified object path keyed on Name, for the key-based constructors.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyName As String) As String
        Dim strPath As String = "root\CimV2:Win32_LogicalProgramGroup"
        ' The key is placed between double quotes, with backslashes and quotes escaped. For
        ' example, the key All Users:Accessories gives
        ' root\CimV2:Win32_LogicalProgramGroup.Name="All Users:Accessories".
        strPath = String.Concat(strPath, String.Concat(".Name=", """" + (keyName.Replace("\", "\\").Replace("""", "\""") + """")))
        Return strPath
    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'The following functions are all factory methods used to initialize
    ' multiple instances based on a given condition. 
    '
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Returns a collection of all instances of the class
    Public Shared Function GetInstances() As LogicalProgramGroupCollection
        ' The typed Nothing values select the scope and EnumerationOptions overload; a bare
        ' Nothing pair would match several two-argument overloads.
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    'Returns a collection of all instances based on a 
    'given condition specified in the condition parameter
    Public Shared Function GetInstances(ByVal condition As String) As LogicalProgramGroupCollection
        ' Nothing for the scope and the property list leaves scope choice to the full overload and
        ' selects every property.
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    'Returns a collection of instances with all of it's required
    'properites intialized.
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As LogicalProgramGroupCollection
        ' With no condition, the query matches all instances and returns only the listed
        ' properties.
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    'Returns a collection of instances based on a given condition
    'with the following condition being satisfied, only those properties
    'given in the required string array will be intialized.  
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As LogicalProgramGroupCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    'Returns a collection of instances in the WMI namespace with all of 
    'it's required properites intialized. 
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As EnumerationOptions) As LogicalProgramGroupCollection
        ' Scope order: the argument, then the shared StaticScope, then a new scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath()
        pathObj.ClassName = "Win32_LogicalProgramGroup"
        pathObj.NamespacePath = "root\CimV2"
        ' Enumerates the class directly instead of running a query. Options passed by the caller
        ' are used as given; defaults are built only when none are passed.
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions()
            ' EnsureLocatable asks WMI to return each object with enough to locate it again, so
            ' its path can be used by Path, CommitObject and Delete.
            enumOptions.EnsureLocatable = True
        End If
        Return New LogicalProgramGroupCollection(clsObject.GetInstances(enumOptions))
    End Function

    'Returns a collection of instances within a WMI namespace given a condition.
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As LogicalProgramGroupCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    'Returns a collection of instances within a WMI namespace. Only those properties
    'which are specified in the required array will be initialized.
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As LogicalProgramGroupCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    'Returns a collection of instances within a Namespace,based on the given condition. Only
    'those properties which are specified in the required array will be 
    'initialized.
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As LogicalProgramGroupCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds a select on the class. A Nothing condition adds no filter, and a
        ' Nothing property list selects all properties.
        Dim objectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_LogicalProgramGroup", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions()
        enumOptions.EnsureLocatable = True
        ' Options are always replaced here, so this overload offers no way to pass other
        ' EnumerationOptions.
        objectSearcher.Options = enumOptions
        ' Get runs the query. Each result becomes a LogicalProgramGroup only when it is enumerated
        ' or copied out.
        Return New LogicalProgramGroupCollection(objectSearcher.Get)
    End Function

    <Browsable(True)> _
    Public Shared Function CreateInstance() As LogicalProgramGroup
        ' Uses StaticScope when set, otherwise a new scope on CreatedWmiNamespace.
        ' ManagementClass.CreateInstance returns a ManagementObject, so the live-object
        ' constructor is chosen, and the new, unsaved instance can later be written with
        ' CommitObject.
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        Return New LogicalProgramGroup(tmpMgmtClass.CreateInstance())
    End Function

    ' Collection of instances of the class.
    Public Class LogicalProgramGroupCollection
        Implements System.Collections.ICollection

        ''' <summary>
        ''' The raw result set; items stay ManagementObjects until they are read through CopyTo or
        ''' the enumerator.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection

        ' Initializes a new instance of the LogicalProgramGroupCollection class .
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            Me.ObjectCollection = objCollection
        End Sub

        'Retuns the number of objects in the collection
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                ' Passes straight through to the underlying collection's count.
                Return Me.ObjectCollection.Count
            End Get
        End Property

        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property

        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns the wrapper itself rather than the inner collection's SyncRoot, so
                ' locking on it does not lock the ManagementObjectCollection.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Raw objects are copied first, then each copied slot is replaced in place with a
            ' wrapper, so the target array must accept both types, such as an Object array. For
            ' example, with index 2 and three items, slots 2, 3 and 4 are rewrapped.
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            Dim endIndex As Integer = (index + Me.ObjectCollection.Count)
            Do While (i < endIndex)
                array.SetValue(New LogicalProgramGroup(CType(array.GetValue(i), ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Wraps the inner enumerator so that callers see LogicalProgramGroup items instead of
            ' raw objects.
            Return New LogicalProgramGroupEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function

        ' Enumerator implementation for enumerating instances of the class.
        Public Class LogicalProgramGroupEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                Me.ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads give separate
                    ' wrappers over the same ManagementObject.
                    Return New LogicalProgramGroup(CType(Me.ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Passes straight through to the inner enumerator; no wrapper is built until
                ' Current is read.
                Return Me.ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ' Passes straight through to the inner enumerator, which returns to the start of
                ' the results.
                Me.ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    'TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        ''' <summary>
        ''' Converter for the property's declared type; every member below delegates to it.
        ''' </summary>
        Private baseConverter As TypeConverter

        ''' <summary>
        ''' The component model passes the property's type when it builds a converter named in a
        ''' TypeConverter attribute, so for InstallDate this is the DateTime converter.
        ''' </summary>
        Public Sub New(ByVal baseType As Type)
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overloads Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overloads Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overloads Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' Without a context there is no property to ask, so the value is converted normally.
            If (Not (context) Is Nothing) Then
                ' For InstallDate this reaches ShouldSerializeInstallDate, so a null WMI value
                ' shows as an empty string instead of DateTime.MinValue.
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False) Then
                    Return ""
                End If
            End If
            ' All other cases, including a non-null InstallDate, use the base type's converter
            ' unchanged.
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' Expandable in a property grid, so the system properties show as one nested group.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        ''' <summary>
        ''' Holds the same object that the outer class reads through curObj; each property reads one
        ''' WMI system property by name.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            Me.PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CType of a missing value gives 0 for the Integer properties and Nothing for the
                ' String ones.
                Return CType(Me.PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                ' The instance path relative to its namespace, in the same class-and-key form that
                ' ConstructPath writes after the namespace prefix.
                Return CType(Me.PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Cast to a String array here, while CheckIfProperClass reads the same property as
                ' a general Array.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property PATH() As String
            Get
                ' The full object path, including server and namespace, unlike RELPATH.
                Return CType(Me.PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class
End Class
