Imports System.ComponentModel
Imports System.Management
Imports System.Globalization


'''<summary>
'''The Win32_IP4PersistedRouteTable WMI class represents the ipPersistedRouteTable object of IP Forwarding Table MIB related to IPv4.IP Routing provides information about the current state of the IPv4 persistent routing database table on the local node.
'''</summary>
Public Class IP4PersistedRouteTable
    Inherits System.ComponentModel.Component
    
    Private PrivateSystemProperties As ManagementSystemProperties
    
    '''<summary>
    '''The WMI object this instance is bound to when it is not embedded.
    '''</summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    '''<summary>
    '''Flag that is returned and set by the AutoCommit property.
    '''</summary>
    Private AutoCommitProp As Boolean
    
    '''<summary>
    '''Private variable to hold the embedded property representing the instance.
    '''</summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    '''<summary>
    '''The current WMI object used to read the class member properties.
    '''</summary>
    Private curObj As System.Management.ManagementBaseObject
    
    '''<summary>
    '''Flag to indicate if the instance is an embedded object.
    '''</summary>
    Private isEmbedded As Boolean
    
    '''<summary>
    '''WMI namespace in which current class is scoped
    '''</summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    '''<summary>
    '''Name of the current WMI class 
    '''</summary>
    Private Shared CreatedClassName As String = "Win32_IP4PersistedRouteTable"
    
    '''<summary>
    '''Default static scope for all instances.
    '''</summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    '''<summary>
    '''Initializes a new instance of the IP4PersistedRouteTable class representing a WMI Class.
    '''</summary>
    Public Sub New()
        Me.New(Nothing, Nothing, Nothing)
    End Sub
    
    '''<summary>
    '''Initializes a new instance of the IP4PersistedRouteTable class representing a WMI Instance.
    '''</summary>
    Public Sub New(ByVal keyDestination As String, ByVal keyMask As String, ByVal keyMetric1 As Integer, ByVal keyNextHop As String)
        Me.New(Nothing, New System.Management.ManagementPath(IP4PersistedRouteTable.ConstructPath(keyDestination, keyMask, keyMetric1, keyNextHop)), Nothing)
    End Sub
    
    '''<summary>
    '''Initializes a new instance of the IP4PersistedRouteTable class representing a WMI Instance, bound to the WMI class in the specified namespace.
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyDestination As String, ByVal keyMask As String, ByVal keyMetric1 As Integer, ByVal keyNextHop As String)
        Me.New(mgmtScope, New System.Management.ManagementPath(IP4PersistedRouteTable.ConstructPath(keyDestination, keyMask, keyMetric1, keyNextHop)), Nothing)
    End Sub
    
    '''<summary>
    '''Initializes a new instance of the IP4PersistedRouteTable class representing a WMI Instance.
    '''</summary>
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub
    
    '''<summary>
    '''Initializes a new instance of the IP4PersistedRouteTable class representing a WMI Instance, bound to the WMI class in the specified namespace.
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub
    
    '''<summary>
    '''Initializes a new instance of the IP4PersistedRouteTable class representing a WMI Instance, bound to the WMI class in the default namespace.
    '''</summary>
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub
    
    '''<summary>
    '''Initializes a new instance of the IP4PersistedRouteTable class representing a WMI Instance, bound to the WMI class in the specified namespace.
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        If (Not (path) Is Nothing) Then
            ' The class check runs before the bound object is created. Inside this check
            ' curObj is still Nothing, so the comparison uses the static class name.
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        ' With a Nothing path, the check above is skipped and the object is created unbound,
        ' representing the class rather than a specific route.
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        ' The system properties and curObj both refer to this same object, so they always show
        ' the same state.
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        Me.curObj = PrivateLateBoundObject
    End Sub
    
    '''<summary>
    '''Initializes a new instance of the IP4PersistedRouteTable class representing a WMI Instance, bound to the WMI class in the specified namespace.
    '''</summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        ' Accepts an object of this class or of any class derived from it. Anything else
        ' throws instead of being wrapped.
        If (CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '''<summary>
    '''Initializes a new instance of the IP4PersistedRouteTable class representing a WMI Instance, bound to the WMI class in the specified namespace.
    '''</summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        ' A base object is treated as embedded: it has no path of its own, so Scope and Path
        ' return Nothing, setting them does nothing, and CommitObject does not write it.
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        If (CheckIfProperClass(theObject) = true) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String 
        Get
            ' This is a fixed value and is not read from the bound object.
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String 
        Get
            ' The class name is read from the bound object when it has a class path, so a
            ' derived class reports its own name. The static name is used when nothing is
            ' bound or the name is empty.
            Dim strRet As String = CreatedClassName
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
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
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties 
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject 
        Get
            Return Me.curObj
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope 
        Get
            If (Not (Me.isEmbedded) = true) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            ' For an embedded instance the assignment is ignored without error, since there is
            ' no bound object to rescope.
            If (Not (Me.isEmbedded) = true) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean 
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    <Browsable(true)>  _
    Public Property Path() As System.Management.ManagementPath 
        Get
            If (Not (Me.isEmbedded) = true) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' For an embedded instance the assignment is ignored. Otherwise the new path must
            ' name this class or a subclass before the object is rebound.
            If (Not (Me.isEmbedded) = true) Then
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope 
        Get
            ' This scope is shared by all instances. GetInstances and CreateInstance use it
            ' whenever no scope is given, so changing it affects every later call.
            Return IP4PersistedRouteTable.statMgmtScope
        End Get
        Set
            IP4PersistedRouteTable.statMgmtScope = value
        End Set
    End Property
    
    '''<summary>
    '''The Caption property is a short textual description (one-line string) of the object.
    '''</summary>
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <Description("The Caption property is a short textual description (one-line string) of the object.")>  _
    Public ReadOnly Property Caption() As String 
        Get
            Return CType(Me.curObj("Caption"),String)
        End Get
    End Property
    
    '''<summary>
    '''The Description property provides a textual description of the object. 
    '''</summary>
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <Description("The Description property provides a textual description of the object. ")>  _
    Public ReadOnly Property Description() As String 
        Get
            Return CType(Me.curObj("Description"),String)
        End Get
    End Property
    
    '''<summary>
    '''The Destination property contains the destination IP address for this persisted route.
    '''</summary>
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <Description("The Destination property contains the destination IP address for this persisted route.")>  _
    Public ReadOnly Property Destination() As String 
        Get
            Return CType(Me.curObj("Destination"),String)
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsInstallDateNull() As Boolean 
        Get
            If (Me.curObj("InstallDate") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.
    '''</summary>
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverter(GetType(IP4PersistedRouteTable.WMIValueTypeConverter))>  _
    <Description("The InstallDate property is datetime value indicating when the object was installed. A lack "& _ 
        "of a value does not indicate that the object is not installed.")>  _
    Public ReadOnly Property InstallDate() As System.DateTime 
        Get
            ' A missing date is returned as DateTime.MinValue. Use IsInstallDateNull to tell
            ' it apart from a real value.
            If (Not (Me.curObj("InstallDate")) Is Nothing) Then
                Return IP4PersistedRouteTable.ToDateTime(CType(Me.curObj("InstallDate"),String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    '''<summary>
    '''The Mask property contains the mask used in this persisted entry. Masks should be logical-ANDed with the destination address before being compared to the value in the ipRouteDest field.
    '''</summary>
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <Description("The Mask property contains the mask used in this persisted entry. Masks should be logical-"& _ 
        "ANDed with the destination address before being compared to the value in the ipR"& _ 
        "outeDest field.")>  _
    Public ReadOnly Property Mask() As String 
        Get
            Return CType(Me.curObj("Mask"),String)
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsMetric1Null() As Boolean 
        Get
            If (Me.curObj("Metric1") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''The Metric1 property contains the primary routing metric for this persisted route. The semantics of this metric are determined by the routing protocol specified in the route's ipRouteProto value. If this metric is not used, its value should be set to -1.
    '''</summary>
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverter(GetType(IP4PersistedRouteTable.WMIValueTypeConverter))>  _
    <Description("The Metric1 property contains the primary routing metric for this persisted route. The sem"& _ 
        "antics of this metric are determined by the routing protocol specified in the rou"& _ 
        "te's ipRouteProto value. If this metric is not used, its value should be set to "& _ 
        "-1.")>  _
    Public ReadOnly Property Metric1() As Integer 
        Get
            ' A missing metric is returned as 0, which can also be a real metric value. Use
            ' IsMetric1Null to tell the two cases apart.
            If (Me.curObj("Metric1") Is Nothing) Then
                Return System.Convert.ToInt32(0)
            Else
                Return CType(Me.curObj("Metric1"),Integer)
            End If
        End Get
    End Property
    
    '''<summary>
    '''The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.
    '''</summary>
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <Description("The Name property defines the label by which the object is known. When subclassed, the Nam"& _ 
        "e property can be overridden to be a Key property.")>  _
    Public ReadOnly Property Name() As String 
        Get
            Return CType(Me.curObj("Name"),String)
        End Get
    End Property
    
    '''<summary>
    '''The NextHop property contains the IP address of the next hop of this persisted route. (In the case of a route bound to an interface that is realized via a broadcast media, the value of this field is the agent's IP address on that interface.).
    '''</summary>
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <Description("The NextHop property contains the IP address of the next hop of this persisted route. (In t"& _ 
        "he case of a route bound to an interface that is realized via a broadcast media, "& _ 
        "the value of this field is the agent's IP address on that interface.).")>  _
    Public ReadOnly Property NextHop() As String 
        Get
            Return CType(Me.curObj("NextHop"),String)
        End Get
    End Property
    
    '''<summary>
    '''The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are "OK", "Degraded" and "Pred Fail". "Pred Fail" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are "Error", "Starting", "Stopping" and "Service". The latter, "Service", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither "OK" nor in one of the other states.
    '''</summary>
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <Description("The Status property is a string indicating the current status of the object. Various opera"& _ 
        "tional and non-operational statuses can be defined. Operational statuses are """&"OK"""& _ 
        ", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functio"& _ 
        "ning properly but predicting a failure in the near future. An example is a SMART-"& _ 
        "enabled hard drive. Non-operational statuses can also be specified. These are ""E"& _ 
        "rror"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply d"& _ 
        "uring mirror-resilvering of a disk, reload of a user permissions list, or other "& _ 
        "administrative work. Not all such work is on-line, yet the managed element is nei"& _ 
        "ther ""OK"" nor in one of the other states.")>  _
    Public ReadOnly Property Status() As String 
        Get
            Return CType(Me.curObj("Status"),String)
        End Get
    End Property
    
    '''<summary>
    '''Checks if the WMI object corresponding to the path specified is the proper WMI class
    '''</summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As  _
            System.Management.ManagementScope, ByVal path As System.Management.ManagementPath,  _
            ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' If the path already names this class, the check succeeds without contacting WMI.
        ' Otherwise the object is fetched so that its class and ancestors can be inspected.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    '''<summary>
    '''Checks if the WMI object specified is the proper WMI class
    '''</summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists every ancestor class, so an object of a class derived from
            ' this one is also accepted.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim iter As Integer = 0
                iter = 0
                Do While (iter < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(iter),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    iter = (iter + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    '''<summary>
    '''Converts from DMTF string date to DateTime format
    '''</summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As System.DateTime
        ' Parses a DMTF datetime string into local time. Null, empty or wrongly sized input
        ' throws ArgumentOutOfRangeException.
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
        Dim total As Long = -1
        Dim strDate As String = "*"
        Dim utcOffset As System.TimeSpan = System.TimeSpan.MinValue
        Dim offset As Long = 0
        Dim valueDate As System.DateTime = System.DateTime.MinValue
        strDate = dmtfDate
        valueDate = System.DateTime.MinValue
        Dim tempString As String = String.Empty
        If (strDate Is Nothing) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (strDate.Length = 0) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        ' A DMTF datetime is exactly 25 characters: yyyymmddHHMMSS, a dot at position 14, six
        ' microsecond digits, then a sign and three offset-minute digits. Any other length is
        ' rejected before any parsing.
        If (strDate.Length <> 25) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        tempString = strDate
        Try 
            tempString = strDate.Substring(0, 4)
            ' A field made only of asterisks means "unspecified". That component keeps its
            ' DateTime.MinValue default, which is year 1, month 1, day 1 and zero time.
            If (String.CompareOrdinal("****", tempString) <> 0) Then
                year = Integer.Parse(tempString)
            End If
            tempString = strDate.Substring(4, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                month = Integer.Parse(tempString)
            End If
            tempString = strDate.Substring(6, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                day = Integer.Parse(tempString)
            End If
            tempString = strDate.Substring(8, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                hour = Integer.Parse(tempString)
            End If
            tempString = strDate.Substring(10, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                minute = Integer.Parse(tempString)
            End If
            tempString = strDate.Substring(12, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                second = Integer.Parse(tempString)
            End If
            tempString = strDate.Substring(15, 6)
            If (String.CompareOrdinal("******", tempString) <> 0) Then
                ' One tick is 100 nanoseconds, so microseconds are multiplied by 10 to get
                ' ticks. For example, "000123" gives 1230 ticks.
                ticks = (CType(Long.Parse(tempString),Double) * 10)
            End If
            If ((year < 0)  _
                        OrElse ((month < 0)  _
                        OrElse ((day < 0)  _
                        OrElse ((hour < 0)  _
                        OrElse ((minute < 0)  _
                        OrElse ((minute < 0)  _
                        OrElse ((second < 0)  _
                        OrElse (ticks < 0)))))))) Then
                Throw New System.ArgumentOutOfRangeException
            End If
        Catch e As System.Exception
            e = e
            Throw New System.ArgumentOutOfRangeException
        End Try
        ' Milliseconds are passed as 0 because the sub-second part is added next as ticks,
        ' which keeps full microsecond precision.
        valueDate = New System.DateTime(year, month, day, hour, minute, second, 0)
        valueDate = valueDate.AddTicks(ticks)
        ' The offset is taken for the parsed date itself, so a daylight-saving offset applies
        ' only to dates that fall inside it.
        utcOffset = System.TimeZone.CurrentTimeZone.GetUtcOffset(valueDate)
        offset = 0
        ' GetUtcOffset returns ticks and 600000000 ticks make one minute, so this is the local
        ' offset in minutes. For example, an offset of +5:30 gives 330.
        total = (utcOffset.Ticks / System.TimeSpan.TicksPerMinute)
        tempString = strDate.Substring(22, 3)
        ' If positions 22 to 24 are asterisks, the offset is unspecified and the value is
        ' returned as parsed, with no zone shift.
        If (String.CompareOrdinal(tempString, "***") <> 0) Then
            ' The parse starts at position 21 so the sign is kept. "+060" parses to 60 and
            ' "-300" to -300.
            tempString = strDate.Substring(21, 4)
            Try 
                offset = Integer.Parse(tempString)
            Catch ex As System.Exception
                ex = ex
                Throw New System.ArgumentOutOfRangeException
            End Try
            ' The string's own offset is taken away from the local offset, which moves the
            ' value from the string's zone into local time. For example,
            ' "20040115103000.000000+060" read where the local offset is 0 gives total -60, so
            ' 10:30 becomes 09:30.
            total = (total - offset)
            valueDate = valueDate.AddMinutes(CType(total,Double))
            Return valueDate
        End If
        Return valueDate
    End Function
    
    '''<summary>
    '''Converts to DMTF datetime string format from a DateTime object
    '''</summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As System.DateTime) As String
        ' Builds a 25-character DMTF string from a date, using the current time zone's offset
        ' for that date.
        Dim dmtfDateTime As String = String.Empty
        Dim utcString As String = String.Empty
        Dim utcOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim offset As Long = (utcOffset.Ticks / System.TimeSpan.TicksPerMinute)
        Dim valueDate As System.DateTime
        ' The offset field holds only three digits. When the offset in minutes exceeds 999,
        ' the date is converted to UTC and written with "+000" instead.
        If (System.Math.Abs(offset) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        ElseIf (utcOffset.Ticks >= 0) Then
            utcString = String.Concat("+",(utcOffset.Ticks / System.TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c))
        Else
            ' The offset string carries its own minus sign, so the sign is stripped before
            ' padding. For example, -60 becomes "-060" and -300 becomes "-300".
            Dim tempOffsetMins As String = offset.ToString
            utcString = String.Concat("-",tempOffsetMins.Substring(1, (tempOffsetMins.Length - 1)).PadLeft(3, "0"c))
        End If
        Dim initializer As System.DateTime
        initializer = [date]
        Dim year As Integer = initializer.Year
        dmtfDateTime = year.ToString.PadLeft(4, "0"c)
        dmtfDateTime = (dmtfDateTime + initializer.Month.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + initializer.Day.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + initializer.Hour.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + initializer.Minute.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + initializer.Second.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ".")
        valueDate = New System.DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' The ticks left over after whole seconds are divided by 10 to get microseconds. For
        ' example, 1230 leftover ticks give 123, written as "000123".
        Dim microsec As Long = ((([date].Ticks - valueDate.Ticks) * 1000)  _
                    \ System.TimeSpan.TicksPerMillisecond)
        Dim tempString As String = microsec.ToString
        ' At most six digits are kept, because the microsecond field has a fixed width in the
        ' 25-character format.
        If (tempString.Length > 6) Then
            tempString = tempString.Substring(0, 6)
        End If
        dmtfDateTime = (dmtfDateTime + tempString.PadLeft(6, "0"c))
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function
    
    ''' <summary>
    ''' Found by name through ComponentModel. It keeps a missing InstallDate from being treated
    ''' as a real value.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (Me.IsInstallDateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Found by name through ComponentModel. It keeps a missing Metric1 from being treated as a
    ''' real value.
    ''' </summary>
    Private Function ShouldSerializeMetric1() As Boolean
        If (Me.IsMetric1Null = false) Then
            Return true
        End If
        Return false
    End Function
    
    '''<summary>
    '''Commits the object to the WMI namespace specified
    '''</summary>
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' Only a non-embedded instance is written, because an embedded object has no path to
        ' write to.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    '''<summary>
    '''Private method to construct the path from the KEY fields
    '''</summary>
    Private Shared Function ConstructPath(ByVal keyDestination As String, ByVal keyMask As String, ByVal keyMetric1 As Integer, ByVal keyNextHop As String) As String
        Dim strPath As String = "root\CimV2:Win32_IP4PersistedRouteTable"
        strPath = String.Concat(strPath, String.Concat(".Destination=", String.Concat("""", String.Concat(keyDestination.Replace("\", "\\").Replace("""", "\"""), """"))))
        strPath = String.Concat(strPath, String.Concat(",Mask=", String.Concat("""", String.Concat(keyMask.Replace("\", "\\").Replace("""", "\"""), """"))))
        strPath = String.Concat(strPath, String.Concat(",Metric1=", keyMetric1.ToString))
        strPath = String.Concat(strPath, String.Concat(",NextHop=", String.Concat("""", String.Concat(keyNextHop.Replace("\", "\\").Replace("""", "\"""), """"))))
        Return strPath
    End Function
    
    '''<summary>
    '''Enumerate all the current WMI instances of this class
    '''</summary>
    Public Shared Function GetInstances() As IP4PersistedRouteTableCollection
        Return IP4PersistedRouteTable.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    '''<summary>
    '''Enumerate all the current WMI instances of this class
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String) As IP4PersistedRouteTableCollection
        Return IP4PersistedRouteTable.GetInstances(Nothing, condition, Nothing)
    End Function
    
    '''<summary>
    '''Enumerate all the current WMI instances of this class
    '''</summary>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As IP4PersistedRouteTableCollection
        Return IP4PersistedRouteTable.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    '''<summary>
    '''Enumerate all the current WMI instances of this class
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As IP4PersistedRouteTableCollection
        Return IP4PersistedRouteTable.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    '''<summary>
    '''Enumerate all the current WMI instances of this class
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As IP4PersistedRouteTableCollection
        ' Scope precedence is the given scope, then StaticScope, then a new scope on
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (IP4PersistedRouteTable.statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = IP4PersistedRouteTable.statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        pathObj.ClassName = "Win32_IP4PersistedRouteTable"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' EnsureLocatable is set only when the caller passes no options, so each returned
        ' object carries a path that CommitObject and Delete can use. Caller-supplied options
        ' are used unchanged.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New IP4PersistedRouteTableCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    '''<summary>
    '''Enumerate all the current WMI instances of this class
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As IP4PersistedRouteTableCollection
        Return IP4PersistedRouteTable.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    '''<summary>
    '''Enumerate all the current WMI instances of this class
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As IP4PersistedRouteTableCollection
        Return IP4PersistedRouteTable.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    '''<summary>
    '''Enumerate all the current WMI instances of this class
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As IP4PersistedRouteTableCollection
        If (mgmtScope Is Nothing) Then
            If (IP4PersistedRouteTable.statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = IP4PersistedRouteTable.statMgmtScope
            End If
        End If
        ' The condition is used as the WHERE text of the query. With a Nothing condition and
        ' Nothing properties, every route is returned with all properties.
        Dim objectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_IP4PersistedRouteTable", condition, selectedProperties))
        ' These options always replace the searcher's defaults, so results stay locatable
        ' whatever the caller asked for.
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = true
        objectSearcher.Options = enumOptions
        Return New IP4PersistedRouteTableCollection(objectSearcher.Get)
    End Function
    
    '''<summary>
    '''Create a new instance of this class
    '''</summary>
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As IP4PersistedRouteTable
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (IP4PersistedRouteTable.statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = IP4PersistedRouteTable.CreatedWmiNamespace
        Else
            mgmtScope = IP4PersistedRouteTable.statMgmtScope
        End If
        Dim mPath As New System.Management.ManagementPath(IP4PersistedRouteTable.CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mPath, Nothing)
        ' The new instance exists only in memory until CommitObject writes it. It is a
        ' ManagementObject, so it is wrapped as non-embedded.
        Return New IP4PersistedRouteTable(tmpMgmtClass.CreateInstance)
    End Function
    
    '''<summary>
    '''Delete this WMI instance
    '''</summary>
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the route that the bound object's path identifies.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    '''<summary>
    '''Strongly-typed collection of IP4PersistedRouteTable instances
    '''</summary>
    Public Class IP4PersistedRouteTableCollection
        Implements ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        ''' <summary>
        ''' Wraps query results and gives each item back as an IP4PersistedRouteTable.
        ''' </summary>
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            Me.ObjectCollection = objCollection
        End Sub
        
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
                ' Locking on this wrapper does not lock the underlying
                ' ManagementObjectCollection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' The raw objects are copied first and then replaced in place by wrappers, so the
            ' target array must be able to hold both ManagementObject and
            ' IP4PersistedRouteTable elements, for example Object().
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer = 0
            i = index
            Do While (i < (index + Me.ObjectCollection.Count))
                array.SetValue(New IP4PersistedRouteTable(CType(array.GetValue(i),System.Management.ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New IP4PersistedRouteTableEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        Public Class IP4PersistedRouteTableEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Each read of Current creates a new wrapper, so two reads of the same
                    ' item are never the same reference.
                    Return New IP4PersistedRouteTable(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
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
    
    '''<summary>
    '''TypeConverter to handle null values for ValueType properties
    '''</summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        ''' <summary>
        ''' TypeDescriptor passes the property's type here, and every member below forwards to
        ''' the default converter for that type.
        ''' </summary>
        Public Sub New(ByVal baseType As System.Type)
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
        
        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As PropertyDescriptorCollection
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
            ' When the property's ShouldSerialize method reports no value, an empty string is
            ' shown instead of the placeholder MinValue or 0.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    '''<summary>
    '''Represents WMI system properties that are part of each WMI object
    '''</summary>
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        ''' <summary>
        ''' Gives a read-only, live view of the WMI system properties of the given object. It
        ''' does not take a copy.
        ''' </summary>
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer 
            Get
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
