' Wraps one Win32_Account WMI object from root\CimV2 as a component with typed properties, plus
' shared helpers that enumerate, create and convert values for such objects. Each instance reads
' and writes through curObj, which points either at a bound ManagementObject
' (PrivateLateBoundObject) or at an embedded ManagementBaseObject; only the bound form can be
' saved, deleted or given a new path. Writable property setters save each change at once via Put
' unless AutoCommit is off, in which case CommitObject saves the accumulated changes. The shared
' GetInstances overloads fall back to StaticScope, then to a fresh root\CimV2 scope, and return an
' AccountCollection that wraps each result in a new Account only when it is read.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom


''' <summary>
''' An instance holds either a bound object or an embedded one, never both: the path and
''' ManagementObject constructors set PrivateLateBoundObject and leave isEmbedded False, while the
''' ManagementBaseObject constructor sets embeddedObj and isEmbedded True.
''' </summary>
Public Class [Account]
    Inherits System.ComponentModel.Component
    
    'Private variable to hold the ManagementSystemProperties member
    Private PrivateSystemProperties As ManagementSystemProperties
    
    'Private variable to hold the contained ManagementObject
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    'Private variable to hold the AutoCommit behavior
    Private AutoCommitProp As Boolean = True
    
    'The Scope (Namespace) in which the WMI object resides
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    'The name of the WMI class that represents the DMTF CIM class Win32_Account
    Private Shared CreatedClassName As String = "Win32_Account"
    ' a variable to cache a scope that can be shared by all instances
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    'A ManagementBaseObject to enhance delay instantiation and loading.
    Private embeddedObj As ManagementBaseObject
    
    ' This variable contains the current working object.
    Private curObj As ManagementBaseObject
    
    ' Flag to determine whether the object is embedded or not.
    Private isEmbedded As Boolean = False
    
    'The default constructor.  It resolves to the WMI class "Win32_Account"
    Public Sub New()
        ' A Nothing path skips the class check in the main constructor and yields an unbound
        ' ManagementObject, so the instance has no key until Path is assigned.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    '' This constructor takes the domain key value as parameter and binds the instance to the
    '' proper path to access the represented WMI object.
    Public Sub New(ByVal keyDomain As String, ByVal keyName As String)
        ' The path from ConstructPath names Win32_Account directly, so the class check in the main
        ' constructor succeeds on the name comparison alone and never has to load the object.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath([Account].ConstructPath(keyDomain, keyName)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    'This constructor uses a specific iNamespace.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyDomain As String, ByVal keyName As String)
        ' The given scope is handed to the ManagementObject together with the key path; no
        ' constructor consults StaticScope.
        Me.New(mgmtScope, New ManagementPath([Account].ConstructPath(keyDomain, keyName)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    'This constructor uses a specific path and optionally an iNamespace.
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        ' This check runs before curObj is set, so ManagementClassName still returns the fixed
        ' class name here; a path naming another class passes only if the object it points to
        ' lists Win32_Account in its __DERIVATION, which means reading that object.
        If ((Not (path) Is Nothing)  _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        ' Both bound constructors leave curObj and PrivateLateBoundObject pointing at the same
        ' object, so property setters and Put act on one instance.
        Me.PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    'Constructor to work on a given object
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        ' There is no Nothing shortcut here as in the path constructors: the object itself must
        ' report Win32_Account as its __CLASS or among its __DERIVATION entries.
        If (Me.CheckIfProperClass(theObject) = True) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    'Constructor to work on a given embedded object
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        ' Only embeddedObj is set, so PrivateLateBoundObject stays Nothing; isEmbedded then makes
        ' Scope and Path return Nothing, their setters ignore values, and the setters and
        ' CommitObject skip Put.
        If (Me.CheckIfProperClass(theObject) = True) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns the literal namespace instead of reading __NAMESPACE, so the value stays the
            ' same even when Scope or Path point elsewhere.
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the fixed class name and replaces it with the live __CLASS only when
            ' curObj exists, has a class path and that value is non-empty; a wrapper over a
            ' subclass instance therefore reports the subclass name, which later Path assignments
            ' are checked against.
            Dim strRet As String = [Account].CreatedClassName
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    strRet = CType(Me.curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = [Account].CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' This is the same object the typed properties use, bound or embedded, so in the bound
            ' case changes made through it also need Put or CommitObject to reach WMI.
            Return Me.curObj
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded wrappers have no scope: the getter returns Nothing and the setter ignores
            ' the value.
            If (Me.isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = False) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' When False, setters only change the in-memory object and nothing is written to WMI until
    ''' CommitObject is called.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    <Browsable(true)>  _
    Public Property Path() As ManagementPath
        Get
            If (Me.isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = False) Then
                ' Nothing is passed as the scope, and the comparison uses ManagementClassName,
                ' which by now reflects the wrapped object's actual __CLASS; a subclass wrapper
                ' therefore accepts only paths to that subclass or to classes derived from it.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                ' The existing ManagementObject is pointed at the new path; embedded wrappers
                ' ignore the assignment entirely.
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' Shared by every Account and read only by GetInstances and CreateInstance when they
            ' receive no scope, so assigning it changes the scope all later calls of those methods
            ' use.
            Return [Account].statMgmtScope
        End Get
        Set
            [Account].statMgmtScope = value
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Caption property is a short textual description (one-line string" & _
        ") of the object.")>  _
    Public ReadOnly Property Caption() As String
        Get
            ' The indexer yields Nothing for an unset property and CType passes Nothing through,
            ' so the string properties return Nothing rather than an empty string.
            Return CType(Me.curObj("Caption"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Description property provides a textual description of the object. ")>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(Me.curObj("Description"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Domain property indicates the name of the Windows domain to which "& _ 
        "a group or user belongs."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: NA-SALES")>  _
    Public Property Domain() As String
        Get
            Return CType(Me.curObj("Domain"),String)
        End Get
        Set
            ' The value goes into curObj first; Put then saves the bound object only when the
            ' wrapper is not embedded and AutoCommit is on, otherwise the change stays in memory.
            Me.curObj("Domain") = value
            If ((Me.isEmbedded = False)  _
                        AndAlso (Me.AutoCommitProp = true)) Then
                Me.PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            ' Needed because the InstallDate getter maps null to DateTime.MinValue, which would
            ' otherwise be indistinguishable from a real value; ShouldSerializeInstallDate relies
            ' on this.
            If (Me.curObj("InstallDate") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The InstallDate property is datetime value indicating when the object "& _ 
        "was installed. A lack of a value does not indicate that the object is not instal"& _ 
        "led.")>  _
    Public ReadOnly Property InstallDate() As Date
        Get
            If (Not (Me.curObj("InstallDate")) Is Nothing) Then
                ' WMI delivers datetimes as DMTF strings, so the raw value goes through
                ' ToDateTime, which throws ArgumentOutOfRangeException if the string is not 25
                ' characters long or a field is malformed.
                Return ToDateTime(CType(Me.curObj("InstallDate"),String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsLocalAccountNull() As Boolean
        Get
            If (Me.curObj("LocalAccount") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The LocalAccount property indicates whether the account is defined on "& _ 
        "the local machine. To retrieve only accounts defined on the local machine state "& _ 
        "a query that includes the condition 'LocalAccount=TRUE'.")>  _
    Public Property LocalAccount() As Boolean
        Get
            ' A null LocalAccount reads as False, which only IsLocalAccountNull can tell apart
            ' from a stored False.
            If (Me.curObj("LocalAccount") Is Nothing) Then
                Return false
            Else
                Return CType(Me.curObj("LocalAccount"),Boolean)
            End If
        End Get
        Set
            ' Assigning a Boolean always stores a non-null value; within this class only
            ' ResetLocalAccount puts null back.
            Me.curObj("LocalAccount") = value
            If ((Me.isEmbedded = False)  _
                        AndAlso (Me.AutoCommitProp = true)) Then
                Me.PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Name property indicates the name of the Win32 system account on th"& _ 
        "e domain specified by the Domain member of this class.")>  _
    Public Property Name() As String
        Get
            Return CType(Me.curObj("Name"),String)
        End Get
        Set
            ' Same write-then-optional-Put sequence as Domain; Name is, together with Domain, one
            ' of the two values ConstructPath places in the key path.
            Me.curObj("Name") = value
            If ((Me.isEmbedded = False)  _
                        AndAlso (Me.AutoCommitProp = true)) Then
                Me.PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The SID property contains the security identifier (SID) for this accou"& _ 
        "nt. a SID is a string value of variable length used to identify a trustee. Each "& _ 
        "account has a unique SID issued by an authority (such as a Windows domain), stor"& _ 
        "ed in a security database. When a user logs on, the system retrieves the user's "& _ 
        "SID from the database and places it in the user's access token. The system uses "& _ 
        "the SID in the user's access token to identify the user in all subsequent intera"& _ 
        "ctions with Windows security. When a SID has been used as the unique identifier "& _ 
        "for a user or group, it cannot be used again to identify another user or group.")>  _
    Public ReadOnly Property SID() As String
        Get
            Return CType(Me.curObj("SID"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsSIDTypeNull() As Boolean
        Get
            If (Me.curObj("SIDType") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The SIDType property contains enumerated values that specify the type "& _ 
        "of security identifier (SID). SIDTypes include:"&Global.Microsoft.VisualBasic.ChrW(10)&"SidTypeUser - Indicates a"& _ 
        " user SID."&Global.Microsoft.VisualBasic.ChrW(10)&"SidTypeGroup - Indicates a group SID."&Global.Microsoft.VisualBasic.ChrW(10)&"SidTypeDomain - Indicates a do"& _ 
        "main SID."&Global.Microsoft.VisualBasic.ChrW(10)&"SidTypeAlias - Indicates an alias SID."&Global.Microsoft.VisualBasic.ChrW(10)&"SidTypeWellKnownGroup - Indica"& _ 
        "tes a SID for a well-known group."&Global.Microsoft.VisualBasic.ChrW(10)&"SidTypeDeletedAccount - Indicates a SID for a"& _ 
        " deleted account."&Global.Microsoft.VisualBasic.ChrW(10)&"SidTypeInvalid - Indicates an invalid SID."&Global.Microsoft.VisualBasic.ChrW(10)&"SidTypeUnknown - I"& _ 
        "ndicates an unknown SID type."&Global.Microsoft.VisualBasic.ChrW(10)&"SidTypeComputer - Indicates a SID for a computer."&Global.Microsoft.VisualBasic.ChrW(10))>  _
    Public ReadOnly Property SIDType() As SIDTypeValues
        Get
            ' A null SIDType maps to 0, which is INVALID_ENUM_VALUE; any other number is cast
            ' without a range check, so a value outside 0 to 9 yields an unnamed SIDTypeValues.
            If (Me.curObj("SIDType") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),SIDTypeValues)
            Else
                Return CType(System.Convert.ToInt32(Me.curObj("SIDType")),SIDTypeValues)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Status property is a string indicating the current status of the "& _ 
        "object. Various operational and non-operational statuses can be defined. Operat"& _ 
        "ional statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates th"& _ 
        "at an element may be functioning properly but predicting a failure in the near "& _ 
        "future. An example is a SMART-enabled hard drive. Non-operational statuses can "& _ 
        "also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". Th"& _ 
        "e latter, ""Service"", could apply during mirror-resilvering of a disk, reload of"& _ 
        " a user permissions list, or other administrative work. Not all such work is on"& _ 
        "-line, yet the managed element is neither ""OK"" nor in one of the other states.")>  _
    Public ReadOnly Property Status() As String
        Get
            Return CType(Me.curObj("Status"),String)
        End Get
    End Property
    
    ' Function checks if path is proper for this class.
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' A path whose class name matches ManagementClassName, ignoring case with the invariant
        ' culture, is accepted without loading anything; otherwise a ManagementObject is built for
        ' the path so its __CLASS and __DERIVATION can be checked by the overload below.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return Me.CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    '; Function checks if the object passed is proper for this class
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' Accepts an object whose own class matches the expected name, ignoring case.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        End If
        ' __DERIVATION lists the superclasses of the object's class, so a match anywhere in it
        ' means the object belongs to a class derived from the expected one; a null array falls
        ' through to False.
        Dim parents As System.Array = CType(theObj("__DERIVATION"),System.Array)
        If (Not (parents) Is Nothing) Then
            Dim looper As Integer
            For looper = 0 To (parents.Length - 1) Step 1
                If (String.Compare(CType(parents.GetValue(looper),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                    Return true
                End If
            Next
        End If
        Return false
    End Function
    
    ' Converts a given datetime in DMTF format to System.DateTime object.
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As System.DateTime
        ' Every field starts as the matching part of DateTime.MinValue (year 1, month 1, day 1,
        ' 00:00:00), so a field written as asterisks in the DMTF string keeps that default.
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
        Dim dmtf As String = dmtfDate
        Dim datetime As System.DateTime = System.DateTime.MinValue
        Dim tempString As String = String.Empty
        ' Verify dmtf string
        If (dmtf = Nothing) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (dmtf.Length = 0) Then
            Throw New ArgumentOutOfRangeException
        End If
        ' A DMTF string has exactly 25 characters: yyyymmddHHMMSS, a dot, six microsecond digits,
        ' a sign and three offset digits in minutes; any other length is rejected before parsing.
        If (dmtf.Length <> 25) Then
            Throw New ArgumentOutOfRangeException
        End If
        ' Any failure inside this block, such as a non-digit character, is rethrown as
        ' ArgumentOutOfRangeException, so callers see one exception type for bad input.
        Try 
            tempString = dmtf.Substring(0, 4)
            If ("****" <> tempString) Then
                year = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(4, 2)
            If ("**" <> tempString) Then
                month = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(6, 2)
            If ("**" <> tempString) Then
                day = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(8, 2)
            If ("**" <> tempString) Then
                hour = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(10, 2)
            If ("**" <> tempString) Then
                minute = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(12, 2)
            If ("**" <> tempString) Then
                second = Int32.Parse(tempString)
            End If
            ' Index 14, the dot, is skipped; the six microsecond digits become ticks by
            ' multiplying by 10, since one tick is 100 nanoseconds, so 000500 gives 5000 ticks,
            ' half a millisecond.
            tempString = dmtf.Substring(15, 6)
            If ("******" <> tempString) Then
                ticks = (Long.Parse(tempString) * 10)
            End If
            ' A parsed field can be negative only when a sign sits among its digits, for example
            ' -1 in the month slot; such values are rejected here.
            If ((((((year < 0)  _
                        OrElse (month < 0)) _
                        OrElse (day < 0)) _
                        OrElse (hour < 0)) _
                        OrElse (minute < 0)) _
                        OrElse (minute < 0)) _
                        OrElse (second < 0) OrElse (ticks < 0) Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch e As Exception 
            Throw New ArgumentOutOfRangeException
        End Try
        ' Fields that are non-negative but out of range, such as month 13, pass the check above
        ' and make this constructor throw ArgumentOutOfRangeException outside the Try.
        datetime = New System.DateTime(year, month, day, hour, minute, second, 0)
        datetime = datetime.AddTicks(ticks)
        ' The local offset is taken for the parsed moment itself, so the daylight saving rule in
        ' force at that date applies.
        Dim tempTimeSpan As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(datetime)
        Dim OffsetToBeAdjusted As Long = 0
        Dim UTCOffset As Integer = 0
        Dim OffsetMins As Long = CType(System.Math.Truncate(tempTimeSpan.Ticks / TimeSpan.TicksPerMinute), Long)
        tempString = dmtf.Substring(22, 3)
        ' Three asterisks in the offset digits mean the offset is unknown and the time is returned
        ' unadjusted; otherwise the sign and digits at indexes 21 to 24 are parsed together, so
        ' -300 parses to -300.
        If (tempString <> "***") Then
            tempString = dmtf.Substring(21, 4)
            Try 
                UTCOffset = Int32.Parse(tempString)
            Catch e As Exception 
                Throw New ArgumentOutOfRangeException
            End Try
            ' Shifts the time from the string's offset to the local one: with +060 in the string
            ' and a local offset of +120 minutes, 60 minutes are added and the result is local
            ' time.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            datetime = datetime.AddMinutes(CType(OffsetToBeAdjusted, Double))
        End If
        Return datetime
    End Function
    
    ' Convert a given System.DateTime object to DMTF datetime format.
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim utcString As String = String.Empty
        ' The input is treated as local time and its UTC offset is taken for that date.
        Dim tempTimeSpan As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CType((tempTimeSpan.Ticks / TimeSpan.TicksPerMinute), Long)
        ' DMTF has only three digits for the offset, so an offset of more than 999 minutes cannot
        ' be written; the time is converted to UTC and tagged +000 instead.
        If (System.Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime()
            utcString = "+000"
        Else
            If (tempTimeSpan.Ticks >= 0) Then
                ' The / operator yields a Double here, which prints without decimals for a whole
                ' number of minutes, so an offset of 60 minutes gives +060.
                utcString = ("+" + (tempTimeSpan.Ticks / TimeSpan.TicksPerMinute).ToString().PadLeft(3, "0"c))
            Else
                ' For a negative offset the minus sign is cut from the digit string and put back
                ' in front of the padded digits: -60 becomes -060 and -300 stays -300.
                Dim strTemp As String = OffsetMins.ToString()
                utcString = ("-" + strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c))
            End If
        End If
        ' The year is padded to four digits, so year 1 becomes 0001.
        Dim dmtfDateTime As String = [date].Year.ToString()
        dmtfDateTime = dmtfDateTime.PadLeft(4, "0"c)
        dmtfDateTime = (dmtfDateTime + [date].Month.ToString().PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Day.ToString().PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Hour.ToString().PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Minute.ToString().PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Second.ToString().PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ".")
        ' dtTemp drops everything below the second, so the tick difference is the sub-second part;
        ' multiplying by 1000 and integer-dividing by 10,000 ticks per millisecond turns ticks
        ' into microseconds, so 12345 ticks give 1234.
        Dim dtTemp As System.DateTime = New System.DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        Dim microsec As Long = (([date].Ticks - dtTemp.Ticks) _
                    * 1000 \ TimeSpan.TicksPerMillisecond)
        Dim microsecStr As String = microsec.ToString()
        If (microsecStr.Length > 6) Then
            microsecStr = microsecStr.Substring(0, 6)
        End If
        ' Padding to six digits turns 1234 into 001234 and keeps the result at the 25 characters
        ' that ToDateTime expects.
        dmtfDateTime = (dmtfDateTime + microsecStr.PadLeft(6, "0"c))
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function
    
    ' Property returns the value of InstallDate field is null or not.
    Private Function ShouldSerializeInstallDate() As Boolean
        ' Named after the ShouldSerialize pattern that PropertyDescriptor finds by reflection;
        ' WMIValueTypeConverter.ConvertTo asks it and shows an empty string while the WMI value is
        ' null.
        If (Me.IsInstallDateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Property value is not applicable if this function returns false.
    Private Function ShouldSerializeLocalAccount() As Boolean
        ' False while LocalAccount is null, so the converter blanks the False that the getter
        ' would otherwise show.
        If (Me.IsLocalAccountNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Property sets the value of LocalAccount field to Nothing.
    Private Sub ResetLocalAccount()
        ' Follows the Reset pattern that designers call to restore a property; writing Nothing
        ' makes the WMI property null again, saved at once under the same AutoCommit rule as the
        ' setters.
        Me.curObj("LocalAccount") = Nothing
        If ((Me.isEmbedded = False)  _
                    AndAlso (Me.AutoCommitProp = true)) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    ' Property returns the value of SIDType field is null or not.
    Private Function ShouldSerializeSIDType() As Boolean
        ' False while SIDType is null, so the converter blanks the INVALID_ENUM_VALUE that the
        ' getter would otherwise show.
        If (Me.IsSIDTypeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' Saves every pending change with a single Put; embedded wrappers have no bound object, so
        ' for them it does nothing.
        If (Me.isEmbedded = False) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Domain and Name together form the key and are quoted, with backslashes and quotes escaped. For example, "D" and "N" give
    ''' root\CimV2:Win32_Account.Domain="D",Name="N".
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyDomain As String, ByVal keyName As String) As String
        ' Backslashes are doubled before quotes are escaped, so the backslash added in front of a
        ' quote is not doubled again: A\B becomes A\\B and x"y becomes x\"y. A Nothing key throws
        ' NullReferenceException at Replace.
        Dim strPath As String = "root\CimV2:Win32_Account"
        strPath = String.Concat(strPath, String.Concat(".Domain=", String.Concat("""", String.Concat(keyDomain.Replace("\", "\\").Replace("""", "\"""), """"))))
        strPath = String.Concat(strPath, String.Concat(",Name=", String.Concat("""", String.Concat(keyName.Replace("\", "\\").Replace("""", "\"""), """"))))
        Return strPath
    End Function
    
    '; Enumerates all the instances of the class in the mentioned scope; uses an enumeration options object
    Public Shared Function GetInstances() As AccountCollection
        Return [Account].GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    ' Enumerates all the instances of the class in the mentioned scope; uses the condition to filter instances. The condition  
    ' has to be in WQL syntax. Ex. condition = "TotalVisibleMemorySize > 1000000"
    Public Shared Function GetInstances(ByVal condition As String) As AccountCollection
        ' Passing Nothing for the scope selects the three-argument overload, which runs a WQL
        ' query rather than a class enumeration.
        Return [Account].GetInstances((Nothing), condition, (Nothing))
    End Function
    
    ' Enumerates all the instances of the class in the mentioned scope; selects those properties which are given 
    ' by in the array of selected properties
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As AccountCollection
        Return [Account].GetInstances((Nothing), (Nothing), selectedProperties)
    End Function
    
    ' Enumerates all the instances of the class in the mentioned scope; applies the condition and selects those
    ' properties given by the array of selected properties
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As AccountCollection
        Return [Account].GetInstances((Nothing), condition, selectedProperties)
    End Function
    
    ' Enumerates all the instances of the class in the mentioned scope; uses an enumeration options object
    ' The enumeration options object specifies the context information while retrieving the
    ' management objects. By specifying certain flags in the enumeration options object, the behaviour of the management object
    ' can be customized. Specifically, we can instruct the enumeration not to perform any amplified, deep
    ' searching.
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As AccountCollection
        ' Scope is resolved in this order: the caller's scope, then StaticScope, then a new scope
        ' on root\CimV2 made for this call only.
        If (mgmtScope Is Nothing) Then
            If ([Account].statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = [Account].CreatedWmiNamespace
            Else
                mgmtScope = [Account].statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath
        pathObj.ClassName = "Win32_Account"
        pathObj.NamespacePath = [Account].CreatedWmiNamespace
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, (Nothing))
        ' EnsureLocatable is set only on options built here, which makes the returned objects
        ' carry system properties such as __PATH; options supplied by the caller are used
        ' unchanged.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        ' The results are not wrapped yet; AccountCollection builds an Account for each one only
        ' when it is enumerated or copied.
        Return New AccountCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    ' Enumerates all the instances of the class in the mentioned scope; applies the condition to filter
    ' out instances.
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As AccountCollection
        Return [Account].GetInstances(mgmtScope, condition, (Nothing))
    End Function
    
    ' Enumerates all the instances of the class in the mentioned scope; selects those properties mentioned
    ' in the selectedProperties array
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As AccountCollection
        Return [Account].GetInstances(mgmtScope, (Nothing), selectedProperties)
    End Function
    
    ' Enumerates all the instances of the class in the mentioned scope; uses the condition to filter instances. The condition  
    ' has to be in WQL syntax. Ex. condition = "TotalVisibleMemorySize > 1000000". Select only those
    ' properties given by the array of selected properties
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As AccountCollection
        If (mgmtScope Is Nothing) Then
            If ([Account].statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = [Account].CreatedWmiNamespace
            Else
                mgmtScope = [Account].statMgmtScope
            End If
        End If
        ' SelectQuery builds the WQL for Win32_Account from the condition and the property list;
        ' Nothing for either leaves out the WHERE clause or selects all properties.
        Dim objMs As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_Account", condition, selectedProperties))
        ' Unlike the EnumerationOptions overload, this one always uses fresh options with
        ' EnsureLocatable set, and callers cannot supply their own.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = true
        objMs.Options = enumOptions
        Return New AccountCollection(objMs.Get)
    End Function
    
    '; Create a new instance for the class
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As [Account]
        Dim mgmtScope As ManagementScope = (Nothing)
        If ([Account].statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = [Account].CreatedWmiNamespace
        Else
            mgmtScope = [Account].statMgmtScope
        End If
        ' CreateInstance on the class gives a new instance that exists only in memory; it reaches
        ' WMI when Put runs, through a setter with AutoCommit on or through CommitObject.
        Dim mgmtPath As ManagementPath = New ManagementPath([Account].CreatedClassName)
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, (Nothing))
        Return New [Account](clsObject.CreateInstance)
    End Function
    
    '; Deletes the WMI object
    <Browsable(true)>  _
    Public Sub Delete()
        ' Deletes the bound object in WMI; only the path and ManagementObject constructors set
        ' PrivateLateBoundObject.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Keeps the raw ManagementObjectCollection and wraps items on demand, so no Account is built
    ''' for items that are never read.
    ''' </summary>
    Public Class AccountCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        ' Create a collection of objects for this class.
        ' Rather than creating a collection of Win32_Account objects at this time,
        ' and suffer the expense of creating each object and setting the collection's
        ' iNumerator to <null>, an "Account" collection object is created.
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New
            ObjectCollection = objCollection
        End Sub
        
        <Browsable(false)>  _
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property
        
        <Browsable(false)>  _
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        
        <Browsable(false)>  _
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns the collection itself as the lock object, while IsSynchronized reports
                ' the value of the wrapped WMI collection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Copies the raw ManagementObjects first and then replaces each copied slot with an
            ' Account built from it, so the target array must accept both types, such as an Object
            ' array; with index 2 and three items, slots 2, 3 and 4 are rewritten.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            Do While (i < (index + ObjectCollection.Count))
                array.SetValue(New [Account](CType(array.GetValue(i),ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New AccountEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        Public Class AccountEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Builds a new Account on every read, so two reads of Current at one position
                    ' give different wrappers, and the Account constructor repeats its class check
                    ' each time.
                    Return New [Account](CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' MoveNext and Reset forward directly to the wrapped WMI enumerator.
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    
    ' Custom type converter
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        ''' <summary>
        ''' Converter for the property's own type, taken from TypeDescriptor; every member except
        ''' ConvertTo simply forwards to it.
        ''' </summary>
        Private baseConverter As TypeConverter
        
        ''' <summary>
        ''' TypeDescriptor passes the property type to this constructor when the converter attribute
        ''' names it, as on InstallDate, LocalAccount and SIDType.
        ''' </summary>
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' When the property's ShouldSerialize method reports no value, as it does for a null
            ' WMI value, an empty string is returned whatever destinationType was asked for,
            ' instead of the placeholder the getter yields, such as DateTime.MinValue or False.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    '; Represents properties of the System Management class
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' The same object the owning Account reads through, bound or embedded; each property reads
        ''' its double-underscore system property anew on every access.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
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
                ' This is the same list that CheckIfProperClass walks to accept instances of
                ' derived classes.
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
    
    '; Enum SIDTypeValues, indices are defined in WMI
    Public Enum SIDTypeValues
        
        ''; Enum values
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
        ''' Zero is what the SIDType getter returns for a null value; although listed last, it is
        ''' the enum's zero value, so a default SIDTypeValues is also INVALID_ENUM_VALUE.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum
    
End Class
