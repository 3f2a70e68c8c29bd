' Wraps the WMI class Win32_ProgramGroupOrItem in namespace root\CimV2 as a Component and exposes
' its Caption, Description, InstallDate, Name and Status values as typed read-only properties.
' Every property reads from one current object, curObj, which the constructors bind to either a
' live ManagementObject (from a path, scope, options or an existing object) or an embedded
' ManagementBaseObject. Before binding, CheckIfProperClass accepts an object only if its class
' name or one of its ancestor names matches the class name, compared case-insensitively. The
' shared GetInstances and CreateInstance methods pick a scope in a fixed order: the explicit
' argument, then StaticScope, then a fresh root\CimV2 scope. They return wrappers, and ToDateTime
' and ToDmtfDateTime convert between 25-character DMTF datetime strings and DateTime using the
' local UTC offset.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.Globalization
Imports System.Reflection



'''<summary>
'''<para>The Win32_ProgramGroupOrItem association is an abstract (non-creatable) association used as a base class for creating associations between a software group instance and member objects.  Examples of some of its commonly used subclasses include:  Win32_ProgramGroupContents, Win32_ProgramGroupComponent, and Win32_ProgramGroupContents.</para>
'''<para>The properties defined in this class associate Caption, Name and Description information with the respective software group or item.</para>
'''</summary>
Public Class ProgramGroupOrItem
    Inherits Component
    
    ''' <summary>
    ''' Built by every constructor over the same object that curObj points at, so SystemProperties
    ''' and the typed properties always describe one WMI object.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Set only by the constructors that bind a live ManagementObject and stays Nothing for
    ''' embedded instances, which is why Scope, Path and CommitObject test isEmbedded before
    ''' touching it.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    
    ''' <summary>
    ''' Every constructor sets this to True, and it is exposed through the AutoCommit property.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    ''' <summary>
    ''' Assigned only by the ManagementBaseObject constructor. In that case it is also the object
    ''' curObj refers to.
    ''' </summary>
    Private embeddedObj As ManagementBaseObject
    
    ''' <summary>
    ''' Every typed property getter indexes this object, so its value decides where all property
    ''' reads come from, whether the object is live or embedded.
    ''' </summary>
    Private curObj As ManagementBaseObject
    
    ''' <summary>
    ''' Becomes True only as the last step of a successful ManagementBaseObject constructor. Scope,
    ''' Path and CommitObject use it to avoid PrivateLateBoundObject, which is Nothing in that case.
    ''' </summary>
    Private isEmbedded As Boolean
    
    ''' <summary>
    ''' Namespace used by CreateInstance when it has to build its own scope because StaticScope is
    ''' Nothing.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Fallback class name for ManagementClassName, and the path CreateInstance passes to
    ''' ManagementClass.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_ProgramGroupOrItem"
    
    ''' <summary>
    ''' Shared by every instance of the class and by all the shared methods; while it is Nothing,
    ''' each scope-less call builds its own root\CimV2 scope.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    Public Sub New()
        ' With every argument Nothing, the path check below is skipped and an unbound
        ' ManagementObject is created, so no class validation happens until a Path is assigned.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' AndAlso short-circuits, so the class check runs only for a non-null path; a mismatch
        ' throws before any object is stored on this instance.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(Nothing, path, getOptions) = false)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        ' Points curObj at the same object that system properties read, so both views stay in
        ' step.
        PrivateLateBoundObject = New ManagementObject(path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' Passing mgmtScope to the check means that, when the path's class name differs, the
        ' instance fetched for the ancestor test comes from the same scope the constructor will
        ' then bind to.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, Nothing) = false)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, Nothing)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    Public Sub New(ByVal path As ManagementPath)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' No scope or options are given to the check, so any fetch it needs uses the defaults of
        ' ManagementObject.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(Nothing, path, Nothing) = false)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New ManagementObject(path)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' The general form of the path constructors: validate the path with the given scope and
        ' options, then bind a new ManagementObject with those same arguments.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) = false)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' An object of Win32_ProgramGroupOrItem itself or of any class whose __DERIVATION lists it
        ' passes. Because ManagementObject is the more specific type, VB overload resolution sends
        ' ManagementObject arguments here rather than to the ManagementBaseObject constructor.
        If (CheckIfProperClass(theObject) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' Used for objects held inside other WMI objects: the object is stored as embeddedObj,
        ' PrivateLateBoundObject is left Nothing, and isEmbedded is set only after both references
        ' are in place.
        If (CheckIfProperClass(theObject) = true) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '''<summary>
    '''<para>Namespace path where the WMI class is located.</para>
    '''</summary>
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns a literal equal to CreatedWmiNamespace rather than reading the object, so it
            ' gives the same value for embedded and live instances.
            Return "root\CimV2"
        End Get
    End Property
    
    '''<summary>
    '''<para>Name of the WMI class for this object.</para>
    '''</summary>
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Constructors call CheckIfProperClass before curObj is assigned, so during
            ' construction this yields the CreatedClassName default. Afterwards it reflects the
            ' bound object's actual __CLASS, which may be a subclass name.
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
    
    '''<summary>
    '''<para>Contains system properties for the object.</para>
    '''</summary>
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    '''<summary>
    '''<para>Gets the underlying late-bound WMI object.</para>
    '''</summary>
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Returns whichever object curObj holds, so for embedded instances this is the
            ' embedded ManagementBaseObject, not a ManagementObject.
            Return curObj
        End Get
    End Property
    
    '''<summary>
    '''<para>ManagementScope of the object.</para>
    '''</summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true)>  _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded objects have no scope of their own, so the getter returns Nothing and the
            ' setter silently ignores the value.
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
    
    '''<summary>
    '''<para>Indicates if a put should automatically be done after an apply changes is done.</para>
    '''</summary>
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    '''<summary>
    '''<para>Path of the WMI object.</para>
    '''</summary>
    <BrowsableAttribute(true)>  _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Assigning a path revalidates it with no scope or options. When the path's class name
            ' differs, this can fetch the instance before the path is accepted; for embedded
            ' objects the assignment is ignored.
            If (isEmbedded = false) Then
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    '''<summary>
    '''<para>Defines property StaticScope. The scope used when no scope is passed to the shared methods.</para>
    '''</summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' Changing this affects every later GetInstances or CreateInstance call that is given
            ' no scope, across all code using this class.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    '''<summary>
    '''<para>Defines property Caption.</para>
    '''</summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true),  _
     DescriptionAttribute("The Caption property is a short textual description (one-line string) of the obje"& _ 
        "ct.")>  _
    Public ReadOnly Property Caption() As String
        Get
            ' CType of a null WMI value to String gives Nothing, so an absent Caption reads as
            ' Nothing rather than throwing; Description, Name and Status behave the same way.
            Return CType(curObj("Caption"),String)
        End Get
    End Property
    
    '''<summary>
    '''<para>Defines property Description.</para>
    '''</summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true),  _
     DescriptionAttribute("The Description property provides a textual description of the object. ")>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"),String)
        End Get
    End Property
    
    '''<summary>
    '''<para>Indicates whether the InstallDate property is null.</para>
    '''</summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(false)>  _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            ' Lets callers tell a real value from the DateTime.MinValue sentinel that InstallDate
            ' returns when the value is absent; ShouldSerializeInstallDate relies on it too.
            If (curObj("InstallDate") Is Nothing) Then
                Return True
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''<para>Defines property InstallDate.</para>
    '''</summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("The InstallDate property is datetime value indicating when the object was install"& _ 
        "ed. A lack of a value does not indicate that the object is not installed.")>  _
    Public ReadOnly Property InstallDate() As Date
        Get
            ' The WMI value is a DMTF datetime string, so it is converted through ToDateTime, and
            ' a malformed string surfaces as ArgumentOutOfRangeException from this getter.
            If (Not (curObj("InstallDate")) Is Nothing) Then
                Return ToDateTime(CType(curObj("InstallDate"),String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    '''<summary>
    '''<para>Defines property Name.</para>
    '''</summary>
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("The Name property defines the label by which the object is known. When subclassed"& _ 
        ", the Name property can be overridden to be a Key property.")>  _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"),String)
        End Get
    End Property
    
    '''<summary>
    '''<para>Defines property Status.</para>
    '''</summary>
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("The Status property is a string indicating the current status of the object. Var"& _ 
        "ious operational and non-operational statuses can be defined. Operational status"& _ 
        "es are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an e"& _ 
        "lement may be functioning properly but predicting a failure in the near future. "& _ 
        "An example is a SMART-enabled hard drive. Non-operational statuses can also be s"& _ 
        "pecified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The "& _ 
        "latter, ""Service"", could apply during mirror-resilvering of a disk, reload "& _ 
        "of a user permissions list, or other administrative work. Not all such work is o"& _ 
        "n-line, yet the managed element is neither ""OK"" nor in one of the other stat"& _ 
        "es.")>  _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"),String)
        End Get
    End Property
    
    '''<summary>
    '''<para>Private method to perform the object path check.Returns true if the object represents a valid class, false otherwise.</para>
    '''</summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' Fast path: a path whose ClassName matches is accepted without contacting WMI. Otherwise,
        ' for example a path naming a subclass, a separate ManagementObject is built and checked
        ' by ancestry; the constructor then creates its own object.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    '''<summary>
    '''<para>Private method to perform the object derivation check. Returns true if the object represents a valid class, false otherwise.</para>
    '''</summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' Matches first on the object's own __CLASS and then on each entry of its __DERIVATION
        ' ancestor list, all with invariant-culture case-insensitive comparison. An instance whose
        ' __CLASS is a subclass but whose __DERIVATION contains "win32_programgrouporitem" in any
        ' casing returns True.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim arrDerivation As Array = CType(theObj("__DERIVATION"),Array)
            If (Not (arrDerivation) Is Nothing) Then
                Dim arrDerivation_loopCounter As Integer = 0
                ' Stops at the first matching ancestor name; an empty or missing derivation list
                ' leads to False.
                Do While (arrDerivation_loopCounter < arrDerivation.Length)
                    If (String.Compare(CType(arrDerivation.GetValue(arrDerivation_loopCounter),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    arrDerivation_loopCounter = (arrDerivation_loopCounter + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    '''<summary>
    '''<para>Converts a given datetime in DMTF format to a System.DateTime object.</para>
    '''</summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As Date
        ' Each field starts at its DateTime.MinValue component (year 1, month 1, day 1, 00:00:00),
        ' so a field written as asterisks in the DMTF string keeps that default instead of being
        ' parsed.
        Dim initializer As Integer = System.DateTime.MinValue.Year
        Dim year As Integer = initializer
        initializer = System.DateTime.MinValue.Month
        Dim month As Integer = initializer
        initializer = System.DateTime.MinValue.Day
        Dim day As Integer = initializer
        initializer = System.DateTime.MinValue.Hour
        Dim hour As Integer = initializer
        initializer = System.DateTime.MinValue.Minute
        Dim minute As Integer = initializer
        initializer = System.DateTime.MinValue.Second
        Dim second As Integer = initializer
        Dim ticks As Long = 0
        Dim tempString As String = dmtfDate
        Dim dtmRet As System.DateTime = System.DateTime.MinValue
        Dim tempDate As System.DateTime = System.DateTime.MinValue
        Dim strTemp As String = String.Empty
        ' Null, empty and wrong-length inputs all raise the same ArgumentOutOfRangeException; only
        ' exactly 25 characters are accepted.
        If (tempString Is Nothing) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (tempString.Length = 0) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (Not (tempString.Length = 25)) Then
            Throw New ArgumentOutOfRangeException
        End If
        Try 
            ' Fixed layout: characters 0-3 year, 4-5 month, 6-7 day, 8-9 hour, 10-11 minute, 12-13
            ' second, 14 the separator, 15-20 microseconds, 21 the offset sign and 22-24 the
            ' offset in minutes.
            strTemp = tempString.Substring(0, 4)
            If (Not ("****" = strTemp)) Then
                year = Integer.Parse(strTemp)
            End If
            strTemp = tempString.Substring(4, 2)
            If (Not ("**" = strTemp)) Then
                month = Integer.Parse(strTemp)
            End If
            strTemp = tempString.Substring(6, 2)
            If (Not ("**" = strTemp)) Then
                day = Integer.Parse(strTemp)
            End If
            strTemp = tempString.Substring(8, 2)
            If (Not ("**" = strTemp)) Then
                hour = Integer.Parse(strTemp)
            End If
            strTemp = tempString.Substring(10, 2)
            If (Not ("**" = strTemp)) Then
                minute = Integer.Parse(strTemp)
            End If
            strTemp = tempString.Substring(12, 2)
            If (Not ("**" = strTemp)) Then
                second = Integer.Parse(strTemp)
            End If
            strTemp = tempString.Substring(15, 6)
            If (Not ("******" = strTemp)) Then
                ' One tick is 100 nanoseconds, so microseconds times 10 gives ticks: "123456"
                ' becomes 1,234,560 ticks, or 0.123456 seconds.
                ticks = (Long.Parse(strTemp) * 10)
            End If
            ' Integer.Parse accepts a leading sign, so a field such as "-1" parses; this test
            ' turns negative components into ArgumentOutOfRangeException.
            If (((((((year < 0)  _
                        OrElse (month < 0))  _
                        OrElse (day < 0))  _
                        OrElse (hour < 0))  _
                        OrElse (minute < 0))  _
                        OrElse (minute < 0))  _
                        OrElse (second < 0)) Then
                Throw New ArgumentOutOfRangeException
            End If
            If (ticks < 0) Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch e As Exception
            ' Any parse or range failure inside the block is rethrown as a bare
            ' ArgumentOutOfRangeException, so callers see one exception type for every malformed
            ' field.
            Throw New ArgumentOutOfRangeException
        End Try
        ' Out-of-range combinations such as month 13 or day 31 in a 30-day month make the DateTime
        ' constructor throw ArgumentOutOfRangeException here, outside the Try, which is still the
        ' same exception type callers already handle.
        tempDate = New System.DateTime(year, month, day, hour, minute, second, 0)
        dtmRet = tempDate
        dtmRet = dtmRet.AddTicks(ticks)
        
        ' The local offset is taken for the parsed moment itself, so daylight saving in effect on
        ' that date is reflected.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dtmRet)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' VB's / yields a Double that Option Strict Off converts implicitly to Long; whole-minute
        ' offsets convert exactly, for example 36,000,000,000 ticks gives 60.
        Dim OffsetMins As Long = (tickOffset.Ticks / TimeSpan.TicksPerMinute)
        strTemp = tempString.Substring(22, 3)
        ' An offset of "***" means unknown, and the time is returned unadjusted; otherwise
        ' characters 21-24 are parsed with their sign, so "-300" becomes -300.
        If (Not ("***" = strTemp)) Then
            strTemp = tempString.Substring(21, 4)
            Try 
                UTCOffset = Integer.Parse(strTemp)
            Catch e As Exception
                Throw New ArgumentOutOfRangeException
            End Try
            ' The string's offset is replaced by the local one. For a time of 12:00 with suffix
            ' -300 on a machine at +60, the adjustment is 60 - (-300) = 360 minutes, giving 18:00
            ' local.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            dtmRet = dtmRet.AddMinutes(CType(OffsetToBeAdjusted,Double))
        End If
        Return dtmRet
    End Function
    
    '''<summary>
    '''<para>Converts a given System.DateTime object to a datetime in DMTF format.</para>
    '''</summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As System.DateTime) As String
        Dim dmtfDateTime As String = String.Empty
        Dim tempDate As System.DateTime = System.DateTime.MinValue
        Dim utcString As String = String.Empty
        Dim microsec As Long = 0
        Dim strMicrosec As String = String.Empty
        ' The offset is the local zone's offset at the given moment, and it is written into the
        ' string whatever the DateTime's Kind is.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = (tickOffset.Ticks / TimeSpan.TicksPerMinute)
        ' The DMTF offset field holds only three digits, so offsets beyond 999 minutes cannot be
        ' written; the value is then converted to UTC and tagged +000.
        If (System.Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                ' Positive offsets are zero-padded to three digits: +60 minutes becomes "+060" and
                ' +330 becomes "+330".
                utcString = String.Concat("+", CType((tickOffset.Ticks / TimeSpan.TicksPerMinute),Long).ToString.PadLeft(3, "0"c))
            Else
                ' For negative offsets the leading minus of the number's text is dropped and the
                ' digits padded, so -60 becomes "-060" and -300 becomes "-300".
                utcString = ("-" + OffsetMins.ToString.Substring(1, (OffsetMins.ToString.Length - 1)).PadLeft(3, "0"c))
            End If
        End If
        ' Each component is zero-padded to its fixed width, so the result always keeps the same
        ' character positions that ToDateTime reads back.
        dmtfDateTime = [date].Year.ToString.PadLeft(4, "0"c)
        dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ".")
        tempDate = New System.DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Subtracting the whole-second DateTime leaves the sub-second ticks; multiplying by 1000
        ' and integer-dividing by TicksPerMillisecond (10,000) turns ticks into microseconds. For
        ' example, 1,234,567 ticks gives 123456, and the last tick is dropped.
        microsec = (([date].Ticks - tempDate.Ticks)  _
                    * 1000 \ TimeSpan.TicksPerMillisecond)
        strMicrosec = microsec.ToString
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        ' Padding to six digits keeps the microsecond field aligned: 500 microseconds is written
        ' as "000500".
        dmtfDateTime = (dmtfDateTime + strMicrosec.PadLeft(6, "0"c))
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function
    
    ''' <summary>
    ''' The component model finds this method by its ShouldSerialize-plus-property-name pattern, so
    ''' InstallDate is serialized only when WMI holds a value; WMIValueTypeConverter.ConvertTo
    ''' reaches it through ShouldSerializeValue.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (IsInstallDateNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    '''<summary>
    '''<para>Commits the changes to the object. Only relevant if the object is not embedded.</para>
    '''</summary>
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' Put writes the live object back to WMI; embedded objects have no independent WMI
        ' identity, so the call does nothing for them.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Shared Function ConstructPath() As String
        ' Namespace and class joined in the namespace:class form that ManagementPath accepts.
        Return "root\CimV2:Win32_ProgramGroupOrItem"
    End Function
    
    '''<summary>
    '''<para>Enumerates all instances of the class.</para>
    '''</summary>
    Public Shared Function GetInstances() As ProgramGroupOrItemCollection
        ' Passing Nothing for both arguments means the enumeration overload resolves the scope and
        ' builds default options with EnsureLocatable set.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    '''<summary>
    '''<para>If multiple classes satisfy the provided condition, multiple objects could be returned</para>
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String) As ProgramGroupOrItemCollection
        ' A condition alone routes to the query-based overload, with no scope and all properties
        ' selected.
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    '''<summary>
    '''<para>Returns only the subset of classes that match the one of properties provided</para>
    '''</summary>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As ProgramGroupOrItemCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    '''<summary>
    '''<para>Returns only the subset of classes that match the condition for one of properties provided</para>
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ProgramGroupOrItemCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    '''<summary>
    '''<para>Enumerates the instances of the class in the given scope with the given options.</para>
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As ProgramGroupOrItemCollection
        ' Scope resolution order: the argument, then StaticScope, then a new scope for root\CimV2;
        ' a caller-supplied scope is used as is.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath
        pathObj.ClassName = "Win32_ProgramGroupOrItem"
        pathObj.NamespacePath = "root\CimV2"
        ' The class object is built against the resolved scope, and GetInstances enumerates
        ' through it rather than through a text query.
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            ' EnsureLocatable asks WMI to return system properties such as __PATH, so the wrapped
            ' objects can later be used with Put or Delete. Caller-supplied options are used
            ' unchanged.
            enumOptions.EnsureLocatable = true
        End If
        Return New ProgramGroupOrItemCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    '''<summary>
    '''<para>If multiple classes satisfy the provided condition, multiple objects will be returned</para>
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As ProgramGroupOrItemCollection
        ' Same scope rules as the three-argument overload, but all properties are selected.
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    '''<summary>
    '''<para>Returns only the subset of classes that match the one of properties provided</para>
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As ProgramGroupOrItemCollection
        ' A null condition means no WHERE clause, so every instance is returned with only the
        ' listed properties filled.
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    '''<summary>
    '''<para>Returns only the subset of classes that match the condition for one of properties provided</para>
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ProgramGroupOrItemCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds the WQL from the class name, the condition text as the WHERE clause,
        ' and the property list. Properties left out of a non-null list read as Nothing on the
        ' returned wrappers.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_ProgramGroupOrItem", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ' Options are always replaced here with EnsureLocatable set, since this overload takes no
        ' options argument.
        ObjectSearcher.Options = enumOptions
        Return New ProgramGroupOrItemCollection(ObjectSearcher.Get)
    End Function
    
    '''<summary>
    '''<para>Creates a new instance of the object.</para>
    '''</summary>
    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As ProgramGroupOrItem
        ' Uses the same StaticScope-or-new-scope choice as GetInstances, but there is no scope
        ' parameter to override it.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance produces an unsaved instance of the class; it exists in
        ' WMI only after CommitObject calls Put.
        Return New ProgramGroupOrItem(tmpMgmtClass.CreateInstance)
    End Function
    
    '''<summary>
    '''<para>Deletes the WMI object.</para>
    '''</summary>
    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' Acts through PrivateLateBoundObject, which only the non-embedded constructors set.
        PrivateLateBoundObject.Delete
    End Sub
    
    '''<summary>
    '''<para>Embedded class to represent WMI system Properties.</para>
    '''</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' Refers to the same object as the outer wrapper's curObj, so values read here always
        ''' match the typed properties.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        '''<summary>
        '''<para>Property indicating the type of object.</para>
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CType of a missing system property to Integer yields 0 under VB conversion
                ' rules, and the String properties below yield Nothing.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        '''<summary>
        '''<para>Property indicating the name of the class.</para>
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        '''<summary>
        '''<para>Property indicating the name of the superclass.</para>
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        '''<summary>
        '''<para>Property indicating the name of a class which is the root of the system class hierarchy.</para>
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        '''<summary>
        '''<para>Property indicating the relative path to the class or instance.</para>
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        '''<summary>
        '''<para>Property indicating the number of properties in the class or instance.</para>
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        '''<summary>
        '''<para>Property array indicating the name of the class and it's ancestors.</para>
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Ancestor names as an array; CheckIfProperClass scans the same __DERIVATION value
                ' when validating objects.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        '''<summary>
        '''<para>Property indicating the name of the server for this system.</para>
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        '''<summary>
        '''<para>Property indicating the name of the namespace.</para>
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        '''<summary>
        '''<para>Property indicating the the complete object path.</para>
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''<para>Collection of ProgramGroupOrItem objects</para>
    '''</summary>
    Public Class ProgramGroupOrItemCollection
        Implements ICollection
        
        ''' <summary>
        ''' Holds the WMI result collection without copying it; wrapping into ProgramGroupOrItem
        ''' happens only during enumeration or CopyTo.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New
            ObjectCollection = objCollection
        End Sub
        
        '''<summary>
        '''<para>Property indicating the total number of objects provided by the collection.</para>
        '''</summary>
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                ' Forwards to the WMI collection, so the count reflects the underlying query
                ' result.
                Return ObjectCollection.Count
            End Get
        End Property
        
        '''<summary>
        '''<para>Indicates if the collection represents a synchronized set</para>
        '''</summary>
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        
        '''<summary>
        '''<para>Represents the SyncRoot object.</para>
        '''</summary>
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Returns the wrapper itself, not the inner collection, so locks taken through
                ' SyncRoot do not coordinate with code that locks the ManagementObjectCollection
                ' directly.
                Return Me
            End Get
        End Property
        
        '''<summary>
        '''<para>Copies collection to the specified array.</para>
        '''</summary>
        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Raw ManagementObjects are copied first, then each slot from index to index + Count -
            ' 1 is replaced by a wrapper. With index 2 and three objects, slots 2, 3 and 4 are
            ' rewritten, so the array's element type must accept both ManagementObject and
            ' ProgramGroupOrItem, such as Object().
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            Do While (i < (index + ObjectCollection.Count))
                ' Each wrapper goes through the ManagementObject constructor, so an element whose
                ' class does not match makes CopyTo throw ArgumentException partway through.
                array.SetValue(New ProgramGroupOrItem(CType(array.GetValue(i),ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        '''<summary>
        '''<para>Returns an enumerator for the collection</para>
        '''</summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Wraps the WMI enumerator so foreach loops receive ProgramGroupOrItem objects instead
            ' of raw ManagementObjects.
            Return New ProgramGroupOrItemEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        '''<summary>
        '''<para>Enumerator for the collection</para>
        '''</summary>
        Public Class ProgramGroupOrItemEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            '''<summary>
            '''<para>Initializes the collection enumerator</para>
            '''</summary>
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            '''<summary>
            '''<para>Returns the current object at the enumerator pointer</para>
            '''</summary>
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new wrapper is built on every read, so two reads at the same position give
                    ' distinct wrappers over one ManagementObject. Each read repeats the class
                    ' check and can throw ArgumentException.
                    Return New ProgramGroupOrItem(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            '''<summary>
            '''<para>Moves the enumerator pointer to the next object in the collection</para>
            '''</summary>
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Advancing and resetting are delegated unchanged; Reset works only if the
                ' underlying WMI enumerator supports it.
                Return ObjectEnumerator.MoveNext
            End Function
            
            '''<summary>
            '''<para>Moves the enumerator pointer to the first object in the collection</para>
            '''</summary>
            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '''<summary>
    '''<para>Validates/Converts particular datatype value to internal CIM datatype.</para>
    '''</summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        ''' <summary>
        ''' Converter for the property's own type, for example Date for InstallDate, to which every
        ''' operation except ConvertTo is forwarded.
        ''' </summary>
        Private baseConverter As TypeConverter
        
        ''' <summary>
        ''' When a property carries TypeConverter(GetType(WMIValueTypeConverter)), the component
        ''' model calls this Type-taking constructor with the property's type, so the converter
        ''' behaves like the standard one for that type.
        ''' </summary>
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            baseConverter = TypeDescriptor.GetConverter(baseType)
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
        
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' A context is supplied when converting for a property grid or designer. Without one,
            ' conversion falls straight through to the base converter.
            If (Not (context) Is Nothing) Then
                ' For InstallDate this consults ShouldSerializeInstallDate, so a null value is
                ' shown as an empty string instead of the DateTime.MinValue sentinel the getter
                ' returns.
                If (Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance))) Then
                    Return ""
                End If
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
End Class
