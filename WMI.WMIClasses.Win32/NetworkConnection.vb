' Wraps one instance of the WMI class Win32_NetworkConnection in root\CimV2 as a component whose
' read-only properties read straight from the underlying WMI object. An instance is built either
' by binding a ManagementObject to a path, optionally made from a Name key value, or by adopting
' an object already obtained; when a path or object is given, it is checked to be of this class or
' of a class derived from it. The field curObj is the single object every getter reads. When the
' instance is built from a plain ManagementBaseObject it is in embedded mode, and there Scope,
' Path and CommitObject do nothing. Shared GetInstances and CreateInstance take the scope from the
' argument, then from StaticScope, then from a new root\CimV2 scope, and the nested collection
' wraps each result only when it is reached; two shared helpers convert between 25-character DMTF
' datetime strings and local DateTime values.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management

Public Class NetworkConnection
 Inherits System.ComponentModel.Component

#Region "Private variables"
 '**************************************
 '* The WMI ManagementObject maintained
 '* by this Win32 class
 '**************************************
 Private PrivateSystemProperties As ManagementSystemProperties
 ''' <summary>
 ''' Holds the object bound by path or passed to the ManagementObject constructor; it stays Nothing
 ''' when the wrapper is built from a ManagementBaseObject, which is why Scope, Path and
 ''' CommitObject test isEmbedded before touching it.
 ''' </summary>
 Private PrivateLateBoundObject As ManagementObject
 Private AutoCommitProp As Boolean = True
 ''' <summary>
 ''' Set only by the ManagementBaseObject constructor; curObj then points at it instead of
 ''' PrivateLateBoundObject.
 ''' </summary>
 Private embeddedObj As ManagementBaseObject
 ''' <summary>
 ''' Every property getter and ManagementClassName read through this field, so it must point at
 ''' whichever of the two objects above is in use; it is assigned last in each constructor.
 ''' </summary>
 Private curObj As ManagementBaseObject
 ''' <summary>
 ''' True only after the ManagementBaseObject constructor; this is the switch that makes Scope and
 ''' Path return Nothing and makes their setters and CommitObject skip their work.
 ''' </summary>
 Private isEmbedded As Boolean = False
#End Region

#Region "Constructors"	
'**************************************
 '* Constructors
 '**************************************
 Public Sub New()
  ' All three parts are Nothing, so the class check in the main constructor is skipped and the
  ' wrapped ManagementObject starts with no path.
  Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
 End Sub

 Public Sub New(ByVal keyName As String)
  ' keyName becomes the Name key of the path with backslashes and quotes escaped, for example "\\srv (x:)" gives
  ' root\CimV2:Win32_NetworkConnection.Name="\\\\srv (x:)".
  Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyName)), CType(Nothing, ObjectGetOptions))
 End Sub

 ''' <summary>
 ''' Same as the key-only constructor but in the given scope; the key is escaped by ConstructPath
 ''' before it becomes a ManagementPath.
 ''' </summary>
 Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyName As String)
  Me.New(mgmtScope, New ManagementPath(ConstructPath(keyName)), CType(Nothing, ObjectGetOptions))
 End Sub

 ''' <summary>
 ''' These shorter overloads pass Nothing for each omitted part to the three-argument constructor,
 ''' which does the checking and binding.
 ''' </summary>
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
 ''' Main constructor: validates the path's class, then creates the ManagementObject and the system
 ''' property view over the same object.
 ''' </summary>
 Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
  MyBase.New()
' A Nothing path skips validation entirely. Otherwise CheckIfProperClass runs while curObj is
' still Nothing, so it compares against the fixed class name "Win32_NetworkConnection".
If (Not(path) Is Nothing) Then
' If the path itself names a different class or none, the check fetches the object and accepts it
' only if its __CLASS or __DERIVATION names this class; otherwise construction fails with
' ArgumentException.
If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
       Throw New ArgumentException("Class name does not match.")
  	End If
End If
PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
' curObj is set after both wrappers exist, so from here the getters read the path-bound object.
curObj = PrivateLateBoundObject
 End Sub

 ''' <summary>
 ''' Used for query results and by CreateInstance; a ManagementObject argument picks this overload
 ''' over the ManagementBaseObject one, so the instance is not embedded and can be committed or
 ''' deleted.
 ''' </summary>
 Public Sub New(ByVal theObject As ManagementObject)
  MyBase.New()
'*****************************************************************
'*  This constructor is typically used for WMI queries
     '*****************************************************************

If CheckIfProperClass(theObject) = True Then
   PrivateLateBoundObject = theObject
   PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
   curObj = PrivateLateBoundObject
Else
Throw New ArgumentException("Class name does not match.")
End If
 End Sub
 
 ''' <summary>
 ''' Used for objects that have no path of their own; the wrapper keeps no ManagementObject, so it
 ''' is read-only in effect.
 ''' </summary>
 Public Sub New(ByVal theObject As ManagementBaseObject)
MyBase.New
' The same class check as for ManagementObject applies: a mismatch throws ArgumentException before
' any field is set.
If CheckIfProperClass(theObject) = True Then
embeddedObj = theObject
PrivateSystemProperties = New ManagementSystemProperties(theObject)
curObj = embeddedObj
isEmbedded = True
Else
Throw New ArgumentException("Class name does not match.")
End If
End Sub
#End Region

#Region "Properties"
'**************************************
'* Property: OriginatingNamespace
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property OriginatingNamespace() As String
Get
' Fixed namespace string; it does not reflect the scope actually in use.
Return "root\CimV2"
End Get
End Property

'**************************************
'* Property: ManagementClassName
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property ManagementClassName() As String
Get
' Starts from the fixed class name, then prefers the live object's __CLASS when there is an object
' with a class path; an empty or Nothing __CLASS falls back again. A wrapper around a
' derived-class instance therefore reports the derived class name.
Dim strRet As String = CreatedClassName
If Not (curObj Is Nothing) Then
	If Not (curObj.ClassPath Is Nothing) Then
		strRet = CType(curObj("__CLASS"), String)
		If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
			strRet = CreatedClassName
		End If
	End If
End If
Return strRet
End Get
End Property

'**************************************
'* Property: SystemProperties
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property SystemProperties() As ManagementSystemProperties
Get
' Both modes set this in the constructor over the same object curObj points at.
Return PrivateSystemProperties
End Get
End Property

'**************************************
'* Property: LateBoundObject
'**************************************
<Browsable(False), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property LateBoundObject() As ManagementBaseObject
Get
' Returns whichever object curObj holds, so in embedded mode this is the ManagementBaseObject, not
' a ManagementObject.
Return curObj
End Get
End Property

'**************************************
'* Property: Scope
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public Property Scope() As ManagementScope
Get
' Embedded objects have no scope here, so Nothing is returned; the setter below is then silently
' ignored.
If (isEmbedded = False) Then
	Return PrivateLateBoundObject.Scope
Else
	Return Nothing
End If
End Get
Set
If (isEmbedded = False) Then
    PrivateLateBoundObject.Scope = value
End If
End Set
End Property

'**************************************
'* Property: AutoCommit
'**************************************
<Browsable(False), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public Property AutoCommit() As Boolean
Get
' Only stored and returned here; CommitObject writes whatever the value is.
Return AutoCommitProp
End Get
Set
AutoCommitProp = value
End Set
End Property

'**************************************
'* Property: Path
'**************************************
<Browsable(True)> Public Property Path() As ManagementPath
Get
' Embedded mode returns Nothing because there is no path-bound object.
If (isEmbedded = False) Then
	Return PrivateLateBoundObject.Path
Else
	Return Nothing
End If
End Get
Set
If (isEmbedded = False) Then
	' A new path must name this class or resolve to an object of it or a subclass; otherwise
	' ArgumentException is thrown and the current path is kept.
	If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
		Throw New ArgumentException("Class name does not match.")
	End If
	PrivateLateBoundObject.Path = value
End If
End Set
End Property

'**************************************
'* Property: StaticScope
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public Shared Property StaticScope() As ManagementScope
Get
' Shared by all instances and all threads; when set, GetInstances and CreateInstance use it
' whenever the caller gives no scope.
Return statMgmtScope
End Get
Set
statMgmtScope = value
End Set
End Property
'**************************************
'* Property: IsAccessMaskNull
'**************************************
<Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsAccessMaskNull() As Boolean
Get
' A null WMI value reads as Nothing; this flag drives ShouldSerializeAccessMask and, through it,
' the blank display in WMIValueTypeConverter.
If curObj("AccessMask") Is Nothing Then
	Return True
Else
	Return False
End If
End Get
End Property

'**************************************
'* Property: AccessMask
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
TypeConverter(GetType(WMIValueTypeConverter)), _
Description("The AccessMask property is a bit array representing the access rights as set " & _
"remotely on the network share held by the user or group on whose behalf the instance is " & _
"returned. This property is only supported under Windows NT and Windows 2000. ")> Public ReadOnly Property AccessMask() As AccessMaskValues
  Get
' A null mask is reported as 0, no flags set, so IsAccessMaskNull is the only way to tell null
' from an empty mask. Set bits combine the enum values, for example 1 Or 128 gives 129.
If curObj("AccessMask") Is Nothing Then
	Return CType(System.Convert.ToInt32(0),AccessMaskValues)
Else
          Return CType(System.Convert.ToInt32(curObj("AccessMask")),AccessMaskValues)
End If
  End Get
End Property

'**************************************
'* Property: Caption
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
Description("The Caption property is a short textual description (one-line string) of the object.")> Public ReadOnly Property Caption() As String
  Get
      ' Like the other string getters, this returns Nothing when the WMI value is null, since
      ' CType of Nothing to String yields Nothing.
      Return CType(curObj("Caption"),String)
  End Get
End Property

'**************************************
'* Property: Comment
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
Description("The Comment property contains a comment supplied by the network provider.")> Public ReadOnly Property Comment() As String
  Get
      Return CType(curObj("Comment"),String)
  End Get
End Property

'**************************************
'* Property: ConnectionState
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
Description("The ConnectionState property indicates the current state of the network connection.")> Public ReadOnly Property ConnectionState() As String
  Get
      Return CType(curObj("ConnectionState"),String)
  End Get
End Property

'**************************************
'* Property: ConnectionType
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
Description("The ConnectionType property indicates the persistence type of the connection " & _
"used for connecting to the network." & vbLf & "Example: Permanent.")> Public ReadOnly Property ConnectionType() As String
  Get
      Return CType(curObj("ConnectionType"),String)
  End Get
End Property

'**************************************
'* Property: Description
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
Description("The Description property provides a textual description of the object. ")> Public ReadOnly Property Description() As String
  Get
      Return CType(curObj("Description"),String)
  End Get
End Property

'**************************************
'* Property: DisplayType
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
Description("The DisplayType property indicates how the network object should be displayed in a network " & _
"browsing user interface." & vbLf & "Example: Generic.")> Public ReadOnly Property DisplayType() As String
  Get
      Return CType(curObj("DisplayType"),String)
  End Get
End Property

'**************************************
'* Property: IsInstallDateNull
'**************************************
<Browsable(False), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsInstallDateNull() As Boolean
Get
If curObj("InstallDate") Is Nothing Then
	Return True
Else
	Return False
End If
End Get
End Property

'**************************************
'* Property: InstallDate
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
TypeConverter(GetType(WMIValueTypeConverter)), _
Description("The InstallDate property is datetime value indicating when the object was installed. " & _
"A lack of a value does not indicate that the object is not installed.")> Public ReadOnly Property InstallDate() As DateTime
  Get
' A null value returns DateTime.MinValue. Otherwise the DMTF string is converted to local time by
' ToDateTime, which throws ArgumentOutOfRangeException if the string is malformed.
If Not(curObj("InstallDate") Is Nothing) Then
	Return ToDateTime(CType(curObj("InstallDate"),String))
Else
	Return DateTime.MinValue
End If
  End Get
End Property

'**************************************
'* Property: LocalName
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
Description("The LocalName property indicates the local name of the connected network device." & vbLf & _
"Example: c:\public.")> Public ReadOnly Property LocalName() As String
  Get
      Return CType(curObj("LocalName"),String)
  End Get
End Property

'**************************************
'* Property: Name
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
Description("The Name property indicates the name of the current network connection. It is the " & _
"combination of the value in the RemoteName property and the value in the LocalName property." & vbLf & "Example: \\NTRELEASE (c:\public).")> Public ReadOnly Property Name() As String
  Get
      ' This is the key value that the keyName constructors place into the object path through
      ' ConstructPath.
      Return CType(curObj("Name"),String)
  End Get
End Property

'**************************************
'* Property: IsPersistentNull
'**************************************
<Browsable(False), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsPersistentNull() As Boolean
Get
If curObj("Persistent") Is Nothing Then
	Return True
Else
	Return False
End If
End Get
End Property

'**************************************
'* Property: Persistent
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
TypeConverter(GetType(WMIValueTypeConverter)), _
Description("The Persistent property determines whether this connection will be reconnected automatically " & _
"by the operating system on the next logon." & vbLf & "Values: TRUE or FALSE. A value of TRUE indicates the network connection will be automatically connected.")> Public ReadOnly Property Persistent() As Boolean
  Get
' Null reads as False, the value of Convert.ToBoolean(0); IsPersistentNull tells this apart from a
' real False.
If curObj("Persistent") Is Nothing Then
	Return System.Convert.ToBoolean(0)
Else
          Return CType(curObj("Persistent"),Boolean)
End If
  End Get
End Property

'**************************************
'* Property: ProviderName
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
Description("The ProviderName property contains the name of the provider that owns the resource. " & _
"This property can be NULL if the provider name is unknown.")> Public ReadOnly Property ProviderName() As String
  Get
      Return CType(curObj("ProviderName"),String)
  End Get
End Property

'**************************************
'* Property: RemoteName
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
Description("The RemoteName property contains the remote network resource name for a network resource. " & _
"For a current or persistent connection, RemoteName contains the network name associated with the name of " & _
"the value in the LocalName property. The name in RemoteName must follow the network provider's naming conventions. " & vbLf & _
"Example: \\NTRELEASE.")> Public ReadOnly Property RemoteName() As String
  Get
      Return CType(curObj("RemoteName"),String)
  End Get
End Property

'**************************************
'* Property: RemotePath
'**************************************
<Browsable(True), _
 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
 Description("The RemotePath property contains the full path to the network resource." & vbLf & _
 "Example: \\infosrv1\public")> Public ReadOnly Property RemotePath() As String
     Get
         Return CType(curObj("RemotePath"),String)
     End Get
 End Property

'**************************************
'* Property: ResourceType
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
Description("The ResourceType property identifies the type of resource to enumerate or connect to.")> Public ReadOnly Property ResourceType() As String
  Get
      Return CType(curObj("ResourceType"),String)
  End Get
End Property

'**************************************
'* Property: Status
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
Description("The Status property is a string indicating the current status of the object. Various " & _
"operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and " & _
"""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure " & _
"in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. " & _
"These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering " & _
"of a disk, reload of a user permissions list, or other administrative work. Not all such work is " & _
"on-line, yet the managed element is neither ""OK"" nor in one of the other states.")> Public ReadOnly Property Status() As String
  Get
      Return CType(curObj("Status"),String)
  End Get
End Property

'**************************************
'* Property: UserName
'**************************************
<Browsable(True), _
DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
Description("The UserName property contains the user name or the default user name used to establish " & _
"a network connection. " & vbLf & "Example: SYSTEM.")> Public ReadOnly Property UserName() As String
  Get
      Return CType(curObj("UserName"),String)
  End Get
End Property
#End Region

#Region "Methods"
 '**************************************
 '* Method: CheckIfProperClass
 '**************************************
 Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
     ' Fast path: a case-insensitive, culture-invariant match of the path's class name avoids any
     ' WMI call. Otherwise the object at the path is fetched and checked by the overload below,
     ' which costs a round trip.
     If ((Not(path) Is Nothing)  _
                 AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
         Return True
     Else
         Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
     End If
 End Function

 '**************************************
 '* Method: CheckIfProperClass
 '**************************************
 Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
     ' An object matches when its __CLASS equals the class name, compared case-insensitively with
     ' the invariant culture.
     If ((Not(theObj) Is Nothing) _
                 AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
Return True
Else
' __DERIVATION lists the object's superclasses, so an instance of a class derived from
' Win32_NetworkConnection is accepted when any entry matches; with no entries, or no array, the
' result is False.
Dim parents As System.Array = CType(theObj("__DERIVATION"),System.Array)
If (Not(parents) Is Nothing) Then
	Dim count As Integer = 0
	For count = 0 To parents.Length - 1
		If (String.Compare(CType(parents.GetValue(count),String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
			Return True
		End If
	Next
End If
End If
Return False
 End Function

'**************************************
'* Method: ShouldSerializeAccessMask
'**************************************
Private Function ShouldSerializeAccessMask() As Boolean
' The component model finds ShouldSerializeX methods by name; returning False for a null value
' makes WMIValueTypeConverter.ConvertTo display an empty string instead of 0.
If (Me.IsAccessMaskNull = false) Then
Return True
End If
Return false
End Function

'***************************************
'* Method: ToDateTime
    '*
    'Converts WMI datetime representation to .NET Framework DateTime format
    'WMI datetime format is "yyyymmddHHMMSS.mmmmmmsUUU'
    ' *yyyy represents 4 digits for the year
    ' *mm represents 2 digits for the month
    ' *dd represents 2 digits for the day
    ' *HH represents 2 digits for the hour
    ' *MM represents 2 digits for the minute
    ' *SS represents 2 digits for the second
    ' *mmmmmm represents 6 digits for the microseconds
    ' *sUUU represents the UTC offset in minutes (sign + 3 digits)
    '***************************************
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' Each field starts from DateTime.MinValue's parts: year 1, month 1, day 1, time 00:00:00.
        ' A field written as asterisks in the string keeps that default.
        Dim initializer As DateTime = System.DateTime.MinValue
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
        Dim microsec As Long = 0
        Dim tempString As String = dmtfDate

        ' The string must be exactly 25 characters: 14 date and time digits, a dot at index 14, 6
        ' microsecond digits, a sign and 3 offset digits. Nothing, empty or any other length
        ' throws ArgumentOutOfRangeException.
        If (tempString Is Nothing) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (tempString.Length = 0) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (tempString.Length <> 25) Then
            Throw New ArgumentOutOfRangeException
        End If

        Try
            ' The fields are read at fixed positions: year 0 to 3, month 4 to 5, day 6 to 7, hour
            ' 8 to 9, minute 10 to 11, second 12 to 13. The character at index 14 is never
            ' checked.
            Dim tempStr As String = tempString.Substring(0, 4)

            If tempStr <> "****" Then
                year = Int32.Parse(tempStr)
            End If
            tempStr = tempString.Substring(4, 2)
            If tempStr <> "**" Then
                month = Int32.Parse(tempStr)
            End If
            tempStr = tempString.Substring(6, 2)
            If tempStr <> "**" Then
                day = Int32.Parse(tempStr)
            End If
            tempStr = tempString.Substring(8, 2)
            If tempStr <> "**" Then
                hour = Int32.Parse(tempStr)
            End If
            tempStr = tempString.Substring(10, 2)
            If tempStr <> "**" Then
                minute = Int32.Parse(tempStr)
            End If
            tempStr = tempString.Substring(12, 2)
            If tempStr <> "**" Then
                second = Int32.Parse(tempStr)
            End If

            tempStr = tempString.Substring(15, 6)
            If tempStr <> "******" Then
                ' One microsecond is 10 ticks of 100 nanoseconds, so "123456" becomes 1234560
                ' ticks, which are added after the DateTime is built.
                microsec = (Int64.Parse(tempStr) * 10)
            End If

            ' Int32.Parse accepts a leading sign, so a field such as "-1" parses and is rejected
            ' here. Any parse error is caught below and rethrown as ArgumentOutOfRangeException,
            ' so callers see one exception type.
            If (year < 0) OrElse (month < 0) OrElse (day < 0) OrElse (hour < 0) OrElse (minute < 0) OrElse (minute < 0) OrElse (second < 0) OrElse (microsec < 0) Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch e As Exception
            throw new ArgumentOutOfRangeException
        End Try

        ' This constructor also throws ArgumentOutOfRangeException for out-of-range parts such as
        ' month 13, although it runs outside the try block.
        Dim retDt As DateTime = New DateTime(year, month, day, hour, minute, second, 0)
        retDt = retDt.AddTicks(microsec)
        ' The local offset is taken at the parsed moment, so a daylight-saving offset applies when
        ' that moment falls inside it.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(retDt)

        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' The offset is converted from ticks to whole minutes, for example minus five hours gives
        ' -300.
        Dim OffsetMins As Long = CType((tickOffset.Ticks / TimeSpan.TicksPerMinute),Long)
        ' Only the three digits are tested for the wildcard "***"; when they are asterisks no zone
        ' adjustment is made and the time is returned as written.
        Dim offsetString As String = tempString.Substring(22, 3)
        If (offsetString <> "***") Then
            ' Takes the sign and the three digits together, so "-300" parses to -300 and "+060" to
            ' 60.
            offsetString = tempString.Substring(21, 4)
            Try
                UTCOffset = Int32.Parse(offsetString)
            Catch e As Exception
                throw new ArgumentOutOfRangeException
            End Try

            ' Moves the time from the string's zone to the local zone. For example, with a string
            ' offset of 60 and a local offset of -300, the adjustment is -300 - 60 = -360 minutes,
            ' so 6 hours are subtracted.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            retDt = retDt.AddMinutes(CType(OffsetToBeAdjusted,Double))
        End If

        return retDt
    End Function

'***************************************
'* Method: ToDmtfDateTime
    '*
    'Converts .NET Framework DateTime format to WMI DateTime representation
    'WMI datetime format is "yyyymmddHHMMSS.mmmmmmsUUU'
    ' *yyyy represents 4 digits for the year
    ' *mm represents 2 digits for the month
    ' *dd represents 2 digits for the day
    ' *HH represents 2 digits for the hour
    ' *MM represents 2 digits for the minute
    ' *SS represents 2 digits for the second
    ' *mmmmmm represents 6 digits for the microseconds
    ' *sUUU represents the UTC offset in minutes (sign + 3 digits)
    '***************************************
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String

        Dim returnValue As String = string.Empty
        Dim retDate As DateTime
        Dim microsec As Long
        Dim tempString As String
        ' The local zone's offset at the given date; it decides the sign and the three offset
        ' digits written at the end.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim utcOffsetAsLong As Long

        Dim sign As String = string.Empty
        utcOffsetAsLong = CType((tickOffset.Ticks / TimeSpan.TicksPerMinute),Long)
        Dim absoluteUtcOffset As String
        
        ' The format has only three digits for the offset, so an offset beyond 999 minutes is not
        ' written; the time is converted to UTC and tagged "+000" instead.
        If (Math.Abs(System.Convert.ToDouble(utcOffsetAsLong)) > 999) Then
            [date] = [date].ToUniversalTime()
            sign = "+"
            absoluteUtcOffset = "000"
        Else
            If (tickOffset.Ticks >= 0) Then
                sign = "+"
                ' A positive offset such as 60 minutes becomes "60", padded to "060"; 330 stays
                ' "330".
                absoluteUtcOffset = (tickOffset.Ticks / TimeSpan.TicksPerMinute).ToString().PadLeft(3, "0"c)
            Else
                sign = "-"

                ' A negative offset such as -300 is turned into "-300", and the leading minus sign
                ' is cut off to give "300"; -60 gives "60", padded to "060".
                absoluteUtcOffset = utcOffsetAsLong.ToString().Substring(1, utcOffsetAsLong.ToString().Length - 1).PadLeft(3, "0"c)
            End If
        End If

        returnValue = [date].Year.ToString().PadLeft(4, "0"c)
        returnValue = returnValue + [date].Month.ToString().PadLeft(2, "0"c)
        returnValue = returnValue + [date].Day.ToString().PadLeft(2, "0"c)
        returnValue = returnValue + [date].Hour.ToString().PadLeft(2, "0"c)
        returnValue = returnValue + [date].Minute.ToString().PadLeft(2, "0"c)
        returnValue = returnValue + [date].Second.ToString().PadLeft(2, "0"c)
        returnValue = returnValue + "."

        ' The same moment truncated to whole seconds; the tick difference is the fraction of a
        ' second.
        retDate = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Multiplying by 1000 and dividing by 10000 ticks per millisecond gives whole
        ' microseconds, for example 1234567 leftover ticks give 123456.
        microsec = ((([date].Ticks - retDate.Ticks) * 1000) \ TimeSpan.TicksPerMillisecond)
        tempString = microsec.ToString()

        If (tempString.Length > 6) Then
            tempString = tempString.Substring(0, 6)
        End If

        ' The microseconds are padded to six digits, for example 42 becomes "000042". With the
        ' sign and offset added, a four-digit year yields the 25 characters that ToDateTime
        ' requires.
        returnValue = returnValue + tempString.PadLeft(6, "0"c)
        returnValue = returnValue + sign + absoluteUtcOffset

        Return returnValue
    End Function

'**************************************
'* Method: ShouldSerializeInstallDate
'**************************************
Private Function ShouldSerializeInstallDate() As Boolean
' Same pattern as ShouldSerializeAccessMask: a null InstallDate shows blank instead of
' DateTime.MinValue.
If (Me.IsInstallDateNull = false) Then
Return True
End If
Return false
End Function

'**************************************
'* Method: ShouldSerializePersistent
'**************************************
Private Function ShouldSerializePersistent() As Boolean
' Same pattern for Persistent, so a null value is not shown as False.
If (Me.IsPersistentNull = false) Then
Return True
End If
Return false
End Function

'**************************************
'* Method: CommitObject
'**************************************
<Browsable(True)> Public Sub CommitObject()
' Only a path-bound object is written back with Put; in embedded mode the call does nothing.
If (isEmbedded = false) Then
PrivateLateBoundObject.Put
End If
End Sub

'**************************************
'* Method: ConstructPath
'**************************************
Private Shared Function ConstructPath(ByVal keyName As String) As String
' keyName must not be Nothing, since Replace is called on it; the resulting path is relative to
' the scope's server.
Dim strPath As String = "root\CimV2:Win32_NetworkConnection"
' keyName is inserted between the double quotes of the Name key with each backslash and quote escaped.
strPath = String.Concat(strPath, String.Concat(".Name=", String.Concat("""", String.Concat(keyName.Replace("\", "\\").Replace("""", "\"""), """"))))
Return strPath
End Function

'**************************************
'* GetInstances() method overload 1
'**************************************
Public Shared Function GetInstances() As NetworkConnectionCollection
' Overloads 1 and 5 enumerate the class's instances directly; every overload that takes a
' condition or property list goes through overload 8's query.
Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
End Function

'**************************************
'* GetInstances() method overload 2
'**************************************
Public Shared Function GetInstances(ByVal condition As String) As NetworkConnectionCollection
Return GetInstances(CType(Nothing, ManagementScope), condition, CType(Nothing, String()))
End Function

'**************************************
'* GetInstances() method overload 3
'**************************************
Public Shared Function GetInstances(ByVal selectedProperties() As String) As NetworkConnectionCollection
Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, String), selectedProperties)
End Function

'**************************************
'* GetInstances() method overload 4
'**************************************
Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As NetworkConnectionCollection
Return GetInstances(CType(Nothing, ManagementScope), condition, selectedProperties)
End Function

'**************************************
'* GetInstances() method overload 5
'**************************************
Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As NetworkConnectionCollection
' The scope is taken from the argument, then from StaticScope, then from a new scope on
' root\CimV2; the chosen scope is not stored back into StaticScope.
If (mgmtScope Is Nothing) Then
If (statMgmtScope Is Nothing) Then
	mgmtScope = New ManagementScope
	mgmtScope.Path.NamespacePath = CreatedWmiNamespace
Else
	mgmtScope = statMgmtScope
End If
End If
Dim mgmtPath As ManagementPath = New ManagementPath
mgmtPath.ClassName = CreatedClassName
mgmtPath.NamespacePath = CreatedWmiNamespace
Dim ClassObj As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
' Default options set EnsureLocatable, so the returned objects carry the information needed to
' address them by path. Options passed by the caller are used exactly as given.
If (enumOptions Is Nothing) Then
enumOptions = New EnumerationOptions
enumOptions.EnsureLocatable = true
End If
' The raw results are wrapped as a whole; each item becomes a NetworkConnection only when
' enumerated or copied.
Return New NetworkConnectionCollection(ClassObj.GetInstances(enumOptions))
End Function

'**************************************
'* GetInstances() method overload 6
'**************************************
Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As NetworkConnectionCollection
Return GetInstances(mgmtScope, condition, CType(Nothing, String()))
End Function

'**************************************
'* GetInstances() method overload 7
'**************************************
Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As NetworkConnectionCollection
Return GetInstances(mgmtScope, CType(Nothing, String), selectedProperties)
End Function

'**************************************
'* GetInstances() method overload 8
'**************************************
Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As NetworkConnectionCollection
If (mgmtScope Is Nothing) Then
If (statMgmtScope Is Nothing) Then
	mgmtScope = New ManagementScope
	mgmtScope.Path.NamespacePath = CreatedWmiNamespace
Else
	mgmtScope = statMgmtScope
End If
End If
' The condition is placed as raw WQL text after WHERE, and a Nothing condition means no WHERE
' clause. A Nothing property list selects all properties.
Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_NetworkConnection", condition, selectedProperties))
' Unlike overload 5, the caller cannot supply options here; EnsureLocatable is always on.
Dim enumOptions As EnumerationOptions = New EnumerationOptions
enumOptions.EnsureLocatable = true
ObjectSearcher.Options = enumOptions
Return New NetworkConnectionCollection(ObjectSearcher.Get)
End Function

'**************************************
'* Method: CreateInstance
'**************************************
<Browsable(True)> Public Shared Function CreateInstance() As NetworkConnection
Dim mgmtScope As ManagementScope = Nothing
If (statMgmtScope Is Nothing) Then
mgmtScope = New ManagementScope
mgmtScope.Path.NamespacePath = CreatedWmiNamespace
Else
mgmtScope = statMgmtScope
End If
Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
Dim ClassObj As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
' CreateInstance returns a ManagementObject, so the non-embedded constructor is chosen; the new
' instance exists only locally until CommitObject calls Put.
Return New NetworkConnection(ClassObj.CreateInstance())
End Function

'**************************************
'* Helper method for deleting an instance
'**************************************
<Browsable(True)> Public Sub Delete()
' Removes the WMI instance that the bound object's path points at.
PrivateLateBoundObject.Delete
End Sub
#End Region

#Region "Collection"
'**************************************
 '* Collection Class
 '**************************************
 Public Class NetworkConnectionCollection
     Implements ICollection

     ''' <summary>
     ''' Holds the raw query results; wrapping into NetworkConnection happens per access in CopyTo
     ''' and the enumerator.
     ''' </summary>
     Private ObjectCollection As ManagementObjectCollection
     Public Sub New(ByVal objCollection As ManagementObjectCollection)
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
             ' The collection itself serves as the lock object.
             Return Me
         End Get
     End Property

     Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
         ' The raw ManagementObjects are copied first, then each slot is overwritten in place with
         ' a wrapper, so the target array must accept both types, such as Object(). With index 2
         ' and three results, slots 2 to 4 are rewritten.
         ObjectCollection.CopyTo(array, index)
         Dim count As Integer
         For count = index To index + ObjectCollection.Count - 1
             array.SetValue(New NetworkConnection(CType(array.GetValue(count),ManagementObject)), count)
         Next count
     End Sub

     Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
         ' The enumerator wraps the underlying ManagementObjectEnumerator rather than copying the
         ' results.
         Return New NetworkConnectionEnumerator(ObjectCollection.GetEnumerator)
     End Function

     Public Class NetworkConnectionEnumerator
         Implements IEnumerator

         Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

         Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
             ObjectEnumerator = objEnum
         End Sub

         Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
             Get
                 ' A new wrapper is created on every read of Current, so two reads return
                 ' different NetworkConnection objects around the same ManagementObject.
                 Return New NetworkConnection(CType(ObjectEnumerator.Current,ManagementObject))
             End Get
         End Property

         Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
             ' MoveNext and Reset forward directly, so the position is the underlying
             ' enumerator's.
             Return ObjectEnumerator.MoveNext
         End Function

         Public Sub Reset() Implements System.Collections.IEnumerator.Reset
             ObjectEnumerator.Reset()
         End Sub
     End Class
 End Class
'**************************************
'* TypeConverter to handle null values for ValueType
'**************************************
Public Class WMIValueTypeConverter
Inherits TypeConverter

''' <summary>
''' Every member except ConvertTo delegates to the standard converter for the property's own type.
''' </summary>
Private baseConverter As TypeConverter

''' <summary>
''' Through TypeDescriptor, the component model passes the property type to this constructor, for
''' example Boolean for Persistent, so the standard converter for that type is looked up once here.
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

Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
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

Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
' When a context is given and the property's ShouldSerialize method reports a null WMI value, an
' empty string is returned instead of the type's default value. Without a context the value is
' always converted normally.
If ((Not(context) Is Nothing)  _
			AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
	Return ""
End If
Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
End Function
End Class

'*********************************************
'* nested class to represent WMI system Properties
'* Makes design time binding scheme much easier
'*********************************************
<TypeConverter(GetType(ExpandableObjectConverter))> Public Class ManagementSystemProperties

''' <summary>
''' The same WMI object the owning wrapper reads through curObj, so these values track it.
''' </summary>
Private PrivateLateBoundObject As ManagementBaseObject

Public Sub New(ByVal ManagedObject As ManagementBaseObject)
MyBase.New
PrivateLateBoundObject = ManagedObject
End Sub

<Browsable(True)> Public ReadOnly Property GENUS() As Integer
Get
	' Each getter reads one WMI system property by its double-underscore name and casts it,
	' returning Nothing for a null string value.
	Return CType(PrivateLateBoundObject("__GENUS"),Integer)
End Get
End Property

<Browsable(True)> Public ReadOnly Property [CLASS]() As String
Get
	Return CType(PrivateLateBoundObject("__CLASS"),String)
End Get
End Property

<Browsable(True)> Public ReadOnly Property SUPERCLASS() As String
Get
	Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
End Get
End Property

<Browsable(True)> Public ReadOnly Property DYNASTY() As String
Get
	Return CType(PrivateLateBoundObject("__DYNASTY"),String)
End Get
End Property

<Browsable(True)> Public ReadOnly Property RELPATH() As String
Get
	Return CType(PrivateLateBoundObject("__RELPATH"),String)
End Get
End Property

<Browsable(True)> Public ReadOnly Property PROPERTY_COUNT() As Integer
Get
	Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
End Get
End Property

<Browsable(True)> Public ReadOnly Property DERIVATION() As String()
Get
	' __DERIVATION is cast to a String array; CheckIfProperClass walks the same property as a
	' plain Array.
	Return CType(PrivateLateBoundObject("__DERIVATION"),String())
End Get
End Property

<Browsable(True)> Public ReadOnly Property SERVER() As String
Get
	Return CType(PrivateLateBoundObject("__SERVER"),String)
End Get
End Property

<Browsable(True)> Public ReadOnly Property [NAMESPACE]() As String
Get
	Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
End Get
End Property

<Browsable(True)> Public ReadOnly Property PATH() As String
Get
	Return CType(PrivateLateBoundObject("__PATH"),String)
End Get
End Property
End Class
#End Region

#Region "Enums"
'**************************************
'* Enum: AccessMaskValues
'**************************************
Public Enum AccessMaskValues
''' <summary>
''' The values are single bits from 1 to 1048576, so a mask read by AccessMask can combine several
''' of them.
''' </summary>
FILE_READ_DATA_file_or_FILE_LIST_DIRECTORY_directory_ = 1
FILE_WRITE_DATA_file_or_FILE_ADD_FILE_directory_ = 2
FILE_APPEND_DATA_file_or_FILE_ADD_SUBDIRECTORY_directory_ = 4
FILE_READ_EA = 8
FILE_WRITE_EA = 16
FILE_EXECUTE_file_or_FILE_TRAVERSE_directory_ = 32
FILE_DELETE_CHILD_directory_ = 64
FILE_READ_ATTRIBUTES = 128
FILE_WRITE_ATTRIBUTES = 256
DELETE = 65536
READ_CONTROL = 131072
WRITE_DAC = 262144
WRITE_OWNER = 524288
SYNCHRONIZE = 1048576
End Enum

#End Region

''' <summary>
''' Class-level constants used to build paths, scopes and the fallback class name; statMgmtScope
''' starts as Nothing, so scope resolution falls through to a new root\CimV2 scope until StaticScope
''' is set.
''' </summary>
Private Shared CreatedWmiNamespace As String = "root\CimV2"
Private Shared CreatedClassName As String = "Win32_NetworkConnection"
Private Shared statMgmtScope As ManagementScope = Nothing
End Class
