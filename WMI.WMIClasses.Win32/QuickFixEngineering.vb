' Wraps one instance of the WMI class Win32_QuickFixEngineering in root\CimV2 as a
' designer-friendly component with typed, read-only properties. Every constructor ends in the
' scope/path/options overload or in one of the two object overloads. Each of these checks the
' class and then sets curObj, which every property getter reads from. Shared GetInstances
' overloads run enumerations or WQL queries and pass the raw results to a nested collection, whose
' enumerator wraps each item on demand. Shared helpers convert DMTF datetime strings to and from
' Date, and a nested type converter and ManagementSystemProperties shape how values appear in a
' property grid.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

Public Class QuickFixEngineering
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Built in every successful constructor over the same object that curObj holds, so
    ''' SystemProperties describes the wrapped instance.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Set only by the scope/path constructors and the ManagementObject constructor, and Nothing
    ''' for a wrapper built from a plain ManagementBaseObject. That is why Scope, Path and
    ''' CommitObject test isEmbedded before touching it.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    Private AutoCommitProp As Boolean = true
    
    ''' <summary>
    ''' Holds an object passed in as a plain ManagementBaseObject rather than a ManagementObject;
    ''' such an object carries no scope or path that this class can use.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Whichever of PrivateLateBoundObject or embeddedObj is in use; all property getters and
    ''' ManagementClassName read through it.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor. It makes the Scope and Path getters
    ''' return Nothing, makes their setters do nothing, and makes CommitObject skip Put.
    ''' </summary>
    Private isEmbedded As Boolean = false
    
    ''' <summary>
    ''' CreatedWmiNamespace and CreatedClassName supply the defaults for new scopes, class paths and
    ''' the fallback of ManagementClassName.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    Private Shared CreatedClassName As String = "Win32_QuickFixEngineering"
    
    ''' <summary>
    ''' Shared by all instances and by the shared GetInstances and CreateInstance members. When set,
    ''' it replaces the default root\CimV2 scope wherever a caller passes no scope; the constructors
    ''' do not consult it.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = nothing
    
    Public Sub New()
        ' Leaves the path Nothing, so no class check runs and the wrapped ManagementObject has no
        ' instance until a Path is assigned.
        Me.New(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.ManagementPath), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal keyHotFixID As String, ByVal keyServicePackInEffect As String)
        ' Builds the object path from the two key values (see ConstructPath for the quoting) and
        ' leaves the scope to the ManagementObject default.
        Me.New(CType(Nothing,System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keyHotFixID, keyServicePackInEffect)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyHotFixID As String, ByVal keyServicePackInEffect As String)
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyHotFixID, keyServicePackInEffect)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing,System.Management.ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing,System.Management.ManagementScope), path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        ' The class check runs only when a path is given. At this point curObj is still Nothing,
        ' so ManagementClassName yields the fixed class name. A path naming that class passes at
        ' once; any other path is fetched from WMI and accepted only if the instance is of that
        ' class or derives from it. A mismatch throws ArgumentException before any field is set.
        If ((Not (path) Is Nothing)  _
                    AndAlso (false = CheckIfProperClass(mgmtScope, path, getOptions))) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' The ManagementObject is created from the same scope, path and options but is not fetched
        ' here, so a missing instance shows up only on the first property read.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' Assigning curObj last means the getters and ManagementClassName see the object only
        ' after the class check has passed.
        curObj = PrivateLateBoundObject
    End Sub
    
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        'Check that we are infact dealing with the same WMI Class
        If (CheckIfProperClass(theObject)) Then
            ' Passing a ManagementObject picks this overload over the ManagementBaseObject one.
            ' Results from enumerations and from CreateInstance therefore keep their path and can
            ' be committed or deleted.
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New()
        'Check that we are infact dealing with the same WMI Class
        If (CheckIfProperClass(theObject)) Then
            ' Only embeddedObj is set and PrivateLateBoundObject stays Nothing; isEmbedded records
            ' that this wrapper has no scope or path.
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.BrowsableAttribute(true)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns the literal rather than CreatedWmiNamespace, so changing one does not change
            ' the other.
            Return "root\CimV2"
        End Get
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.BrowsableAttribute(true)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to CreatedClassName while no object is set, when the object has no
            ' ClassPath, or when __CLASS is Nothing or empty. Because it reads __CLASS, a wrapper
            ' over an instance of a derived class reports the derived name, and later class checks
            ' such as the Path setter compare against that name.
            Dim strRet As String = CreatedClassName
            If Not (curObj Is Nothing) Then
                If Not (curObj.ClassPath Is Nothing) Then
                    strRet = CType(curObj("__CLASS"),String)
                    If ((strRet Is Nothing) _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.BrowsableAttribute(true)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.BrowsableAttribute(false)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns curObj, which is the embedded object or the ManagementObject, whichever this
            ' wrapper was built on.
            Return curObj
        End Get
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.BrowsableAttribute(true)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope: the getter returns Nothing for them and the setter
            ' ignores the value.
            if (false = isEmbedded) then
                Return PrivateLateBoundObject.Scope
            else
                return nothing
            end if
        End Get
        Set
            if (false = isEmbedded) then
                ' Assigning a scope to the ManagementObject changes where later reads, Put and
                ' Delete are directed.
                PrivateLateBoundObject.Scope = value
            end if
        End Set
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' Embedded objects have no path, so this returns Nothing for them.
            if (false = isEmbedded) then
                Return PrivateLateBoundObject.Path
            else
                return nothing
            end if
        End Get
        Set
            if (false = isEmbedded) then
                ' The check passes no scope or options. A path to a class other than the current
                ' ManagementClassName is looked up on the default scope and accepted only if that
                ' instance is of the class or a subclass. Otherwise ArgumentException is thrown
                ' and the old path stays in place.
                if (false = CheckIfProperClass(nothing, value, nothing)) then
                    throw new System.ArgumentException("Class name does not match.")
                end if
                ' Assigning the path points the ManagementObject at another instance, and later
                ' property reads come from that instance.
                PrivateLateBoundObject.Path = value
            end if
        End Set
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DescriptionAttribute("The Caption property is a short textual description (one-line string) of the obj"& _ 
        "ect.")>  _
    Public ReadOnly Property Caption() As String
        Get
            ' Like the other string getters, this casts the raw property value, so a null WMI
            ' value comes back as Nothing rather than an empty string.
            Return CType(curObj("Caption"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DescriptionAttribute("The CSName property contains the local name of the computer system. The value for"& _ 
        " this member comes from the CIM_ComputerSystem class."),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property CSName() As String
        Get
            Return CType(curObj("CSName"),String)
        End Get
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DescriptionAttribute("The Description property provides a textual description of the object. ")>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DescriptionAttribute("The FixComments property contains additional comments relating to the update."),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property FixComments() As String
        Get
            Return CType(curObj("FixComments"),String)
        End Get
    End Property
    
    <System.ComponentModel.DescriptionAttribute("The HotFixID property specifies the unique identifier associated with a particular"& _ 
        " QFE."),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.BrowsableAttribute(true)>  _
    Public ReadOnly Property HotFixID() As String
        Get
            ' HotFixID is one of the two key properties that the key constructors place in the
            ' object path through ConstructPath.
            Return CType(curObj("HotFixID"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            ' Lets callers tell a missing install date from the default Date that InstallDate
            ' returns in that case; ShouldSerializeInstallDate relies on it.
            If (curObj("InstallDate") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.TypeConverterAttribute(GetType(QuickFixEngineering.WMIValueTypeConverter)),  _
     System.ComponentModel.DescriptionAttribute("The InstallDate property is datetime value indicating when the object was installed"& _ 
        ". A lack of a value does not indicate that the object is not installed.")>  _
    Public ReadOnly Property InstallDate() As Date
        Get
            If (Not (curObj("InstallDate") Is Nothing)) Then
                ' The raw value is a DMTF string, converted to local time by ToDateTime, which
                ' throws ArgumentOutOfRangeException if the string is malformed.
                Return ToDateTime(Ctype(curObj("InstallDate"), string))
            Else
                ' CDate(Nothing) is DateTime.MinValue, which cannot be told apart from a real
                ' value without IsInstallDateNull.
                Return CDate(Nothing)
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DescriptionAttribute("The InstalledBy property identifies who installed the update. If this value is unk"& _ 
        "nown, the property will be empty."),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property InstalledBy() As String
        Get
            Return CType(curObj("InstalledBy"),String)
        End Get
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.DescriptionAttribute("The InstalledOn property provides the date and time when the update was installed."& _ 
        " If this value is unknown, the property will be empty."),  _
     System.ComponentModel.BrowsableAttribute(true)>  _
    Public ReadOnly Property InstalledOn() As String
        Get
            ' Returned exactly as stored, with no date parsing, unlike InstallDate.
            Return CType(curObj("InstalledOn"),String)
        End Get
    End Property
    
    <System.ComponentModel.DescriptionAttribute("The Name property defines the label by which the object is known. When subclassed,"& _ 
        " the Name property can be overridden to be a Key property."),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.BrowsableAttribute(true)>  _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"),String)
        End Get
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.DescriptionAttribute("The ServicePackInEffect property specifies what servicepack was in effect when the"& _ 
        " update was applied. If no service pack has been applied, the property takes on "& _ 
        "the value SP0. If it can not be determined what service pack was in effect, this "& _ 
        "property will be NULL."),  _
     System.ComponentModel.BrowsableAttribute(true)>  _
    Public ReadOnly Property ServicePackInEffect() As String
        Get
            ' ServicePackInEffect is the second key property placed in the object path by
            ' ConstructPath.
            Return CType(curObj("ServicePackInEffect"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.DescriptionAttribute("The Status property is a string indicating the current status of the object. Variou"& _ 
        "s operational and non-operational statuses can be defined. Operational statuses "& _ 
        "are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element"& _ 
        " may be functioning properly but predicting a failure in the near future. An exam"& _ 
        "ple is a SMART-enabled hard drive. Non-operational statuses can also be specified"& _ 
        ". These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"","& _ 
        " could apply during mirror-resilvering of a disk, reload of a user permissions l"& _
        "ist, or other administrative work. Not all such work is on-line, yet the managed "& _ 
        "element is neither ""OK"" nor in one of the other states.")>  _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"),String)
        End Get
    End Property
    
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' Compares case-insensitively using the invariant culture. When the path names another
        ' class, the fallback builds a ManagementObject and the object overload reads __CLASS and
        ' __DERIVATION from it, which fetches the instance from WMI.
        If ((Not (path) Is Nothing)  _
                    AndAlso (string.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' Accepts the object if its own __CLASS matches or if any entry of __DERIVATION, its list
        ' of ancestor classes, matches, so instances of subclasses pass. For example, an object
        ' whose __CLASS is a subclass name and whose __DERIVATION contains
        ' Win32_QuickFixEngineering returns True from the loop.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (string.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim iLoop As Integer = 0
                For iLoop = 0 To (parentClasses.Length - 1)
                    If (string.Compare(CType(parentClasses.GetValue(iLoop),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next
            End If
        End If
        Return false
    End Function
    
    '''/// <summary>
    '''/// ToDateTime reformats WMI DMTF DateTime strings as System.DateTime
    '''/// </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' Expects the fixed 25-character DMTF layout. Positions 0-13 hold yyyy, mm, dd, HH, MM and
        ' SS, position 14 a dot, 15-20 six microsecond digits, 21 the offset sign and 22-24 three
        ' offset-minute digits. A field written entirely in asterisks is unspecified and keeps the
        ' matching part of DateTime.MinValue, which these initial values come from.
        Dim initializer As DateTime = CDate(Nothing)
        Dim year As Integer = initializer.Year
        Dim month As Integer = initializer.Month
        Dim day As Integer = initializer.Day
        Dim hour As Integer = initializer.Hour
        Dim minute As Integer = initializer.Minute
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim tempDate As DateTime = CDate(Nothing)
        Dim timeVal As String = System.String.Empty
        ' Nothing, an empty string or any length other than 25 all throw
        ' ArgumentOutOfRangeException before any parsing.
        If (dmtf Is Nothing) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (dmtf.Length = 0) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (dmtf.Length <> 25) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        Try 
            ' Each substring offset follows the layout above; position 14, the dot, is never read.
            timeVal = dmtf.Substring(0, 4)
            If ("****" <> timeVal) Then
                year = Integer.Parse(timeVal)
            End If
            timeVal = dmtf.Substring(4, 2)
            If ("**" <> timeVal) Then
                month = Integer.Parse(timeVal)
            End If
            timeVal = dmtf.Substring(6, 2)
            If ("**" <> timeVal) Then
                day = Integer.Parse(timeVal)
            End If
            timeVal = dmtf.Substring(8, 2)
            If ("**" <> timeVal) Then
                hour = Integer.Parse(timeVal)
            End If
            timeVal = dmtf.Substring(10, 2)
            If ("**" <> timeVal) Then
                minute = Integer.Parse(timeVal)
            End If
            timeVal = dmtf.Substring(12, 2)
            If ("**" <> timeVal) Then
                second = Integer.Parse(timeVal)
            End If
            timeVal = dmtf.Substring(15, 6)
            If ("******" <> timeVal) Then
                ' Microseconds become ticks by multiplying by 10, since a tick is 100 nanoseconds;
                ' for example 123456 becomes 1234560 ticks.
                ticks = (Long.Parse(timeVal) * 10)
            End If
            ' Integer.Parse accepts a leading minus sign, so a two-character field such as -1
            ' parses, and this test rejects it.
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
        Catch e As Exception
            ' Every parse failure or negative field is rethrown as ArgumentOutOfRangeException, so
            ' callers see one exception type; the original exception is dropped.
            Dim trace As Object = e
            Throw New System.ArgumentOutOfRangeException
        End Try
        ' Values that parse but are out of range, such as month 13, pass the checks above; the
        ' DateTime constructor here throws its own ArgumentOutOfRangeException for them.
        tempDate = New DateTime(year, month, day, hour, minute, second, 0)
        tempDate = tempDate.AddTicks(ticks)
        ' The local UTC offset is taken for the parsed date itself, so the daylight-saving state
        ' at that date is used.
        Dim tZone As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(tempDate)
        Dim tzOffset As Integer = 0
        Dim offsetToBeAdjusted As Long = 0
        Dim offsetMins As Long = (tZone.Ticks / System.TimeSpan.TicksPerMinute)
        ' The offset is applied only when its three digits are not asterisks, and the sign at
        ' position 21 is then parsed with them. The value is moved from the string's offset to the
        ' local one. With a local offset of +60 minutes and a string offset of -300,
        ' offsetToBeAdjusted is 60 - (-300) = 360, and 360 minutes are added. With asterisks the
        ' time is kept as written and treated as local.
        timeVal = dmtf.Substring(22, 3)
        If ("***" <> timeVal) Then
            timeVal = dmtf.Substring(21, 4)
            Try 
                tzOffset = Integer.Parse(timeVal)
            Catch e As Exception
                Dim trace As Object = e
                Throw New System.ArgumentOutOfRangeException
            End Try
            offsetToBeAdjusted = (offsetMins - tzOffset)
            tempDate = tempDate.AddMinutes(offsetToBeAdjusted)
        End If
        Return tempDate
    End Function
    
    '''/// <summary>
    '''/// ToDmtfDateTime reformats System.DateTime values as WMI DMTF DateTime strings
    '''/// </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        ' Produces the same 25-character layout that ToDateTime reads, with the offset taken from
        ' the local time zone at that date. The offset must fit the three-digit field: if its size
        ' exceeds 999 minutes, the date is converted to UTC and written with +000.
        Dim utcString As String = System.String.Empty
        Dim tZone As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim offsetMins As Long = (tZone.Ticks / System.TimeSpan.TicksPerMinute)
        If (System.Math.Abs(offsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            ' Zero or positive offsets are padded to three digits, so +60 minutes gives +060. For
            ' negatives the minus sign is stripped, the digits padded and the sign put back, so
            ' -300 gives -300 and -30 gives -030.
            If (tZone.Ticks >= 0) Then
                utcString = String.Concat("+", (tZone.Ticks / System.TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"C))
            Else
                Dim strTemp As String = offsetMins.ToString
                utcString = String.Concat("-", strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"C))
            End If
        End If
        ' Each date part is zero-padded to its fixed width so the positions match the substrings
        ' ToDateTime reads.
        Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, "0"C)
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Month.ToString.PadLeft(2, "0"C))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Day.ToString.PadLeft(2, "0"C))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Hour.ToString.PadLeft(2, "0"C))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Minute.ToString.PadLeft(2, "0"C))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Second.ToString.PadLeft(2, "0"C))
        dmtfDateTime = (dmtfDateTime + ".")
        ' initializer is the same instant cut to whole seconds, so the tick difference is the
        ' sub-second part. Times 1000 and divided by TicksPerMillisecond (10000), it becomes
        ' microseconds: 1234567 ticks gives 123456. The result is below one million, so at most
        ' six digits are kept, left-padded to six.
        Dim initializer As New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        Dim microsec As Long = ((([date].Ticks - initializer.Ticks) * 1000) \ System.TimeSpan.TicksPerMillisecond)
        Dim strMicrosec As String = microsec.ToString
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        dmtfDateTime = (dmtfDateTime + strMicrosec.PadLeft(6, "0"C))
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function
    
    ''' <summary>
    ''' Found by name through the component model for the InstallDate property. Returning False for
    ''' a null value makes WMIValueTypeConverter.ConvertTo show an empty string instead of
    ''' DateTime.MinValue.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (false = Me.IsInstallDateNull) Then
            Return true
        End If
        Return false
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' Writes the wrapped ManagementObject back to WMI with Put; nothing is written for an
        ' embedded object. An instance made by CreateInstance exists only locally until this runs.
        if ((false = isEmbedded) _
                    = true) then
            PrivateLateBoundObject.Put
        end if
    End Sub
    
    Private Shared Function ConstructPath(ByVal keyHotFixID As String, ByVal keyServicePackInEffect As String) As String
        ' Builds an object path keyed on both key properties, each value in double quotes.
        ' Backslashes are doubled before quotes are escaped, so the backslash added for a quote is
        ' not doubled again: a\b becomes a\\b and a"b becomes a\"b. The output has the form
        ' root\CimV2:Win32_QuickFixEngineering.HotFixID="x",ServicePackInEffect="y". A Nothing key
        ' throws NullReferenceException from Replace.
        Dim strPath As String = "root\CimV2:Win32_QuickFixEngineering"
        strPath = String.Concat(strPath, String.Concat(".HotFixID=", String.Concat("""", String.Concat(keyHotFixID.Replace("\", "\\").Replace("""", "\"""), """"))))
        strPath = String.Concat(strPath, String.Concat(",ServicePackInEffect=", String.Concat("""", String.Concat(keyServicePackInEffect.Replace("\", "\\").Replace("""", "\"""), """"))))
        Return strPath
    End Function
    
    Public Overloads Shared Function GetInstances() As QuickFixEngineeringCollection
        ' Casting the Nothing arguments selects the scope/EnumerationOptions overload, which lists
        ' every instance of the class without a query.
        Return GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.EnumerationOptions))
    End Function
    
    Public Overloads Shared Function GetInstances(ByVal condition As String) As QuickFixEngineeringCollection
        ' These shortcuts pass Nothing for the scope, so the rule of StaticScope first, then the
        ' default scope, applies.
        Return GetInstances(nothing, condition, nothing)
    End Function
    
    Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As QuickFixEngineeringCollection
        Return GetInstances(nothing, nothing, selectedProperties)
    End Function
    
    Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As QuickFixEngineeringCollection
        Return GetInstances(nothing, condition, selectedProperties)
    End Function
    
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As QuickFixEngineeringCollection
        ' Scope is chosen in this order: the argument first, then StaticScope, else a new scope on
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath()
        pathObj.ClassName = "Win32_QuickFixEngineering"
        pathObj.NamespacePath = CreatedWmiNamespace
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, nothing)
        ' Default options ask for locatable results so each returned object carries a path;
        ' options supplied by the caller are used unchanged.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions()
            enumOptions.EnsureLocatable = true
        End If
        ' GetInstances on the class enumerates all its instances, and the collection wraps each
        ' one only as it is enumerated or copied.
        Return New QuickFixEngineeringCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As QuickFixEngineeringCollection
        Return GetInstances(mgmtScope, condition, nothing)
    End Function
    
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As QuickFixEngineeringCollection
        Return GetInstances(mgmtScope, nothing, selectedProperties)
    End Function
    
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As QuickFixEngineeringCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds a WQL SELECT over the class. A Nothing condition means no WHERE
        ' clause, and a Nothing property list selects all properties.
        Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_QuickFixEngineering", condition, selectedProperties))
        ' Here the options are always replaced, so results are always locatable; unlike the
        ' enumeration overload, this one accepts no caller options.
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions()
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New QuickFixEngineeringCollection(ObjectSearcher.Get)
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As QuickFixEngineering
        ' Uses StaticScope or the default scope, since there is no parameter for a scope.
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, nothing)
        ' The class's CreateInstance yields a new, unsaved ManagementObject of this class, so the
        ' wrapper passes the class check and can later be stored with CommitObject.
        Return New QuickFixEngineering(tmpMgmtClass.CreateInstance)
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Sub Delete()
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Adapts a ManagementObjectCollection to ICollection, wrapping each raw ManagementObject in a
    ''' QuickFixEngineering only when it is enumerated or copied.
    ''' </summary>
    Public Class QuickFixEngineeringCollection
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
                ' The wrapper itself serves as the lock object rather than the inner collection's
                ' SyncRoot.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Copies the raw objects first, then overwrites each copied slot with a wrapper. The
            ' target array must therefore accept both ManagementObject and QuickFixEngineering
            ' elements; an Object array does, while a ManagementObject array would fail in
            ' SetValue.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            Do While (i < (index + ObjectCollection.Count))
                array.SetValue(New QuickFixEngineering(CType(array.GetValue(i), ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements ICollection.GetEnumerator
            ' Each call wraps a fresh enumerator over the inner collection.
            Return New QuickFixEngineeringEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        Public Class QuickFixEngineeringEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Each read of Current builds a new wrapper, so two reads at the same position
                    ' yield distinct QuickFixEngineering objects.
                    Return New QuickFixEngineering(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '''/// <summary>
    '''/// This class is used to provide the designer hooks necessary for
    '''/// displaying and editing values such as WMI DateTime values
    '''/// by delegating to the converter of the underlying type.
    '''/// </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        ''' <summary>
        ''' The standard converter for the type passed to the constructor; every override except
        ''' ConvertTo forwards to it unchanged.
        ''' </summary>
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            ' TypeDescriptor.GetConverter supplies the default converter for that type; for Date
            ' this is the date-time converter.
            baseConverter = TypeDescriptor.GetConverter(baseType)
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
        
        Public Overloads Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overloads Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When a descriptor context is present and the property reports that it should not be
            ' serialized, an empty string is returned for any destination type. For InstallDate
            ' this happens when the WMI value is null, so the grid shows a blank instead of
            ' DateTime.MinValue. Without a context, or for a set value, the base converter formats
            ' the value.
            If ((Not (context) Is nothing)  _
                        AndAlso (false = context.PropertyDescriptor.ShouldSerializeValue(context.Instance))) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' Exposes the WMI system properties of one object, whose names begin with two underscores, as
    ''' typed read-only properties. ExpandableObjectConverter lets a property grid expand them under
    ''' SystemProperties.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' The same object the owning wrapper reads from; each getter reads it when called rather
        ''' than caching a value.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Under Option Strict Off, CType turns a null __GENUS into 0.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION lists the ancestor classes; CheckIfProperClass reads the same
                ' property to accept subclasses.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
