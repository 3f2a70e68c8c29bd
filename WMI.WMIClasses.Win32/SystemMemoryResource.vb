' Wraps instances of the WMI class Win32_SystemMemoryResource in the root\CimV2 namespace as a
' designer-visible component with typed, read-only properties. Each wrapper keeps one current
' object, curObj. That object is either a bound ManagementObject, which can be committed or
' deleted, or an embedded ManagementBaseObject, for which Scope, Path and CommitObject do nothing;
' every typed getter reads curObj by WMI property name. Constructors and the Path setter first
' check the class name against __CLASS and __DERIVATION. The shared GetInstances and
' CreateInstance pick a scope from the argument, then the shared StaticScope, then a new
' root\CimV2 scope, and return results through a nested collection that wraps each raw object when
' it is read. Two shared helpers convert between DMTF datetime strings and Date values using the
' local UTC offset.
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization


Public Class SystemMemoryResource
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Namespace that CreateInstance uses when no StaticScope is set; OriginatingNamespace,
    ''' ConstructPath and GetInstances write the same literal themselves.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Fallback class name: ManagementClassName returns it when no object is bound or __CLASS is
    ''' empty, and CreateInstance builds its ManagementPath from it.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_SystemMemoryResource"
    
    ''' <summary>
    ''' Wrapper over the same object that curObj points to, giving typed access to its
    ''' double-underscore system properties.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Set only by the non-embedded constructors; Scope, Path, CommitObject and Delete all go
    ''' through this field.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    Private AutoCommitProp As Boolean = true
    
    ''' <summary>
    ''' Holds the object passed to the ManagementBaseObject constructor and stays Nothing for bound
    ''' instances.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Single source for every typed getter: it points to PrivateLateBoundObject for bound
    ''' instances or to embeddedObj for embedded ones.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor runs; Scope, Path and CommitObject test
    ''' it so they never touch PrivateLateBoundObject, which is Nothing in that mode.
    ''' </summary>
    Private isEmbedded As Boolean = false
    
    ''' <summary>
    ''' Shared by all instances. Only the shared GetInstances and CreateInstance read it, and only
    ''' when no scope argument is given; the instance constructors never consult it.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    '''<summary>Initializes a new instance of the <see cref='SystemMemoryResource'/> class, internally binding to a default WMI path.
    '''</summary>
    Public Sub New()
        ' Passing Nothing for path skips the class check, so the object starts with an empty path
        ' until Path is assigned.
        Me.New(Nothing, Nothing, Nothing)
    End Sub
    
    ''' <summary>
    ''' Nothing is passed for the scope here, so the ManagementObject gets a default scope and
    ''' StaticScope plays no part.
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
    ''' Main constructor that the other path-based overloads delegate to. The class check runs only
    ''' when a path is given, and a mismatch raises ArgumentException before any object is stored.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' curObj is set last, so every getter reads from this same bound ManagementObject built
        ' from the caller's scope, path and options.
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Wraps an object that has already been retrieved, such as a query result. The check inspects
    ''' the object's own __CLASS and __DERIVATION, so an instance of a subclass is also accepted.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        If CheckIfProperClass(theObject) = true Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Marks the wrapper as embedded, which makes Scope and Path return Nothing and turns
    ''' CommitObject into a no-op. Visual Basic overload resolution picks the ManagementObject
    ''' constructor when the argument's static type is ManagementObject, so this one runs only for
    ''' arguments typed as ManagementBaseObject.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        If CheckIfProperClass(theObject) = true Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Returns the fixed namespace literal no matter which scope the object was actually bound
    ''' with.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property
    
    ''' <summary>
    ''' Prefers the live object's __CLASS, so an instance of a subclass reports its own class. The
    ''' constructors call this through CheckIfProperClass before curObj is set, so during
    ''' construction it always yields CreatedClassName, while later Path assignments compare against
    ''' the current object's class.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    ' Reading __CLASS goes through the WMI object, so an unbound or missing
                    ' instance can fail here rather than fall back.
                    strRet = CType(Me.curObj("__CLASS"),String)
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
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    ''' <summary>
    ''' Exposes curObj directly, so callers can read or change WMI properties that have no typed
    ''' wrapper here; for embedded instances this is the embedded object.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return Me.curObj
        End Get
    End Property
    
    ''' <summary>
    ''' An embedded object has no scope of its own: the getter returns Nothing and the setter
    ''' ignores the value without error.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    ''' <summary>
    ''' For embedded instances both the getter and the setter do nothing.
    ''' </summary>
    <Browsable(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' The check passes Nothing for scope and options. When the new path names another
                ' class, a ManagementObject is built on that path with a default scope so its
                ' __CLASS and __DERIVATION can be read.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Assigning this changes the scope of every later GetInstances or CreateInstance call in the
    ''' process that passes no scope; existing wrappers keep the scope they already have.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The Caption property is a short textual description (one-line string) of t"& _
        "he object.")>  _
    Public ReadOnly Property Caption() As String
        Get
            ' String getters return Nothing when the WMI value is null, because converting Nothing
            ' to String with CType yields Nothing.
            Return CType(Me.curObj("Caption"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("CreationClassName indicates the name of the class or the subclass used in"& _
        " the creation of an instance. When used with the other key properties of this c"& _
        "lass, this property allows all instances of this class and its subclasses to be"& _
        " uniquely identified.")>  _
    Public ReadOnly Property CreationClassName() As String
        Get
            Return CType(Me.curObj("CreationClassName"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The scoping computer system's creation class name property.")>  _
    Public ReadOnly Property CSCreationClassName() As String
        Get
            Return CType(Me.curObj("CSCreationClassName"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The scoping computer system's name.")>  _
    Public ReadOnly Property CSName() As String
        Get
            Return CType(Me.curObj("CSName"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The Description property provides a textual description of the object. ")>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(Me.curObj("Description"),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Lets callers tell a stored zero from a missing value, since EndingAddress reports null as 0;
    ''' ShouldSerializeEndingAddress relies on it.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsEndingAddressNull() As Boolean
        Get
            If (Me.curObj("EndingAddress") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' A null value comes back as 0, which only IsEndingAddressNull can tell apart from a real zero
    ''' address.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The EndingAddress property contains the ending address of memory mapped I"& _
        "/O")>  _
    Public ReadOnly Property EndingAddress() As System.UInt64
        Get
            If (Me.curObj("EndingAddress") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return CType(Me.curObj("EndingAddress"),UInt64)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (Me.curObj("InstallDate") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The raw value is a DMTF datetime string that ToDateTime turns into local time; null becomes
    ''' DateTime.MinValue, so IsInstallDateNull is needed to tell the two cases apart. A malformed
    ''' string surfaces as ArgumentOutOfRangeException from ToDateTime.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The InstallDate property is datetime value indicating when the object was"& _
        " installed. A lack of a value does not indicate that the object is not installe"& _
        "d.")>  _
    Public ReadOnly Property InstallDate() As Date
        Get
            If (Not (Me.curObj("InstallDate")) Is Nothing) Then
                Return ToDateTime(CType(Me.curObj("InstallDate"),String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The Name property defines the label by which the object is known. When su"& _
        "bclassed, the Name property can be overridden to be a Key property.")>  _
    Public ReadOnly Property Name() As String
        Get
            Return CType(Me.curObj("Name"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsStartingAddressNull() As Boolean
        Get
            If (Me.curObj("StartingAddress") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Same null-to-zero rule as EndingAddress; IsStartingAddressNull tells the two cases apart.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The StartingAddress property contains the starting address of memory mappe"& _
        "d I/O. The hardware resource identifier property should be set to this value to"& _
        " construct the mapped I/O resource key.")>  _
    Public ReadOnly Property StartingAddress() As System.UInt64
        Get
            If (Me.curObj("StartingAddress") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return CType(Me.curObj("StartingAddress"),UInt64)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The Status property is a string indicating the current status of the obje"& _
        "ct. Various operational and non-operational statuses can be defined. Operationa"& _
        "l statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an el"& _
        "ement may be functioning properly but predicting a failure in the near future. "& _
        "An example is a SMART-enabled hard drive. Non-operational statuses can also be "& _
        "specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Servic"& _
        "e"", could apply during mirror-resilvering of a disk, reload of a user permission"& _
        "s list, or other administrative work. Not all such work is on-line, yet the man"& _
        "aged element is neither ""OK"" nor in one of the other states.")>  _
    Public ReadOnly Property Status() As String
        Get
            Return CType(Me.curObj("Status"),String)
        End Get
    End Property
    
    ''' <summary>
    ''' The quick test compares the path's ClassName with ManagementClassName, ignoring case under
    ''' the invariant culture. On a mismatch, or when path is Nothing, it builds a ManagementObject
    ''' from the same three arguments and hands it to the object overload, whose property reads need
    ''' the instance to be reachable in WMI.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' Accepts the object when its __CLASS equals ManagementClassName, or when any entry of its
    ''' __DERIVATION ancestor list does. For example, a subclass whose __DERIVATION lists
    ''' Win32_SystemMemoryResource passes, while an unrelated class whose ancestors never include
    ''' that name fails.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' A missing __DERIVATION value leaves parentClasses as Nothing, and the result is
            ' false.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' The ComponentModel ShouldSerialize naming convention finds this method by name. Returning
    ''' false makes the property descriptor report nothing to serialize, which
    ''' WMIValueTypeConverter.ConvertTo then shows as an empty string.
    ''' </summary>
    Private Function ShouldSerializeEndingAddress() As Boolean
        If (Me.IsEndingAddressNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Parses a 25-character DMTF datetime into a local Date. Input that is null, empty, of the
    ''' wrong length or unparsable, or that has a negative field, raises
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As Date
        ' Each component starts from DateTime.MinValue, so a field written as asterisks resolves
        ' to 1 for year, month and day and to 0 for hour, minute and second.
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
        Dim tempString As String = dmtfDate
        Dim dt As System.DateTime = System.DateTime.MinValue
        Dim tempStr As String = String.Empty
        If (tempString Is Nothing) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (tempString.Length = 0) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        ' The layout is fixed: 14 digits for date and time, a dot at index 14, six microsecond
        ' digits, a sign at index 21 and three offset digits.
        If (tempString.Length <> 25) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        Try 
            tempStr = tempString.Substring(0, 4)
            If (String.CompareOrdinal("****", tempStr) <> 0) Then
                year = Int32.Parse(tempStr)
            End If
            tempStr = tempString.Substring(4, 2)
            If (String.CompareOrdinal("**", tempStr) <> 0) Then
                month = Int32.Parse(tempStr)
            End If
            tempStr = tempString.Substring(6, 2)
            If (String.CompareOrdinal("**", tempStr) <> 0) Then
                day = Int32.Parse(tempStr)
            End If
            tempStr = tempString.Substring(8, 2)
            If (String.CompareOrdinal("**", tempStr) <> 0) Then
                hour = Int32.Parse(tempStr)
            End If
            tempStr = tempString.Substring(10, 2)
            If (String.CompareOrdinal("**", tempStr) <> 0) Then
                minute = Int32.Parse(tempStr)
            End If
            tempStr = tempString.Substring(12, 2)
            If (String.CompareOrdinal("**", tempStr) <> 0) Then
                second = Int32.Parse(tempStr)
            End If
            ' Characters 15 to 20 hold microseconds, and multiplying by 10 gives ticks: 123456
            ' becomes 1234560 ticks, or 0.123456 seconds.
            tempStr = tempString.Substring(15, 6)
            If (String.CompareOrdinal("******", tempStr) <> 0) Then
                ticks = (Int64.Parse(tempStr)*10)
            End If
            ' Int32.Parse accepts a leading minus, so a two-character field such as -1 parses and
            ' must be rejected here.
            If ((((((((year < 0)  _
                        OrElse (month < 0))  _
                        OrElse (day < 0))  _
                        OrElse (hour < 0))  _
                        OrElse (minute < 0))  _
                        OrElse (minute < 0))  _
                        OrElse (second < 0))  _
                        OrElse (ticks < 0)) Then
                Throw New System.ArgumentOutOfRangeException
            End If
        Catch e As System.Exception
            e = e
            Throw New System.ArgumentOutOfRangeException
        End Try
        ' Combinations that parse but are invalid, such as month 13 or second 61, throw
        ' ArgumentOutOfRangeException from the DateTime constructor outside the Try.
        initializer = New System.DateTime(year, month, day, hour, minute, second, 0)
        dt = initializer
        dt = dt.AddTicks(ticks)
        ' The local offset is taken at the parsed time, so any daylight saving in force on that
        ' date is included.
        Dim tempTimeSpan As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dt)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        Dim UTCOffsetInMinutes As Long = CType((tempTimeSpan.Ticks/TimeSpan.TicksPerMinute),Int64)
        ' When the three offset digits are asterisks, the time is returned unadjusted, as if it
        ' were already local.
        tempStr = tempString.Substring(22, 3)
        If (String.CompareOrdinal(tempStr, "***") <> 0) Then
            ' Reads the sign together with the three digits, so text such as -300 or +060 parses
            ' as a signed source offset in minutes.
            tempStr = tempString.Substring(21, 4)
            Try 
                UTCOffset = Int32.Parse(tempStr)
            Catch e As System.Exception
                e = e
                Throw New System.ArgumentOutOfRangeException
            End Try
            ' Shifts the time from the source offset to the local one. Example: 10:00 with +060 on
            ' a machine at +120 gives 120 - 60 = 60 minutes, so the result is 11:00 local.
            OffsetToBeAdjusted = (UTCOffsetInMinutes - UTCOffset)
            dt = dt.AddMinutes(CType(OffsetToBeAdjusted,Double))
        End If
        Return dt
    End Function
    
    ''' <summary>
    ''' Inverse of ToDateTime: writes the date as a 25-character DMTF string whose offset is the
    ''' local UTC offset for that date, as a signed three-digit count of minutes.
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As Date) As String
        Dim utcString As String = String.Empty
        Dim tempTimeSpan As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim UTCOffsetInMinutes As Long = CType((tempTimeSpan.Ticks/TimeSpan.TicksPerMinute),Int64)
        ' An offset of more than three digits cannot fit the field, so the date is converted to
        ' UTC and written with +000.
        If (Math.Abs(UTCOffsetInMinutes) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            ' Positive offsets are padded to three digits: +330 minutes stays 330, and +60 becomes
            ' +060.
            If (tempTimeSpan.Ticks >= 0) Then
                utcString = String.Concat("+", CType((tempTimeSpan.Ticks/TimeSpan.TicksPerMinute),Int64).ToString.PadLeft(3, Char.Parse("0")))
            Else
                ' For a negative offset the minus sign is cut off the number's text and written
                ' before the padding, so -60 becomes -060 rather than 0-60.
                Dim tmp As String = UTCOffsetInMinutes.ToString
                utcString = String.Concat("-", tmp.Substring(1, (tmp.Length - 1)).PadLeft(3, Char.Parse("0")))
            End If
        End If
        ' Each component is zero-padded to a fixed width, so year 987 becomes 0987 and month 3
        ' becomes 03.
        Dim dmtfDateTime As String = CType([date].Year,String).PadLeft(4, Char.Parse("0"))
        dmtfDateTime = (dmtfDateTime + CType([date].Month,String).PadLeft(2, Char.Parse("0")))
        dmtfDateTime = (dmtfDateTime + CType([date].Day,String).PadLeft(2, Char.Parse("0")))
        dmtfDateTime = (dmtfDateTime + CType([date].Hour,String).PadLeft(2, Char.Parse("0")))
        dmtfDateTime = (dmtfDateTime + CType([date].Minute,String).PadLeft(2, Char.Parse("0")))
        dmtfDateTime = (dmtfDateTime + CType([date].Second,String).PadLeft(2, Char.Parse("0")))
        dmtfDateTime = (dmtfDateTime + ".")
        ' Truncating to whole seconds leaves only the sub-second ticks in the difference computed
        ' below.
        Dim dtTemp As System.DateTime = New System.DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' (ticks * 1000) / 10000 equals ticks / 10, which is microseconds within the second.
        ' The division is integer division and drops the remainder, so 1234567 ticks gives
        ' 123456.
        Dim microsec As Long = ((([date].Ticks - dtTemp.Ticks)*1000)  _
                    \TimeSpan.TicksPerMillisecond)
        Dim strMicrosec As String = microsec.ToString
        ' The tick difference is under one second, so microsec is below 1000000 and has at most
        ' six digits.
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        ' Padding keeps the field six characters wide: 5000 ticks gives microsec 500, written as
        ' 000500.
        dmtfDateTime = (dmtfDateTime + strMicrosec.PadLeft(6, Char.Parse("0")))
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function
    
    ''' <summary>
    ''' Lets the designer and WMIValueTypeConverter treat a null InstallDate as having no value
    ''' instead of showing DateTime.MinValue.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (Me.IsInstallDateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same role as ShouldSerializeEndingAddress, for StartingAddress.
    ''' </summary>
    Private Function ShouldSerializeStartingAddress() As Boolean
        If (Me.IsStartingAddressNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Writes the bound object back with ManagementObject.Put. The typed properties are read-only,
    ''' so changes reach the object through LateBoundObject; embedded instances have no bound
    ''' object, and the call does nothing.
    ''' </summary>
    <Browsable(true)>  _
    Public Sub CommitObject()
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Returns the namespace-qualified class path as a fixed string.
    ''' </summary>
    Private Shared Function ConstructPath() As String
        Dim strPath As String = "root\CimV2:Win32_SystemMemoryResource"
        Return strPath
    End Function
    
    '''<summary>Returns a collection of WMI objects.
    '''</summary>
    Public Overloads Shared Function GetInstances() As SystemMemoryResourceCollection
        ' Nothing is cast to the scope and options types so that the call binds to the enumeration
        ' overload rather than to the condition or selected-properties overloads.
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    Public Overloads Shared Function GetInstances(ByVal condition As String) As SystemMemoryResourceCollection
        ' Passing Nothing as the scope sends the call to the query-based overload, which resolves
        ' the scope from StaticScope or root\CimV2.
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As SystemMemoryResourceCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SystemMemoryResourceCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Lists every instance of the class through ManagementClass.GetInstances without filtering.
    ''' The scope comes from the argument, then StaticScope, then a new scope on root\CimV2.
    ''' </summary>
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As SystemMemoryResourceCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        pathObj.ClassName = "Win32_SystemMemoryResource"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' The default options set EnsureLocatable so that returned objects carry a path, which
        ' Path, CommitObject and Delete use on the wrapped results; options from the caller are
        ' used as given.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New SystemMemoryResourceCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As SystemMemoryResourceCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As SystemMemoryResourceCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Builds a WQL SELECT from the class name, the optional condition and the optional property
    ''' list and runs it through ManagementObjectSearcher. Unlike the enumeration overload, it
    ''' always uses new options with EnsureLocatable set and ignores any options the caller might
    ''' want.
    ''' </summary>
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SystemMemoryResourceCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' With selectedProperties given, the query asks WMI only for those properties, so the
        ' typed getters for the other properties may not have data.
        Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SystemMemoryResource", condition, selectedProperties))
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        ' Get returns a ManagementObjectCollection; the wrapper delays building
        ' SystemMemoryResource objects until enumeration or CopyTo.
        Return New SystemMemoryResourceCollection(ObjectSearcher.Get)
    End Function
    
    ''' <summary>
    ''' Creates a new, unsaved instance from the class definition in the resolved scope, using
    ''' CreatedWmiNamespace when no StaticScope is set. Nothing is written to WMI until CommitObject
    ''' calls Put. ManagementClass.CreateInstance returns a ManagementObject, so the bound
    ''' constructor runs and the wrapper is not embedded.
    ''' </summary>
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As SystemMemoryResource
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Return New SystemMemoryResource(New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing).CreateInstance)
    End Function
    
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the WMI instance that the bound object refers to.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Adapts a ManagementObjectCollection to ICollection and wraps each raw ManagementObject in a
    ''' new SystemMemoryResource only when it is read. Every access builds a new wrapper, so two
    ''' reads of the same item give distinct objects over the same WMI data.
    ''' </summary>
    Public Class SystemMemoryResourceCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
        <Browsable(false)>  _
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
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
                ' locking on it does not coordinate with code that locks the raw collection.
                Return Me
            End Get
        End Property
        
        ''' <summary>
        ''' Copies the raw objects first, then replaces each copied slot with a wrapper. Every
        ''' copied element is cast to ManagementObject during that pass.
        ''' </summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            ' Walks only the slots just filled, from index to index + Count - 1. The target array
            ' must accept both ManagementObject and SystemMemoryResource values, as an Object
            ' array does.
            Do While (i < (index + Me.ObjectCollection.Count))
                array.SetValue(New SystemMemoryResource(CType(array.GetValue(i),System.Management.ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New SystemMemoryResourceEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        ''' <summary>
        ''' Forwards MoveNext and Reset to the raw ManagementObject enumerator and wraps items only
        ''' in Current.
        ''' </summary>
        Public Class SystemMemoryResourceEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Builds a new wrapper on every read of Current; the cast expects each raw
                    ' item to be a ManagementObject.
                    Return New SystemMemoryResource(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ''' <summary>
    ''' Type converter attached to the address and InstallDate properties. It forwards every
    ''' operation to the default converter for the property's type and changes only ConvertTo, so
    ''' that a property whose ShouldSerialize method returns false shows as an empty string instead
    ''' of 0 or DateTime.MinValue.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Private baseConverter As System.ComponentModel.TypeConverter
        
        ''' <summary>
        ''' The converter is created with the property's type, so baseConverter becomes the UInt64
        ''' converter for the address properties and the DateTime converter for InstallDate.
        ''' </summary>
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' context is Nothing outside a designer or property grid, and conversion then always
            ' goes to baseConverter. ShouldSerializeValue consults the private ShouldSerialize
            ' methods, such as ShouldSerializeInstallDate.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' Gives typed read-only access to the double-underscore WMI system properties of the wrapped
    ''' object, such as __CLASS and __PATH. ExpandableObjectConverter lets a property grid expand
    ''' this object under SystemProperties.
    ''' </summary>
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Converting Nothing to Integer with CType yields 0, so an absent numeric system
                ' property reads as 0.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Ancestor class names of the object, the same list that CheckIfProperClass
                ' searches for the class name.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
