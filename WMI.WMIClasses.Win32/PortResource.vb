' Wraps one Win32_PortResource WMI object in a component with typed, read-only properties, and
' every property reads through curObj. curObj points either at a ManagementObject bound by path or
' given by the caller, or at an embedded ManagementBaseObject, and isEmbedded records which case
' applies. Constructors first check that the class or its derivation chain matches, then bind. The
' shared GetInstances overloads pick a scope: the argument if given, else StaticScope, else a new
' scope on root\CimV2. They wrap the results in PortResourceCollection, whose enumerator and
' CopyTo build a fresh PortResource per raw object. ToDateTime and ToDmtfDateTime convert between
' 25-character DMTF strings and DateTime using the local UTC offset, while the nested converter
' and system-property classes serve designer display.
Imports System.ComponentModel
Imports System.Management

'''<summary>
'''The Win32_PortResource WMI class represents any I/O port or range of I/O ports of a device that are used by the device or driver.
'''</summary>
Public Class PortResource
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Wraps the same object that curObj refers to, so SystemProperties reads that object's
    ''' double-underscore system properties.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Set only by the constructors that bind by path or receive a ManagementObject, so it stays
    ''' Nothing for embedded objects; Scope, Path and CommitObject test isEmbedded before touching
    ''' it.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    
    ''' <summary>
    ''' Every constructor sets this to True; within this class it is only read back through
    ''' AutoCommit, since every WMI-backed property here is read-only.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    ''' <summary>
    ''' Holds the ManagementBaseObject given to the embedded constructor; it is Nothing in every
    ''' other case.
    ''' </summary>
    Private embeddedObj As ManagementBaseObject
    
    ''' <summary>
    ''' The single object every typed property and IsXxxNull flag reads from; it equals
    ''' PrivateLateBoundObject or embeddedObj depending on the constructor used.
    ''' </summary>
    Private curObj As ManagementBaseObject
    
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor; it makes Scope and Path return Nothing
    ''' and turns their setters and CommitObject into no-ops.
    ''' </summary>
    Private isEmbedded As Boolean = false
    
    ''' <summary>
    ''' Namespace used to build a scope when neither a scope argument nor StaticScope is available.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Fallback class name for ManagementClassName and the class path used by CreateInstance.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_PortResource"
    
    ''' <summary>
    ''' Shared by all instances and set through StaticScope; only GetInstances and CreateInstance
    ''' consult it when no scope is passed, while the instance constructors pass their scope
    ''' argument straight through.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    Public Sub New()
        ' A Nothing path skips the class check in the main constructor, giving an unbound object.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal keyStartingAddress As ULong)
        ' The key path comes from ConstructPath, so an address of 100 binds to
        ' root\CimV2:Win32_PortResource.StartingAddress=100.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(PortResource.ConstructPath(keyStartingAddress)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyStartingAddress As ULong)
        Me.New(mgmtScope, New ManagementPath(PortResource.ConstructPath(keyStartingAddress)), CType(Nothing, ObjectGetOptions))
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
    ''' Every path-based overload ends here; a Nothing scope or options argument is passed on to
    ''' ManagementObject unchanged.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        AutoCommitProp = true
        ' The check runs before binding; when the path's class name differs, CheckIfProperClass
        ' fetches the object from WMI to inspect its class and derivation.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        ' PrivateLateBoundObject and curObj refer to the same object, so property reads and Put or
        ' Delete act on one instance.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Accepted when __CLASS or any __DERIVATION entry matches, case-insensitively, so instances of
    ''' subclasses are wrapped too; a ManagementObject argument binds to this overload rather than
    ''' the ManagementBaseObject one because it is the more specific type.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        AutoCommitProp = true
        If (CheckIfProperClass(theObject) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Used for objects with no path of their own, so isEmbedded is set and scope, path and commit
    ''' operations are skipped.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        If (CheckIfProperClass(theObject) = true) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A fixed string, returned regardless of the scope the object was bound through.
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the fixed class name and uses the object's __CLASS only when curObj has
            ' a class path and __CLASS is non-empty. During construction curObj is still Nothing,
            ' so CheckIfProperClass compares against "Win32_PortResource"; after binding to a
            ' subclass instance, it returns that subclass name.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Exposes the raw object so callers can reach WMI properties that have no typed
            ' accessor here.
            Return curObj
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded objects have no scope of their own, so the getter yields Nothing and the
            ' setter is ignored.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false),  _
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
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' The new path is validated before assignment; for embedded objects the assignment is
            ' silently skipped.
            If (isEmbedded = false) Then
                ' Scope and options are Nothing here, so when the class names differ the check
                ' binds through a default scope to read __CLASS.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsAliasNull() As Boolean
        Get
            ' Lets callers tell a missing WMI value from False, which the Alias getter also
            ' returns; ShouldSerializeAlias depends on it.
            If (curObj("Alias") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The Alias property indicates whether this instance represents the base port address or one of the ranges with an alias. A base port address is a predetermined port address dedicated to a specific service or device. A port alias address is one that a device responds to as if it were the actual address of an I/O port. "& _ 
        vbLf & "Values: TRUE or FALSE. A value of TRUE indicates this instance represents an address alias.")>  _
    Public ReadOnly Property [Alias]() As Boolean
        Get
            ' Convert.ToBoolean(0) is False, so an absent value and a stored False read the same
            ' here.
            If (curObj("Alias") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("Alias"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The Caption property is a short textual description (one-line string) of the object.")>  _
    Public ReadOnly Property Caption() As String
        Get
            ' The string getters return Nothing when the WMI value is absent, since CType of
            ' Nothing to String is Nothing.
            Return CType(curObj("Caption"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified.")>  _
    Public ReadOnly Property CreationClassName() As String
        Get
            Return CType(curObj("CreationClassName"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The scoping computer system's creation class name property.")>  _
    Public ReadOnly Property CSCreationClassName() As String
        Get
            Return CType(curObj("CSCreationClassName"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The scoping computer system's name.")>  _
    Public ReadOnly Property CSName() As String
        Get
            Return CType(curObj("CSName"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The Description property provides a textual description of the object. ")>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsEndingAddressNull() As Boolean
        Get
            ' Feeds ShouldSerializeEndingAddress, which WMIValueTypeConverter consults to show an
            ' empty value instead of 0.
            If (curObj("EndingAddress") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The EndingAddress property contains the ending address of memory mapped I/O")>  _
    Public ReadOnly Property EndingAddress() As ULong
        Get
            ' An absent value reads as 0, indistinguishable from a real 0 without
            ' IsEndingAddressNull.
            If (curObj("EndingAddress") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return CType(curObj("EndingAddress"),ULong)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (curObj("InstallDate") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.")>  _
    Public ReadOnly Property InstallDate() As DateTime
        Get
            ' WMI stores the value as a DMTF string; a malformed string makes ToDateTime throw
            ' ArgumentOutOfRangeException out of this getter, and an absent value gives
            ' DateTime.MinValue.
            If (Not (curObj("InstallDate")) Is Nothing) Then
                Return ToDateTime(CType(curObj("InstallDate"),String))
            Else
                Return DateTime.MinValue
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.")>  _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsStartingAddressNull() As Boolean
        Get
            ' StartingAddress is the key property that ConstructPath places in instance paths.
            If (curObj("StartingAddress") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The StartingAddress property contains the starting address of memory mapped I/O. The hardware resource identifier property should be set to this value to construct the mapped I/O resource key.")>  _
    Public ReadOnly Property StartingAddress() As ULong
        Get
            ' An absent value reads as 0, so use IsStartingAddressNull to distinguish it.
            If (curObj("StartingAddress") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return CType(curObj("StartingAddress"),ULong)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states.")>  _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"),String)
        End Get
    End Property
    
    ''' <summary>
    ''' The fast path compares the path's class name with ManagementClassName, ignoring case under
    ''' the invariant culture. Otherwise it binds a ManagementObject with the same scope, path and
    ''' options and checks its __CLASS and __DERIVATION, which contacts WMI; a path naming a
    ''' subclass instance passes this way.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' Checks __CLASS first and then each ancestor name. For an object whose own class is a
    ''' subclass, __CLASS fails but the loop finds Win32_PortResource in __DERIVATION and returns
    ''' True.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION holds the superclass names; a Nothing array means no ancestors to
            ' check, and the function returns False.
            Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                Do While (count < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Follows the ShouldSerializeName convention that PropertyDescriptor.ShouldSerializeValue uses
    ''' through reflection; WMIValueTypeConverter.ConvertTo relies on it to blank absent values.
    ''' </summary>
    Private Function ShouldSerializeAlias() As Boolean
        If (Me.IsAliasNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Returns False only when EndingAddress has no WMI value.
    ''' </summary>
    Private Function ShouldSerializeEndingAddress() As Boolean
        If (Me.IsEndingAddressNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Parses the 25-character DMTF form: yyyymmddHHMMSS, a separator at position 14, six
    ''' microsecond digits, then a sign and three offset-minute digits. A field made only of
    ''' asterisks keeps the DateTime.MinValue component, so year 1, month 1, day 1 and zero time.
    ''' </summary>
    Public Overloads Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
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
        Dim ticks As Long = 0
        Dim timeVal As String = dmtfDate
        Dim tempDateTime As DateTime = DateTime.MinValue
        Dim tempString As String = String.Empty
        ' Nothing, empty and wrong-length input all throw the same ArgumentOutOfRangeException, so
        ' callers catch a single type.
        If (timeVal Is Nothing) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (timeVal.Length = 0) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (timeVal.Length <> 25) Then
            Throw New ArgumentOutOfRangeException
        End If
        Try 
            ' Substring offsets follow the fixed layout: 0–3 year, 4–5 month, 6–7 day, 8–9 hour,
            ' 10–11 minute, 12–13 second.
            tempString = timeVal.Substring(0, 4)
            If (String.CompareOrdinal("****", tempString) <> 0) Then
                year = Int32.Parse(tempString)
            End If
            tempString = timeVal.Substring(4, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                month = Int32.Parse(tempString)
            End If
            tempString = timeVal.Substring(6, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                day = Int32.Parse(tempString)
            End If
            tempString = timeVal.Substring(8, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                hour = Int32.Parse(tempString)
            End If
            tempString = timeVal.Substring(10, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                minute = Int32.Parse(tempString)
            End If
            tempString = timeVal.Substring(12, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                second = Int32.Parse(tempString)
            End If
            ' Positions 15–20 are microseconds; one tick is 100 ns, so multiplying by 10 gives
            ' ticks, for example 123456 becomes 1234560 ticks.
            tempString = timeVal.Substring(15, 6)
            If (String.CompareOrdinal("******", tempString) <> 0) Then
                ticks = (Long.Parse(tempString) * 10)
            End If
            ' Int32.Parse accepts a leading minus sign, so a field such as "-1" parses; this test
            ' rejects negative values.
            If (((((year < 0)  _
                        OrElse (month < 0))  _
                        OrElse (day < 0))  _
                        OrElse (hour < 0))  _
                        OrElse ((minute < 0)  _
                        OrElse ((minute < 0)  _
                        OrElse ((second < 0)  _
                        OrElse (ticks < 0))))) Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch e As Exception
            e = e
            Throw New ArgumentOutOfRangeException
        End Try
        ' Out-of-range values such as month 13 make this constructor throw
        ' ArgumentOutOfRangeException, outside the Try but with the same exception type.
        tempDateTime = New DateTime(year, month, day, hour, minute, second, 0)
        tempDateTime = tempDateTime.AddTicks(ticks)
        ' The local offset in effect on that date, so daylight saving time on that date is taken
        ' into account.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(tempDateTime)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' Ticks divided by the ticks in a minute: an offset of +2 hours gives 120.
        Dim OffsetMins As Long = CType((tickOffset.Ticks / System.TimeSpan.TicksPerMinute),Long)
        ' Only the three offset digits are tested for asterisks; when they are "***" the time is
        ' returned as written, with no zone adjustment.
        tempString = timeVal.Substring(22, 3)
        If (String.CompareOrdinal(tempString, "***") <> 0) Then
            ' The sign at position 21 is parsed along with the digits, so "+060" gives 60 and
            ' "-300" gives -300.
            tempString = timeVal.Substring(21, 4)
            Try 
                UTCOffset = Int32.Parse(tempString)
            Catch e As Exception
                e = e
                Throw New ArgumentOutOfRangeException
            End Try
            ' Moves the time from the string's offset to the local one: 10:00 at +060 read where
            ' local is +120 gives 120 − 60 = 60, so 11:00.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            tempDateTime = tempDateTime.AddMinutes(CType(OffsetToBeAdjusted,Double))
        End If
        ' The result is local wall time with Kind Unspecified, because the DateTime constructor
        ' used sets no kind.
        Return tempDateTime
    End Function
    
    ''' <summary>
    ''' Inverse of ToDateTime: emits the 25-character layout that ToDateTime accepts, stamped with
    ''' the local offset that applies to the given date.
    ''' </summary>
    Public Overloads Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim dmtfDateTime As String = DateTime.Now.ToString
        Dim tempString As String = String.Empty
        Dim initializer As DateTime = DateTime.MinValue
        Dim utcString As String = String.Empty
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CType((tickOffset.Ticks / System.TimeSpan.TicksPerMinute),Long)
        ' Offsets wider than three digits cannot fit, so the date is converted to UTC and written
        ' with "+000"; for example 1020 minutes takes this branch.
        If (Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                ' A positive offset of 60 minutes prints as "60" and pads to "+060"; zero gives
                ' "+000".
                utcString = String.Concat("+", (tickOffset.Ticks / System.TimeSpan.TicksPerMinute).ToString.PadLeft(3, ChrW(48)))
            Else
                ' A negative offset, such as -300, prints as "-300"; dropping the first character
                ' removes the minus, and padding restores three digits, giving "-300" (and "-060"
                ' for -60).
                tempString = OffsetMins.ToString
                utcString = String.Concat("-", tempString.Substring(1, (tempString.Length - 1)).PadLeft(3, ChrW(48)))
            End If
        End If
        ' Truncating to the whole second leaves only the sub-second ticks in the difference
        ' computed next.
        initializer = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' The ticks after the whole second, divided by 10, give microseconds. 1,234,567 ticks
        ' become 123456, as the integer division drops the rest.
        Dim microsec As Long = ((([date].Ticks - initializer.Ticks) * 1000) \ System.TimeSpan.TicksPerMillisecond)
        tempString = microsec.ToString
        If (tempString.Length > 6) Then
            tempString = tempString.Substring(0, 6)
        End If
        ' Joins 4+2+2+2+2+2 date and time digits, ".", six microsecond digits and the
        ' four-character offset, 25 characters in all, each numeric field zero-padded.
        dmtfDateTime = String.Concat(String.Concat(String.Concat(String.Concat(String.Concat(String.Concat(String.Concat(String.Concat([date].Year.ToString.PadLeft(4, ChrW(48)), [date].Month.ToString.PadLeft(2, ChrW(48))), [date].Day.ToString.PadLeft(2, ChrW(48))), [date].Hour.ToString.PadLeft(2, ChrW(48))), [date].Minute.ToString.PadLeft(2, ChrW(48))), [date].Second.ToString.PadLeft(2, ChrW(48))), "."), tempString.PadLeft(6, ChrW(48))), utcString)
        Return dmtfDateTime
    End Function
    
    ''' <summary>
    ''' Returns False only when InstallDate has no WMI value, so the converter shows it blank rather
    ''' than as DateTime.MinValue.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (Me.IsInstallDateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Returns False only when StartingAddress has no WMI value.
    ''' </summary>
    Private Function ShouldSerializeStartingAddress() As Boolean
        If (Me.IsStartingAddressNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    <Browsable(true)>  _
    Public Sub CommitObject()
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Builds the relative key path for an address: 100 yields
    ''' root\CimV2:Win32_PortResource.StartingAddress=100.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyStartingAddress As ULong) As String
        Dim strPath As String = "root\CimV2:Win32_PortResource"
        strPath = String.Concat(strPath, String.Concat(".StartingAddress=", keyStartingAddress.ToString))
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As PortResourceCollection
        ' The parameterless and condition or property-list overloads all forward to one of the two
        ' scope-taking overloads below.
        Return PortResource.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As PortResourceCollection
        Return PortResource.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As PortResourceCollection
        Return PortResource.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As PortResourceCollection
        Return PortResource.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Scope resolution order is the argument, then StaticScope, then a new scope on root\CimV2.
    ''' Default options set EnsureLocatable, so returned objects carry paths, which the wrappers'
    ''' Path, Put and Delete use.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As PortResourceCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' The class path names Win32_PortResource in root\CimV2, and the scope supplies the
        ' machine.
        Dim pathObj As New ManagementPath
        pathObj.ClassName = "Win32_PortResource"
        pathObj.NamespacePath = CreatedWmiNamespace
        Dim ClassObj As New ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New PortResourceCollection(ClassObj.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As PortResourceCollection
        Return PortResource.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As PortResourceCollection
        Return PortResource.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Runs a SelectQuery over Win32_PortResource with an optional WHERE condition and property
    ''' list. Properties left out of the list come back without values, so their typed getters fall
    ''' through to the default branches.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As PortResourceCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_PortResource", condition, selectedProperties))
        ' Options are always created here with EnsureLocatable; this overload offers no way to
        ' pass others.
        Dim enumOptions As New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New PortResourceCollection(ObjectSearcher.Get)
    End Function
    
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As PortResource
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' A path holding only the class name; the namespace comes from the scope.
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        Return New PortResource(tmpMgmtClass.CreateInstance)
    End Function
    
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the bound instance from WMI through the ManagementObject.
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Wraps a ManagementObjectCollection without copying it; wrappers are built on access, so two
    ''' enumerations give separate PortResource objects over the same instances.
    ''' </summary>
    Public Class PortResourceCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New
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
        
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' The raw ManagementObjects are copied first. Each copied slot is then replaced in place by a
            ' PortResource wrapper around it.
            ObjectCollection.CopyTo(array, index)
            ' The array needs room for Count elements from index, and its element type must accept
            ' both the raw objects and PortResource, such as Object() or Component().
            Dim i As Integer = index
            Do While (i < (index + ObjectCollection.Count))
                ' Each wrap runs the class check on the copied object, so an object of another
                ' class makes this throw ArgumentException.
                array.SetValue(New PortResource(CType(array.GetValue(i),ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' The enumerator converts items lazily, one per Current read.
            Return New PortResourceEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        ''' <summary>
        ''' Adapts the WMI enumerator so Current yields PortResource wrappers; MoveNext and Reset
        ''' pass straight through.
        ''' </summary>
        Public Class PortResourceEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Reading Current twice creates two distinct wrappers, and each construction
                    ' repeats the class check.
                    Return New PortResource(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '''<SUMMARY>
    '''UInt32 and UInt64 values greater than 4,294,967,295 cause the designer in VB to break.  The workaround is to
    '''put the ([System.ComponentModel.TypeConverter(typeof(WMIValueTypeConverter))]) attribute on each property of these
    '''types.  This TypeConverter handles the conversion to and from a string.
    '''</SUMMARY>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        ''' <summary>
        ''' The converter for the property's own type; TypeDescriptor passes that type to the Type
        ''' constructor when it builds a converter from the attribute.
        ''' </summary>
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            ' Every override below forwards to this converter, so conversions behave as for the
            ' plain type.
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object) As Object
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
        
        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' When the owning property's ShouldSerializeValue is False, meaning the WMI value is
            ' absent, an empty string is shown instead of the default 0 or False that the getter
            ' returns.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand this object into its system
    ''' properties.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' The same object the owning PortResource reads through, so these values describe that
        ''' instance.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property [GENUS]() As Integer
            Get
                ' CType of Nothing to Integer gives 0, so an absent value reads as 0.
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
        Public ReadOnly Property [DYNASTY]() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                ' The key-based relative path of the instance, such as the StartingAddress form
                ' built by ConstructPath.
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
                ' Lists the ancestor class names that CheckIfProperClass walks when __CLASS does
                ' not match.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [SERVER]() As String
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
                ' The full path including server and namespace; it is Nothing for an object that
                ' has no path, such as an embedded one.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
