' Wraps one instance of the WMI class Win32_LogonSession in root\CimV2 as a typed component, with
' shared helpers to enumerate instances, create new ones and convert dates. Every typed property
' reads from curObj. That is either a bound ManagementObject (built from a path, a key or an
' existing object) or an embedded ManagementBaseObject, and in the embedded case Scope, Path and
' CommitObject do nothing. GetInstances and CreateInstance use the scope passed in, else the
' shared StaticScope, else a new scope on root\CimV2, and hand results out through
' LogonSessionCollection and its enumerator. ToDateTime and ToDmtfDateTime convert between
' DateTime and the 25-character DMTF text form, while WMIValueTypeConverter and the
' ShouldSerialize methods make missing values show blank in a property grid.
Option Strict Off
Option Explicit On

Imports System
Imports System.Management
Imports System.ComponentModel
Imports System.Globalization

Public Class LogonSession
	Inherits System.ComponentModel.Component
	Private PrivateSystemProperties As ManagementSystemProperties 
	''' <summary>
	''' Set only by the path-based and ManagementObject constructors and stays Nothing in embedded
	''' mode, which is why Scope, Path and CommitObject test isEmbedded before touching it.
	''' </summary>
	Private PrivateLateBoundObject As ManagementObject 
	Private AutoCommitProp As Boolean = true
	Private embeddedObj As ManagementBaseObject		
	''' <summary>
	''' The single source every typed property and ManagementClassName read from; it points at
	''' PrivateLateBoundObject or at embeddedObj, depending on which constructor ran.
	''' </summary>
	Private curObj As ManagementBaseObject
	Private isEmbedded As Boolean = False
	Shared CreatedWmiNamespace As String = "root\CimV2"
	Shared CreatedClassName As String = "Win32_LogonSession"
	''' <summary>
	''' Shared by every instance and every caller: GetInstances and CreateInstance fall back to it
	''' when given no scope, but the constructors never consult it.
	''' </summary>
	Shared statMgmtScope As ManagementScope = Nothing
	
	''' <summary>
	''' Passes Nothing for the path, so the class check is skipped and an unbound ManagementObject
	''' is wrapped.
	''' </summary>
	Public Sub New()
		Me.New((Nothing), (Nothing), (Nothing))
	End Sub
	
	''' <summary>
	''' The key is turned into a full object path by ConstructPath, so the path always names
	''' Win32_LogonSession and passes the class-name shortcut in CheckIfProperClass.
	''' </summary>
	Public Sub New(ByVal keyLogonId As String)
		Me.New((Nothing), New ManagementPath(ConstructPath(keyLogonId)), (Nothing))
	End Sub
	
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyLogonId As String)
		Me.New(mgmtScope, New ManagementPath(ConstructPath(keyLogonId)), (Nothing))
	End Sub
	
	Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		Me.New((Nothing), path, getOptions)
	End Sub
	
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
		Me.New(mgmtScope, path, (Nothing))
	End Sub
	
	Public Sub New(ByVal path As ManagementPath)
		Me.New((Nothing), path, (Nothing))
	End Sub
	
	''' <summary>
	''' All path-based constructors funnel here; a Nothing scope is handed straight to
	''' ManagementObject rather than replaced by StaticScope.
	''' </summary>
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		MyBase.New
		' A Nothing path skips validation entirely; otherwise a mismatched class throws
		' ArgumentException before any field is assigned, so no half-built wrapper escapes.
		If ((Not (path) Is Nothing) _
					AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
			Throw New ArgumentException("Class name does not match.")
		End If
		PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		' System properties and the typed properties share the same underlying object, so later
		' changes to its Path are seen by both.
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub
	
	''' <summary>
	''' Wraps an object the caller already holds; the class check reads its __CLASS and, failing
	''' that, its __DERIVATION list.
	''' </summary>
	Public Sub New(ByVal theObject As ManagementObject)
		MyBase.New
		If CheckIfProperClass(theObject) = true Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = new ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	''' <summary>
	''' Because ManagementObject derives from ManagementBaseObject, VB picks the ManagementObject
	''' overload for those arguments; this one receives objects typed only as the base class and
	''' marks the wrapper as embedded.
	''' </summary>
	Public Sub New(ByVal theObject As ManagementBaseObject) 
		MyBase.New()
		If CheckIfProperClass(theObject) = true Then
			embeddedObj = theObject
			PrivateSystemProperties = new ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = true
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	<BrowsableAttribute(true), _
		DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			Return "root\CimV2"
		End Get
	End Property
	
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
		BrowsableAttribute(true)> _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' While a constructor is still running curObj is Nothing, so CheckIfProperClass
			' compares against the fixed name Win32_LogonSession; later it compares against the
			' live object's __CLASS.
			Dim strRet As String = CreatedClassName
			If (Not (curObj) Is Nothing) Then
				If (Not (curObj.ClassPath) Is Nothing) Then
					strRet = CType(curObj("__CLASS"),String)
					' An unbound object can report no class name, and the fixed name is used so
					' comparisons never see Nothing or an empty string.
					If ((strRet Is Nothing) _
								OrElse (strRet = String.Empty)) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property
	
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
		BrowsableAttribute(true)> _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property
	
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
		BrowsableAttribute(false)> _
	Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property
	
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
		BrowsableAttribute(true)> _
	Public Property Scope() As ManagementScope
		Get
			' Embedded objects have no scope of their own, so the getter yields Nothing and the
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
	
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
		BrowsableAttribute(false)> _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
	<BrowsableAttribute(true)> _
	Public Property Path() As ManagementPath
		Get
			If (isEmbedded = false) Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			If (isEmbedded = false) Then
				' Passing Nothing for scope and options means a path whose class name does not
				' match is resolved against the default scope when the derivation check runs.
				If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
					Throw New ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
		BrowsableAttribute(true)> _
	Public Shared Property StaticScope() As ManagementScope
		Get
			' Changing it affects later GetInstances and CreateInstance calls across the whole
			' process, not wrappers that already exist.
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property
	
	<DescriptionAttribute("The AuthenticationPackage is the name of the subsystem used to authenticate the logon session. "), _
		DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
		BrowsableAttribute(true)> _
	Public ReadOnly Property AuthenticationPackage() As String
		Get
			Return CType(curObj("AuthenticationPackage"),String)
		End Get
	End Property
	
	<DescriptionAttribute("The Caption property is a short textual description (one-line string) of the object."), _
		DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
		BrowsableAttribute(true)> _
	Public ReadOnly Property Caption() As String
		Get
			Return CType(curObj("Caption"),String)
		End Get
	End Property
	
	<DescriptionAttribute("The Description property provides a textual description of the object. "), _
		DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
		BrowsableAttribute(true)> _
	Public ReadOnly Property Description() As String
		Get
			Return CType(curObj("Description"),String)
		End Get
	End Property
	
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
		BrowsableAttribute(false)> _
	Public ReadOnly Property IsInstallDateNull() As Boolean
		Get
			' Lets callers tell a missing InstallDate apart from a real value, since InstallDate
			' itself returns DateTime.MinValue for both a missing value and that exact date.
			If (curObj("InstallDate") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<DescriptionAttribute("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed."), _
		DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
		TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
		BrowsableAttribute(true)> _
	Public ReadOnly Property InstallDate() As DateTime
		Get
			If (Not (curObj("InstallDate")) Is Nothing) Then
				' The raw value is DMTF text, so a malformed string surfaces here as
				' ArgumentOutOfRangeException from ToDateTime.
				Return LogonSession.ToDateTime(CType(curObj("InstallDate"),String))
			Else
				Return DateTime.MinValue
			End If
		End Get
	End Property
	
	<DescriptionAttribute("The LogonId is the ID assigned to the logon session. The application that initiated the session should have called AllocateLocallyUniqueId in order to generate this ID. "), _
		DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
		BrowsableAttribute(true)> _
	Public ReadOnly Property LogonId() As String
		Get
			Return CType(curObj("LogonId"),String)
		End Get
	End Property
	
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
		BrowsableAttribute(false)> _
	Public ReadOnly Property IsLogonTypeNull() As Boolean
		Get
			If (curObj("LogonType") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<DescriptionAttribute("The LogonType is a numeric value indicating what type of logon session this is. " & ChrW(10) & "System - Interactive - This logon type is intended for users who will be interactively using the machine, such as a user being logged on by a terminal server, remote shell, or similar process. " & ChrW(10) & "Network - This logon type is intended for high performance servers to authenticate clear text passwords. LogonUser does not cache credentials for this logon type. " & ChrW(10) & "Batch - This logon type is intended for batch servers, where processes may be executing on behalf of a user without their direct intervention; or for higher performance servers that process many clear-text authentication attempts at a time, such as mail or web servers. LogonUser does not cache credentials for this logon type." & ChrW(10) & "Service - Indicates a service-type logon. The account provided must have the service privilege enabled." & ChrW(10) & "Proxy - Proxy logon. This logon type is not supported." & ChrW(10) & "Unlock - This logon type is intended for GINA DLLs logging on users who will be interactively using the machine. This logon type allows a unique audit record to be generated that shows when the workstation was unlocked. " & ChrW(10) & "Network Cleartext - Windows 2000: This logon type preserves the name and password in the authentication packages, allowing the server to make connections to other network servers while impersonating the client. This allows a server to accept clear text credentials from a client, call LogonUser, verify that the user can access the system across the network, and still communicate with other servers. " & ChrW(10) & "New Credentials - Windows 2000: This logon type allows the caller to clone its current token and specify new credentials for outbound connections. The new logon session has the same local identify, but uses different credentials for other network connections. " & ChrW(10) & ""), _
		DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
		TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
		BrowsableAttribute(true)> _
	Public ReadOnly Property LogonType() As LogonTypeValues
		Get
			' A missing value maps to 0, which is INVALID_ENUM_VALUE; use IsLogonTypeNull to
			' distinguish it from a stored 0.
			If (curObj("LogonType") Is Nothing) Then
				Return CType(Convert.ToInt64(0), LogonTypeValues)
			Else
				' The cast does not check membership, so a stored number with no enum member, such
				' as 6, still comes back as that numeric LogonTypeValues value.
				Return CType(Convert.ToInt64(curObj("LogonType")), LogonTypeValues)
			End If
		End Get
	End Property
	
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
		BrowsableAttribute(true), _
		DescriptionAttribute("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.")> _
	Public ReadOnly Property Name() As String
		Get
			Return CType(curObj("Name"),String)
		End Get
	End Property
	
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
		BrowsableAttribute(false)> _
	Public ReadOnly Property IsStartTimeNull() As Boolean
		Get
			If (curObj("StartTime") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<DescriptionAttribute("The StartTime property represents the time at which the session started."), _
		DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
		TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
		BrowsableAttribute(true)> _
	Public ReadOnly Property StartTime() As DateTime
		Get
			If (Not (curObj("StartTime")) Is Nothing) Then
				' Same rules as InstallDate: DMTF text is converted to local wall-clock time, and
				' a missing value gives DateTime.MinValue.
				Return LogonSession.ToDateTime(CType(curObj("StartTime"),String))
			Else
				Return DateTime.MinValue
			End If
		End Get
	End Property
	
	<DescriptionAttribute("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states."), _
		DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
		BrowsableAttribute(true)> _
	Public ReadOnly Property Status() As String
		Get
			Return CType(curObj("Status"),String)
		End Get
	End Property
	
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		' Fast path: a path whose class name matches case-insensitively is accepted without
		' building an object, e.g. Win32_LogonSession.LogonId="999" passes at once.
		If ((Not (path) Is Nothing)  _
					AndAlso (String.Compare(path.ClassName, ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' Otherwise a ManagementObject is built from the path and judged by its own __CLASS
			' and __DERIVATION, so a path naming a subclass is still accepted; reading those
			' properties needs the object to be retrievable.
			Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
		' Case-insensitive, culture-invariant comparison, so win32_logonsession matches as well.
		If ((Not (theObj) Is Nothing)  _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' __DERIVATION lists the object's ancestor classes, so an instance of a class derived
			' from Win32_LogonSession finds the name there and is accepted.
			Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
			If (Not (parentClasses) Is Nothing) Then
				Dim count As Integer = 0
				For count = 0 To (parentClasses.Length - 1) Step 1
					If (String.Compare(CType(parentClasses.GetValue(count),String), ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
				Next
			End If
		End If
		Return false
	End Function
	
	''' <summary>
	''' Expects the DMTF form yyyymmddHHMMSS.mmmmmmsUUU: 14 digits, a separator at index 14, six
	''' microsecond digits, a sign at index 21 and three offset-minute digits, 25 characters in all.
	''' </summary>
	Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
		Dim dmtf As String = dmtfDate
		' Fields written as asterisks keep these defaults from an empty DateTime: year 1, month 1,
		' day 1 and zero time.
		Dim initializer As DateTime = New DateTime
		Dim year As Integer = initializer.Year
		Dim month As Integer = New DateTime().Month
		Dim day As Integer = New DateTime().Day
		Dim hour As Integer = New DateTime().Hour
		Dim minute As Integer = New DateTime().Minute
		Dim second As Integer = New DateTime().Second
		Dim ticks As Long = 0
		Dim tempString As String = String.Empty
		Dim dtRet As DateTime = DateTime.MinValue

		If (dmtf Is Nothing) Then 
			Throw New ArgumentOutOfRangeException()
		End If

		If dmtf.Length = 0 Then
			Throw New ArgumentOutOfRangeException()
		End If
		' The empty-string check above is also covered here; any length other than 25 is rejected
		' before parsing.
		If dmtf.Length <> 25 Then
			Throw New ArgumentOutOfRangeException()
		End If

		Try 
			tempString = dmtf.Substring(0, 4)
			If (String.CompareOrdinal("****", tempString) <> 0) Then
				year = Int32.Parse(tempString)
			End If
			tempString = dmtf.Substring(4, 2)
			If (String.CompareOrdinal("**", tempString) <> 0) Then
				month = Int32.Parse(tempString)
			End If
			tempString = dmtf.Substring(6, 2)
			If (String.CompareOrdinal("**", tempString) <> 0) Then
				day = Int32.Parse(tempString)
			End If
			tempString = dmtf.Substring(8, 2)
			If (String.CompareOrdinal("**", tempString) <> 0) Then
				hour = Int32.Parse(tempString)
			End If
			tempString = dmtf.Substring(10, 2)
			If (String.CompareOrdinal("**", tempString) <> 0) Then
				minute = Int32.Parse(tempString)
			End If
			tempString = dmtf.Substring(12, 2)
			If (String.CompareOrdinal("**", tempString) <> 0) Then
				second = Int32.Parse(tempString)
			End If
			' Index 14 is skipped without being checked; only the six microsecond digits are
			' parsed.
			tempString = dmtf.Substring(15, 6)
			If (String.CompareOrdinal("******", tempString) <> 0) Then
				' TicksPerMillisecond / 1000 is 10 ticks per microsecond, e.g. "000500" gives 5000
				' ticks, half a millisecond.
				ticks = Int64.Parse(tempString) * (TimeSpan.TicksPerMillisecond / 1000)
			End If

			' Int32.Parse accepts a leading minus, so a field like "-1" parses, and this check
			' turns it into the same exception as bad text.
			If (year < 0 OrElse month < 0 OrElse day < 0  OrElse hour < 0 OrElse minute < 0 OrElse minute < 0  OrElse second < 0 OrElse ticks < 0) Then
				Throw New ArgumentOutOfRangeException()
			End If
		Catch e as Exception
			' Any parse failure is rethrown as ArgumentOutOfRangeException without the original
			' exception attached.
			Throw New ArgumentOutOfRangeException()
		Finally
		End Try

		' Built outside the Try, so out-of-range parts such as month 13 or day 32 throw DateTime's
		' own ArgumentOutOfRangeException directly.
		dtRet = New DateTime(year, month, day, hour, minute, second, 0)
		' let .NET handle the ulong migration to DateTime tick format
		dtRet = dtRet.AddTicks(ticks)

		' now we have to process the UTC offset - WMI allows for sub-minute variations
		' so we add in the difference as minutes such that ToUniversalTime will still function

		Dim curTimeZone As System.TimeZone = System.TimeZone.CurrentTimeZone
		' The offset is taken at the parsed moment, so daylight saving time in effect on that date
		' is honoured.
		Dim tsTimeOffset As TimeSpan = curTimeZone.GetUtcOffset(dtRet)
		Dim minOffsetAdjust As Integer = 0
		Dim minOffsetVariance As Long = 0
		' VB's / divides as Double before the result is stored in a Long, e.g. a +5:30 zone gives
		' 19800 seconds / 60 = 330 minutes.
		Dim minOffset As Long = tsTimeOffset.Ticks / TimeSpan.TicksPerSecond / 60 ' convert to minutes
		' Only the three offset digits are tested for "***"; a wildcard offset leaves the time
		' unadjusted.
		tempString = dmtf.Substring(22, 3)
		If (String.CompareOrdinal(tempString, "***") <> 0) Then
			' Reparsed from index 21 so the sign is included, e.g. "-300" becomes -300 and "+060"
			' becomes 60.
			tempString = dmtf.Substring(21, 4)
			Try 
				minOffsetAdjust = Int32.Parse(tempString)
			Catch e as Exception
				Throw New ArgumentOutOfRangeException()
			Finally
			End Try
			' because WMI offset is always a 3 digit number (to accomodate 15 minute TZ variances)
			' it's safe to compare as minutes
			minOffsetVariance = minOffset - minOffsetAdjust
			' Moves the value from the string's offset to the local one, e.g. local offset 60 and
			' string "-300" give 60 - (-300) = 360, so six hours are added.
			dtRet = dtRet.AddMinutes(minOffsetVariance)
		End If

		' The result is local wall-clock time of kind Unspecified.
		Return dtRet
	End Function
	
	''' <summary>
	''' Produces the same 25-character layout ToDateTime reads, so a value can be round-tripped at
	''' microsecond precision.
	''' </summary>
	Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
		Dim utcString As String = string.Empty
		' The input is treated as local time whatever its Kind, and the offset is that zone's
		' offset at that moment.
		Dim tsOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
		Dim minOffset As Long = tsOffset.Ticks / TimeSpan.TicksPerSecond / 60 ' convert tz Offset to minutes
		Dim strOffset As String
		' Offsets beyond three digits cannot fit the field, so the value is converted to UTC and
		' written with "+000".
		If (Math.Abs(minOffset) > 999) Then
			[date] = [date].ToUniversalTime()
			utcString = "+000"
		Else 
			If (tsOffset.Ticks >= 0) Then
				' e.g. 60 minutes gives "60", padded to "+060"; 330 gives "+330"; zero offset
				' gives "+000".
				utcString = String.Concat("+", (tsOffset.Ticks / TimeSpan.TicksPerSecond / 60).ToString().PadLeft(3, "0"))
			Else
				strOffset = minOffset.ToString()
				' e.g. -300 becomes "-300"; Substring(1) drops the minus sign, giving "300", and
				' the result is "-300"; -60 ends as "-060".
				utcString = String.Concat("-", strOffset.Substring(1, strOffset.Length - 1).PadLeft(3, "0"))
			End If				
		End If

		' Year padded to four digits and each later part to two, so the first 14 characters always
		' have fixed width.
		Dim dmtfDateTime As String = [date].Year.ToString().PadLeft(4, "0")
		dmtfDateTime = String.Concat(dmtfDateTime, [date].Month.ToString().PadLeft(2, "0"))
		dmtfDateTime = String.Concat(dmtfDateTime, [date].Day.ToString().PadLeft(2, "0"))
		dmtfDateTime = String.Concat(dmtfDateTime, [date].Hour.ToString().PadLeft(2, "0"))
		dmtfDateTime = String.Concat(dmtfDateTime, [date].Minute.ToString().PadLeft(2, "0"))
		dmtfDateTime = String.Concat(dmtfDateTime, [date].Second.ToString().PadLeft(2, "0"))
		dmtfDateTime = String.Concat(dmtfDateTime, ".")
		' DTM doesn't maintain less than 1 millisecond
		Dim dtTemp As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
		' Leftover ticks times 1000 divided by 10000 gives microseconds, e.g. 1234567 ticks
		' becomes 123456; integer division drops the last sub-microsecond tick.
		Dim microsec As Long = ((([date].Ticks - dtTemp.Ticks) * 1000) \ TimeSpan.TicksPerMillisecond)
		Dim strMicrosec As String = microsec.ToString()
		If (strMicrosec.Length > 6) Then
			strMicrosec = strMicrosec.Substring(0, 6)
		End If
		' e.g. 500 microseconds is written as "000500", keeping the offset at index 21 where
		' ToDateTime expects it.
		dmtfDateTime = String.Concat(dmtfDateTime, strMicrosec.PadLeft(6, "0"))
		dmtfDateTime = String.Concat(dmtfDateTime, utcString)
		Return dmtfDateTime
	End Function
	
	''' <summary>
	''' Found by name by the component model; a false result makes WMIValueTypeConverter.ConvertTo
	''' return an empty string, so a missing InstallDate shows blank instead of DateTime.MinValue.
	''' </summary>
	Private Function ShouldSerializeInstallDate() As Boolean
		If (Me.IsInstallDateNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Same pattern for LogonType, so a missing value shows blank rather than INVALID_ENUM_VALUE.
	''' </summary>
	Private Function ShouldSerializeLogonType() As Boolean
		If (Me.IsLogonTypeNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Same pattern for StartTime, keyed on IsStartTimeNull.
	''' </summary>
	Private Function ShouldSerializeStartTime() As Boolean
		If (Me.IsStartTimeNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	<BrowsableAttribute(true)> _
	Public Sub CommitObject()
		' Put writes the bound object back to WMI; embedded objects have nothing to write to, so
		' the call does nothing for them.
		If (isEmbedded = false) Then
			PrivateLateBoundObject.Put()
		End If
	End Sub
	
	''' <summary>
	''' For a key of 999 this builds root\CimV2:Win32_LogonSession.LogonId="999". Backslashes
	''' and quotes in the key are escaped.
	''' </summary>
	Private Shared Function ConstructPath(ByVal keyLogonId As String) As String
		Dim strPath As String = "root\CimV2:Win32_LogonSession"
		strPath = String.Concat(strPath, String.Concat(".LogonId=", String.Concat("""", String.Concat(keyLogonId.Replace("\", "\\").Replace("""", "\"""), """"))))
		Return strPath
	End Function
	
	Public Shared Overloads Function GetInstances() As LogonSessionCollection
		' The typed Nothing values select the scope-and-EnumerationOptions overload, which
		' enumerates the class directly rather than running a query.
		Return LogonSession.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function
	
	Public Shared Overloads Function GetInstances(ByVal condition As String) As LogonSessionCollection
		' Routes to the three-argument query overload; a Nothing condition or property list means
		' no filter or all properties.
		Return LogonSession.GetInstances((Nothing), condition, (Nothing))
	End Function
	
	Public Shared Overloads Function GetInstances(ByVal selectedProperties As String()) As LogonSessionCollection
		Return LogonSession.GetInstances((Nothing), (Nothing), selectedProperties)
	End Function
	
	Public Shared Overloads Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As LogonSessionCollection
		Return LogonSession.GetInstances((Nothing), condition, selectedProperties)
	End Function
	
	''' <summary>
	''' Class enumeration path: takes caller options as given, but creates default options with
	''' EnsureLocatable set when none are passed.
	''' </summary>
	Public Shared Overloads Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As LogonSessionCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				' No scope anywhere: a new one is pointed at root\CimV2 so the class is looked up
				' in the right namespace.
				mgmtScope = New ManagementScope()
				mgmtScope.Path.NamespacePath = CreatedWmiNamespace
			Else 
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As ManagementPath = New ManagementPath()
		pathObj.ClassName = CreatedClassName
		pathObj.NamespacePath = CreatedWmiNamespace
		' The class path always carries its own namespace, so the class resolves even if the
		' chosen scope names a different one.
		Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, (Nothing))
		If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions()
			' EnsureLocatable asks WMI to return objects that carry their path information, so
			' wrappers from the collection can be used with Path, CommitObject and Delete.
			enumOptions.EnsureLocatable = true
		End If
		Return New LogonSessionCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	Public Shared Overloads Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As LogonSessionCollection
		Return LogonSession.GetInstances(mgmtScope, condition, (Nothing))
	End Function
	
	Public Shared Overloads Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties As String()) As LogonSessionCollection
		Return LogonSession.GetInstances(mgmtScope, (Nothing), selectedProperties)
	End Function
	
	''' <summary>
	''' Query path: the condition is the text after WHERE and selectedProperties limits the columns;
	''' unlike the enumeration overload, it always builds its own options with EnsureLocatable set.
	''' </summary>
	Public Shared Overloads Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As LogonSessionCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope()
				mgmtScope.Path.NamespacePath = CreatedWmiNamespace
			Else 
				mgmtScope = statMgmtScope
			End If
		End If
		' A partial property list yields objects where unselected properties read as Nothing, so
		' typed getters such as LogonType then return their fallback values.
		Dim objectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_LogonSession", condition, selectedProperties))
		Dim enumOptions As EnumerationOptions = New EnumerationOptions()
		enumOptions.EnsureLocatable = true
		objectSearcher.Options = enumOptions
		Return New LogonSessionCollection(objectSearcher.Get())
	End Function
	
	''' <summary>
	''' Same scope fallback as GetInstances, then asks the class for a blank instance.
	''' </summary>
	<BrowsableAttribute(true)> _
	Public Shared Function CreateInstance() As LogonSession
		Dim mgmtScope As ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope()
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else 
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
		' CreateInstance returns a ManagementObject, so the bound, non-embedded constructor runs;
		' the new instance exists in WMI only after CommitObject calls Put.
		Return New LogonSession(tmpMgmtClass.CreateInstance())
	End Function
	
	<BrowsableAttribute(true)> _
	Public Sub Delete()
		' Acts through PrivateLateBoundObject, so it needs a wrapper built from a path, a key or a
		' ManagementObject.
		PrivateLateBoundObject.Delete
	End Sub
	
	''' <summary>
	''' Adapts a ManagementObjectCollection to ICollection, handing out LogonSession wrappers in
	''' place of raw ManagementObject items.
	''' </summary>
	Public Class LogonSessionCollection
		Implements ICollection
		
		Private ObjectCollection As ManagementObjectCollection
		
		Public Sub New(ByVal objCollection As ManagementObjectCollection)
			MyBase.New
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
				' Returns the wrapper itself rather than the inner collection's SyncRoot, while
				' IsSynchronized still reports the inner collection's value.
				Return Me
			End Get
		End Property
		
		''' <summary>
		''' Every copied array slot is replaced with a LogonSession wrapper, so the array's element
		''' type must hold LogonSession, for example Object().
		''' </summary>
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
			' Slots index through index + Count - 1 are first filled with ManagementObject values
			' by the wrapped collection, then each is read back and replaced in place.
			ObjectCollection.CopyTo(array, index)
			Dim cnt As Integer
			For cnt = index To (index + ObjectCollection.Count - 1) Step 1
				array.SetValue(New LogonSession(CType(array.GetValue(cnt),ManagementObject)), cnt)
			Next
		End Sub
		
		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			' Wraps the inner enumerator, so iteration order and Reset behaviour are those of the
			' ManagementObjectCollection.
			Return New LogonSessionEnumerator(ObjectCollection.GetEnumerator())
		End Function
		
		Public Class LogonSessionEnumerator
			Implements IEnumerator
			
			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New
				ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' A new wrapper is made on every read, so reading Current twice gives two
					' distinct LogonSession objects over the same ManagementObject.
					Return New LogonSession(CType(ObjectEnumerator.Current,ManagementObject))
				End Get
			End Property
			
			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				Return ObjectEnumerator.MoveNext()
			End Function
			
			Public Sub Reset() Implements IEnumerator.Reset
				ObjectEnumerator.Reset
			End Sub
		End Class
	End Class
	
	''' <summary>
	''' Backed by Long to match the Convert.ToInt64 in the LogonType getter; numbers with no member,
	''' such as 6, are not listed.
	''' </summary>
	Public Enum LogonTypeValues As Long
		Interactive = 2
		Network = 3
		Batch = 4
		Service = 5
		Unlock = 7
		NetworkCleartext = 8
		NewCredentials = 9
		''' <summary>
		''' Returned by LogonType when the property is missing, so it doubles as the "no value"
		''' marker.
		''' </summary>
		INVALID_ENUM_VALUE = 0
	End Enum
	
	''' <summary>
	''' Delegates every conversion to the standard converter for the property's type, except that
	''' ConvertTo blanks values the property does not want serialised.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		Private baseConverter As TypeConverter
		
		''' <summary>
		''' The component model passes the property's type when it creates a converter named in
		''' TypeConverterAttribute, e.g. DateTime gets the DateTime converter and LogonTypeValues
		''' the enum converter.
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
		
		Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar()  _
						As Attribute) As PropertyDescriptorCollection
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
		
		Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object,  _
						ByVal destinationType As Type) As Object
			If (Not (context) Is Nothing) Then
				' ShouldSerializeValue reaches the matching ShouldSerialize method, so
				' InstallDate, LogonType and StartTime with no stored value display as an empty
				' string for any destination type.
				If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
					Return ""
				End If
			End If
			' Without a context, or when the value should be serialised, conversion is the base
			' converter's unchanged.
			Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	''' <summary>
	''' ExpandableObjectConverter lets a property grid expand this object to show the WMI system
	''' properties as child rows.
	''' </summary>
	<TypeConverterAttribute(GetType(ExpandableObjectConverter))> _
	Public Class ManagementSystemProperties 
		''' <summary>
		''' Each getter reads the named double-underscore system property live from this object on
		''' every call; nothing is cached.
		''' </summary>
		Private PrivateLateBoundObject As ManagementBaseObject 
		
		Public Sub New(ByVal ManagedObject As ManagementBaseObject)
			MyBase.New
			PrivateLateBoundObject = ManagedObject
		End Sub
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property GENUS() As Integer
			Get
				Return CType(PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property [CLASS]() As String
			Get
				Return CType(PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property SUPERCLASS() As String
			Get
				Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property DYNASTY() As String
			Get
				Return CType(PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property RELPATH() As String
			Get
				Return CType(PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property DERIVATION() As String()
			Get
				' Same list that CheckIfProperClass walks to accept instances of derived classes.
				Return CType(PrivateLateBoundObject("__DERIVATION"), String())
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property SERVER() As String
			Get
				Return CType(PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property
		
		<BrowsableAttribute(true)> _
		Public ReadOnly Property PATH() As String
			Get
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
End Class
