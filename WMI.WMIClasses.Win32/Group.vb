' Wraps one instance of the WMI class Win32_Group in the root\CimV2 namespace as a
' designer-friendly component and exposes its properties as typed read-only members. Every getter
' reads through curObj. That field points either at a ManagementObject bound to a path, which
' enables Scope, Path, CommitObject, Delete and Rename, or at an unbound ManagementBaseObject
' taken as is. Shared GetInstances overloads query WMI and return a GroupCollection whose
' enumerator wraps each result in a new Group when it is read. Shared helpers convert between DMTF
' datetime strings and DateTime, and the nested WMIValueTypeConverter works with the
' ShouldSerialize methods so a property grid shows absent values as blank.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
Imports System.Globalization


Public Class Group
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' View of the system properties of the same object that curObj refers to; each of the three
    ''' main constructors sets it.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Assigned only by the path-based and ManagementObject constructors and left Nothing for a
    ''' wrapped ManagementBaseObject, so members that need a bound object test isEmbedded before
    ''' touching it.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    Private AutoCommitProp As Boolean
    
    ''' <summary>
    ''' Holds the object passed to the ManagementBaseObject constructor; curObj points at it when
    ''' isEmbedded is true.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Single source for every property getter: PrivateLateBoundObject when bound, embeddedObj
    ''' otherwise, so getters need not know which case applies.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor succeeds; Scope, Path, CommitObject and
    ''' Rename then become no-ops or return Nothing or 0.
    ''' </summary>
    Private isEmbedded As Boolean
    
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Fallback for ManagementClassName when no object or no __CLASS value is available, and the
    ''' class CreateInstance instantiates.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_Group"
    
    ''' <summary>
    ''' Shared by all instances through StaticScope; GetInstances and CreateInstance use it when no
    ''' scope is passed, before falling back to a new scope on root\CimV2.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    Public Sub New()
        ' Passes a Nothing path, so the class check in the main constructor is skipped; a later
        ' assignment to Path is validated instead.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal keyDomain As String, ByVal keyName As String)
        ' The two key values become an object path through ConstructPath, which quotes and escapes
        ' them; the default scope is used.
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(Group.ConstructPath(keyDomain, keyName)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyDomain As String, ByVal keyName As String)
        Me.New(mgmtScope, New System.Management.ManagementPath(Group.ConstructPath(keyDomain, keyName)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' All path-based overloads end here, so the class check and field setup below apply to
        ' each of them.
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' The check runs before curObj is assigned, so ManagementClassName still returns the
        ' fallback Win32_Group during it; a Nothing path skips the check entirely.
        If ((Not (path) Is Nothing)  _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' Creating the ManagementObject only records scope, path and options here; curObj then
        ' shares this same object.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' Accepts an object whose __CLASS matches or whose __DERIVATION lists Win32_Group, so
        ' instances of derived classes are wrapped too.
        If (Me.CheckIfProperClass(theObject) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' VB overload resolution picks the ManagementObject overload for ManagementObject arguments,
    ''' so this path runs for other base objects; such objects are kept unbound and marked embedded.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If (Me.CheckIfProperClass(theObject) = true) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Constant namespace string, independent of the scope the object was actually read
            ' from.
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts with the fallback and replaces it with the object's own __CLASS value when
            ' the object has a class path and that value is non-empty, so a derived-class instance
            ' reports its actual class.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet Is System.String.Empty)) Then
                        strRet = CreatedClassName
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
            Return PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns whichever underlying object curObj holds, for callers that need properties
            ' this wrapper does not expose.
            Return curObj
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded object has no bound ManagementObject, so it reports no scope.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            ' For an embedded object the assignment is silently ignored.
            If (isEmbedded = false) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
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
            ' Returns Nothing for an embedded object, which has no path of its own.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' A new path must name Win32_Group or a class derived from it; when the class name
                ' in the path differs, the check binds an object at that path to read its class
                ' data.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared across all Group instances; a value set here affects later GetInstances and
            ' CreateInstance calls that pass no scope.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.Description("The Caption property is a short textual description (one-line string) of the object.")>  _
    Public ReadOnly Property Caption() As String
        Get
            ' CType of an absent value yields Nothing, so string properties return Nothing rather
            ' than throwing when WMI supplies no value.
            Return CType(curObj("Caption"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.Description("The Description property provides a textual description of the object. ")>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.Description("The Domain property indicates the name of the Windows domain to which the group account "& _ 
        "belongs."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: NA-SALES")>  _
    Public ReadOnly Property Domain() As String
        Get
            ' Together with Name, this value forms the key that ConstructPath uses to address one
            ' group.
            Return CType(curObj("Domain"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            ' Lets callers and ShouldSerializeInstallDate tell an absent value apart from the
            ' DateTime.MinValue that InstallDate returns in that case.
            If (curObj("InstallDate") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     System.ComponentModel.Description("The InstallDate property is datetime value indicating when the object was installed. A "& _ 
        "lack of a value does not indicate that the object is not installed.")>  _
    Public ReadOnly Property InstallDate() As Date
        Get
            If (Not (curObj("InstallDate")) Is Nothing) Then
                ' The raw value is a DMTF datetime string, converted to local time by ToDateTime;
                ' a malformed string raises ArgumentOutOfRangeException from there.
                Return ToDateTime(CType(curObj("InstallDate"),String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsLocalAccountNull() As Boolean
        Get
            If (curObj("LocalAccount") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     System.ComponentModel.Description("The LocalAccount property indicates whether the account is defined on the local machin"& _ 
        "e. To retrieve only accounts defined on the local machine state a query that i"& _ 
        "ncludes the condition 'LocalAccount=TRUE'.")>  _
    Public ReadOnly Property LocalAccount() As Boolean
        Get
            If (curObj("LocalAccount") Is Nothing) Then
                ' An absent value reads as False; IsLocalAccountNull distinguishes that from a
                ' stored False.
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("LocalAccount"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.Description("The Name property indicates the name of the Win32 group account on the domain specifie"& _ 
        "d by the Domain member of this class.")>  _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.Description("The SID property contains the security identifier (SID) for this account. a SID is a s"& _ 
        "tring value of variable length used to identify a trustee. Each account has a "& _ 
        "unique SID issued by an authority (such as a Windows domain), stored in a secur"& _ 
        "ity database. When a user logs on, the system retrieves the user's SID from the"& _ 
        " database and places it in the user's access token. The system uses the SID in "& _ 
        "the user's access token to identify the user in all subsequent interactions wit"& _ 
        "h Windows security. When a SID has been used as the unique identifier for a use"& _ 
        "r or group, it cannot be used again to identify another user or group.")>  _
    Public ReadOnly Property SID() As String
        Get
            Return CType(curObj("SID"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsSIDTypeNull() As Boolean
        Get
            If (curObj("SIDType") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     System.ComponentModel.Description("The SIDType property contains enumerated values that specify the type of security iden"& _ 
        "tifier (SID). SIDTypes include:"&Global.Microsoft.VisualBasic.ChrW(10)&"SidTypeUser"& _ 
        " - Indicates a user SID."&Global.Microsoft.VisualBasic.ChrW(10)&"SidTypeGroup - Indicates a group S"& _ 
        "ID."&Global.Microsoft.VisualBasic.ChrW(10)&"SidTypeDomain - Indicates a domain SID."&Global.Microsoft.VisualBasic.ChrW(10)&"S"& _ 
        "idTypeAlias - Indicates an alias SID."&Global.Microsoft.VisualBasic.ChrW(10)&"SidTypeWellKnownGroup"& _ 
        " - Indicates a SID for a well-known group."&Global.Microsoft.VisualBasic.ChrW(10)&"SidTypeDeletedAc"& _ 
        "count - Indicates a SID for a deleted account."&Global.Microsoft.VisualBasic.ChrW(10)&"SidTypeInvalid"& _ 
        " - Indicates an invalid SID."&Global.Microsoft.VisualBasic.ChrW(10)&"SidTypeUnknown - Indicates an unknown"& _ 
        " SID type."&Global.Microsoft.VisualBasic.ChrW(10)&"SidTypeComputer - Indicates a SID for a computer."&Global.Microsoft.VisualBasic.ChrW(10))>  _
    Public ReadOnly Property SIDType() As SIDTypeValues
        Get
            If (curObj("SIDType") Is Nothing) Then
                ' An absent value reads as 0, which is INVALID_ENUM_VALUE; IsSIDTypeNull
                ' distinguishes it from a stored value.
                Return CType(System.Convert.ToInt32(0),SIDTypeValues)
            Else
                ' The numeric value is cast without range checks, so a number outside the declared
                ' members still becomes an SIDTypeValues value.
                Return CType(System.Convert.ToInt32(curObj("SIDType")),SIDTypeValues)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.Description("The Status property is a string indicating the current status of the object. Various o"& _ 
        "perational and non-operational statuses can be defined. Operational statuses "& _ 
        "are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that"& _ 
        " an element may be functioning properly but predicting a failure in the near fu"& _ 
        "ture. An example is a SMART-enabled hard drive. Non-operational statuses can al"& _ 
        "so be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Servic"& _ 
        "e"". The latter, ""Service"", could apply during mirror-resilvering of a disk, rel"& _ 
        "oad of a user permissions list, or other administrative work. Not all such work"& _ 
        " is on-line, yet the managed element is neither ""OK"" nor in one of the other "& _ 
        "states.")>  _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Fast path compares the class name in the path, case-insensitively and culture-invariantly,
    ''' with ManagementClassName.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' When the path names another class or is Nothing, a ManagementObject is created for
            ' it and checked by its __CLASS and __DERIVATION values, which reads data from WMI.
            Return Me.CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' Matches either the object's own class or any ancestor listed in __DERIVATION; the comparison
    ''' ignores case and culture.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists the superclass chain, so a subclass of Win32_Group matches when
            ' one of its entries equals the expected class name.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim iCounter As Integer = 0
                iCounter = 0
                Do While(iCounter < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(iCounter),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    iCounter = (iCounter + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Parses a 25-character DMTF datetime of the form yyyyMMddHHmmss.ffffff followed by a sign and
    ''' three offset digits, and returns a DateTime shifted to the local time zone.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' Each component starts at its DateTime.MinValue part, that is year 1, month 1, day 1 and
        ' 00:00:00, and keeps that value when its field consists of asterisks.
        Dim initializer As DateTime = System.DateTime.MinValue
        Dim year As Integer = initializer.Year
        Dim initializer2 As DateTime = System.DateTime.MinValue
        Dim month As Integer = initializer2.Month
        Dim initializer3 As DateTime = System.DateTime.MinValue
        Dim day As Integer = initializer3.Day
        Dim initializer4 As DateTime = System.DateTime.MinValue
        Dim hour As Integer = initializer4.Hour
        Dim initializer5 As DateTime = System.DateTime.MinValue
        Dim minute As Integer = initializer5.Minute
        Dim initializer6 As DateTime = System.DateTime.MinValue
        Dim second As Integer = initializer6.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim parsedDate As DateTime = System.DateTime.MinValue
        Dim tempString As String = System.String.Empty
        If (dmtf Is Nothing) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (dmtf.Length = 0) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        ' Only the exact length is checked here; the content is validated by the parses below.
        If (dmtf.Length <> 25) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        Try 
            ' Fields are fixed-width: year at 0-3, month 4-5, day 6-7, hour 8-9, minute 10-11,
            ' second 12-13; position 14 holds the separator and is never read.
            tempString = dmtf.Substring(0, 4)
            If (String.CompareOrdinal("****", tempString) <> 0) Then
                year = System.Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(4, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                month = System.Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(6, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                day = System.Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(8, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                hour = System.Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(10, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                minute = System.Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(12, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                second = System.Int32.Parse(tempString)
            End If
            ' Six microsecond digits become ticks by multiplying by 10, for example 000500 becomes
            ' 5000 ticks, or half a millisecond.
            tempString = dmtf.Substring(15, 6)
            If (String.CompareOrdinal("******", tempString) <> 0) Then
                ticks = (System.Int64.Parse(tempString)*10)
            End If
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
            ' Any parse failure, such as a non-digit character, is reported as
            ' ArgumentOutOfRangeException, as are negative values.
            Throw New System.ArgumentOutOfRangeException
        End Try
        ' This call sits outside the Try, so an out-of-range component such as month 13 raises the
        ' DateTime constructor's own ArgumentOutOfRangeException.
        parsedDate = New System.DateTime(year, month, day, hour, minute, second, 0)
        parsedDate = parsedDate.AddTicks(ticks)
        ' The local offset is taken for the parsed wall-clock value before any adjustment and
        ' expressed in whole minutes below.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(parsedDate)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = CType(0,Long)
        Dim OffsetMins As Long = CType((tickOffset.Ticks / TimeSpan.TicksPerMinute),Long)
        ' Only the three offset digits are tested for the wildcard; if they are asterisks, the
        ' value is returned unadjusted as local time.
        tempString = dmtf.Substring(22, 3)
        If (String.CompareOrdinal(tempString, "***") <> 0) Then
            ' Starts one position earlier so the sign is included, for example -300 parses to
            ' minus 300 minutes.
            tempString = dmtf.Substring(21, 4)
            Try 
                UTCOffset = System.Int32.Parse(tempString)
            Catch e As System.Exception
                Throw New System.ArgumentOutOfRangeException
            End Try
            ' Shifts from the string's offset to the local one: with a local offset of +60 and a
            ' field of -300, 60 - (-300) = 360 minutes are added.
            OffsetToBeAdjusted = (OffsetMins - CType(UTCOffset,Long))
            parsedDate = parsedDate.AddMinutes(CType(OffsetToBeAdjusted,Double))
        End If
        Return parsedDate
    End Function
    
    ''' <summary>
    ''' Produces the same 25-character DMTF layout that ToDateTime reads, using the local UTC offset
    ''' of the given value as the offset field.
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim utcString As String = System.String.Empty
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CType((tickOffset.Ticks / TimeSpan.TicksPerMinute),Long)
        Dim utcOffsetVal As String 
        ' The offset field holds only three digits, so an offset beyond 999 minutes is written as
        ' UTC: the value is converted and the field becomes +000.
        If (System.Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                ' Positive offsets are written as minutes padded to three digits, for example 60
                ' becomes +060.
                utcString = ("+"  _
                            & (tickOffset.Ticks / TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"C))
            Else
                ' Convert.ToString gives the leading minus sign, which Substring(1) removes before
                ' padding, so -30 becomes -030 and -300 becomes -300.
                utcOffsetVal = System.Convert.ToString(OffsetMins)
                utcString = ("-"  _
                            & utcOffsetVal.Substring(1, (utcOffsetVal.Length - 1)).PadLeft(3, "0"C))
            End If
        End If
        ' Each date and time part is zero-padded to its fixed width, so the result is always
        ' positionally parseable.
        Dim tempString As String = System.String.Concat(System.Convert.ToString([date].Year).PadLeft(4, "0"C), System.Convert.ToString([date].Month).PadLeft(2, "0"C))
        tempString = System.String.Concat(tempString, System.Convert.ToString([date].Day).PadLeft(2, "0"C))
        tempString = System.String.Concat(tempString, System.Convert.ToString([date].Hour).PadLeft(2, "0"C))
        tempString = System.String.Concat(tempString, System.Convert.ToString([date].Minute).PadLeft(2, "0"C))
        tempString = System.String.Concat(tempString, System.Convert.ToString([date].Second).PadLeft(2, "0"C))
        tempString = (tempString & ".")
        ' Same value with the sub-second part removed; the tick difference to the original gives
        ' the fraction of a second.
        Dim truncatedDate As DateTime = New System.DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' The part below one second is in ticks. Multiplying by 1000 and dividing by 10000 is
        ' the same as dividing by 10, which gives microseconds: 1,234,560 ticks become 123456.
        ' The integer division truncates any remainder below a microsecond.
        Dim microsec As Long = (((([date].Ticks - truncatedDate.Ticks)  _
                    * CType(1000,Long))  _
                    \ TimeSpan.TicksPerMillisecond))
        Dim strMicrosec As String = microsec.ToString
        ' Limits the fraction to the six characters the format allows before it is left-padded
        ' with zeros.
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        tempString = (tempString & strMicrosec.PadLeft(6, "0"C))
        ' Appends the sign and three digits computed above, completing 14 digits, the dot, 6
        ' fraction digits and 4 offset characters.
        tempString = (tempString & utcString)
        Return tempString
    End Function
    
    ''' <summary>
    ''' Found by the component model through its name; returning false marks InstallDate as having
    ''' no value, which WMIValueTypeConverter.ConvertTo shows as an empty string.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (IsInstallDateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same pattern for LocalAccount, so an absent value displays blank instead of False.
    ''' </summary>
    Private Function ShouldSerializeLocalAccount() As Boolean
        If (IsLocalAccountNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same pattern for SIDType, so an absent value displays blank instead of INVALID_ENUM_VALUE.
    ''' </summary>
    Private Function ShouldSerializeSIDType() As Boolean
        If (IsSIDTypeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' Writes the bound object back to WMI with Put; an embedded object is never written.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Builds a path such as root\CimV2:Win32_Group.Domain="D",Name="N". Both keys are inserted
    ''' between double quotes, with backslashes and quotes escaped.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyDomain As String, ByVal keyName As String) As String
        Dim strPath As String = "root\CimV2:Win32_Group"
        ' Backslashes are escaped before quotes so the backslash added in front of a quote is not
        ' doubled again: a\"b becomes a\\\"b. A Nothing key fails at the Replace call.
        strPath = System.String.Concat(strPath, (".Domain="""+(keyDomain.Replace("\", "\\").Replace("""", "\""")+"""")))
        strPath = System.String.Concat(strPath, (",Name="""+(keyName.Replace("\", "\\").Replace("""", "\""")+"""")))
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As GroupCollection
        ' Explicit casts select the overload taking a scope and EnumerationOptions, which
        ' enumerates the class directly instead of running a query.
        Return Group.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As GroupCollection
        Return Group.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As GroupCollection
        Return Group.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As GroupCollection
        Return Group.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As GroupCollection
        ' Scope resolution order: the argument, then StaticScope, then a new scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' The class path is always Win32_Group in root\CimV2, whatever namespace the chosen scope
        ' names.
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        pathObj.ClassName = "Win32_Group"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            ' Default options ask for locatable results, so each returned object carries path
            ' information that the Group wrappers need for Path, Delete and Rename.
            enumOptions.EnsureLocatable = true
        End If
        Return New GroupCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As GroupCollection
        Return Group.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As GroupCollection
        Return Group.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Runs a WQL select with an optional condition and property list; properties left out of the
    ''' list read as Nothing or as their defaults on the returned wrappers.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As GroupCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_Group", condition, selectedProperties))
        ' New options are built on every call, so this overload cannot take caller-supplied
        ' enumeration options.
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New GroupCollection(ObjectSearcher.Get)
    End Function
    
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As Group
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the bound constructor runs
        ' and the new Group is not embedded.
        Return New Group(tmpMgmtClass.CreateInstance)
    End Function
    
    <Browsable(true)>  _
    Public Sub Delete()
        ' Deletes the WMI instance through the bound object; the Group and its cached data stay in
        ' memory.
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Invokes the WMI method Rename with the new name as its only input and returns the method's
    ''' ReturnValue; for an embedded object it returns 0 without invoking anything.
    ''' </summary>
    Public Function Rename(ByVal Name As String) As UInt32
        If (isEmbedded = false) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("Rename")
            inParams("Name") = Name
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Rename", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function
    
    ''' <summary>
    ''' ICollection over a ManagementObjectCollection that exposes each item as a Group, wrapping it
    ''' on demand rather than storing wrappers.
    ''' </summary>
    Public Class GroupCollection
        Implements ICollection
        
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
                ' The wrapper itself serves as the synchronization object, not the inner
                ' collection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' First copies the raw ManagementObjects, then replaces each slot from index to index
            ' + Count - 1 with a Group wrapper, so the target array must accept Group elements.
            ObjectCollection.CopyTo(array, index)
            Dim counter As Integer = 0
            counter = index
            Do While(counter < (index + ObjectCollection.Count))
                array.SetValue(New Group(CType(array.GetValue(counter),ManagementObject)), counter)
                counter = (counter + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New GroupEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        ''' <summary>
        ''' Thin adapter that forwards movement to the ManagementObject enumerator and wraps each
        ''' item as it is read.
        ''' </summary>
        Public Class GroupEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Each read builds a new Group, so two reads of Current give distinct wrappers
                    ' over the same ManagementObject.
                    Return New Group(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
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
    
    ''' <summary>
    ''' Type converter that delegates every operation to the standard converter for the property's
    ''' type, except that ConvertTo yields an empty string when the property has no value.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            ' The component model passes the property type to this constructor, and the matching
            ' default converter is looked up once and kept.
            baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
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
            ' ShouldSerializeValue consults the matching ShouldSerialize method on the Group, so
            ' absent InstallDate, LocalAccount or SIDType values display as an empty string;
            ' without a context, conversion is delegated directly.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' Read-only, expandable view of the WMI system properties, those named with a double
    ''' underscore, of the object given at construction.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Each getter reads one system property by name with a direct cast, so an absent
                ' value converts to that type's default or Nothing.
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
                ' The superclass chain from nearest to root, the same list CheckIfProperClass
                ' searches.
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
                ' Full object path string, as opposed to RELPATH, which omits the server and
                ' namespace.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
    ' Enumerated values of the SIDType property
    Public Enum SIDTypeValues As Integer
        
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
        ''' Value the SIDType property returns when WMI supplies no SIDType.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum
End Class
