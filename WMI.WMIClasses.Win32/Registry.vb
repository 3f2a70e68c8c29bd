' Wraps one WMI Win32_Registry object in the root\CimV2 namespace as a designer-visible component,
' exposing its values as typed properties with one writable size setting. Each constructor either
' binds a live ManagementObject, reached by path, key name or an existing object, or wraps a
' ManagementBaseObject held only in memory; every property then reads through curObj. Writes
' change curObj first and are sent back with Put, either at once under AutoCommit or later through
' CommitObject. The shared GetInstances and CreateInstance pick a scope from the argument, then
' the shared StaticScope, then a new local scope, and return results through a collection whose
' enumerator wraps each item as it is read. Nested helpers convert between DMTF datetime strings
' and DateTime, show null values as blank in property grids, and expose the WMI system properties.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Globalization
Imports System.Management
Imports System.Collections
 
Public Class Registry
	Inherits System.ComponentModel.Component
	
	''' <summary>
	''' View over the double-underscore system properties of whichever object a constructor
	''' received, whether live or embedded.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	''' <summary>
	''' Set only by the constructors that bind a live object and left Nothing for an embedded one,
	''' which is why Scope, Path, the ProposedSize setter and CommitObject test isEmbedded before
	''' using it.
	''' </summary>
	Private PrivateLateBoundObject As System.Management.ManagementObject
	''' <summary>
	''' Defaults to True, so a ProposedSize write or reset is Put at once; a caller that sets it to
	''' False must call CommitObject to send pending changes.
	''' </summary>
	Private AutoCommitProp As Boolean = True
       Private embeddedObj As ManagementBaseObject
       ''' <summary>
       ''' The single object that every property read and write goes through; it refers to either
       ''' PrivateLateBoundObject or embeddedObj, depending on the constructor used.
       ''' </summary>
       Private curObj As ManagementBaseObject
       Private isEmbedded As Boolean = False
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	Private Shared CreatedClassName As String = "Win32_Registry"
       ''' <summary>
       ''' Shared by all instances in the process. GetInstances and CreateInstance fall back to it
       ''' when no scope is passed, and the instance constructors never read it.
       ''' </summary>
       Private Shared statMgmtScope As ManagementScope = Nothing
	
	Public Sub New()
		' With a Nothing path the class check in the main constructor is skipped, so this yields
		' an unbound object until Path is assigned.
		Me.New((Nothing), (Nothing), (Nothing))
	End Sub
	
       Public Sub New(ByVal keyName As String)
           ' ConstructPath yields a path whose class name is Win32_Registry, so the main
           ' constructor's class check succeeds on the name alone, without asking WMI for the
           ' object.
           Me.New(Nothing, New ManagementPath(Registry.ConstructPath(keyName)), Nothing)
       End Sub

       Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyName As String)
           Me.New(mgmtScope, New ManagementPath(Registry.ConstructPath(keyName)), Nothing)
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
	
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		MyBase.New()
           ' curObj is still Nothing here, so ManagementClassName falls back to CreatedClassName
           ' and the path is compared with Win32_Registry. A Nothing path skips the check and no
           ' exception is raised.
           If (Not (path) Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
               Throw New ArgumentException("Class name does not match.")
           End If
           ' The ManagementObject is only bound to the path here; WMI is contacted when a property
           ' is first read or Put is called.
           PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
           PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
           curObj = PrivateLateBoundObject
	End Sub
	
	Public Sub New(ByVal theObject As ManagementObject)
		MyBase.New()
           ' The object passes if its __CLASS or any entry of its __DERIVATION equals the class
           ' name, so instances of classes derived from Win32_Registry are accepted too.
           If CheckIfProperClass(theObject) = True Then
               PrivateLateBoundObject = theObject
               PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
               curObj = PrivateLateBoundObject
           Else
               Throw New ArgumentException("Class name does not match.")
           End If
       End Sub

       ''' <summary>
       ''' A ManagementObject argument binds to the more specific overload above, so this one takes
       ''' only other ManagementBaseObject values. For these, Scope and Path return Nothing and
       ''' writes stay in memory because Put is never called.
       ''' </summary>
       Public Sub New(ByVal theObject As ManagementBaseObject)
           MyBase.New()
           If CheckIfProperClass(theObject) = True Then
               embeddedObj = theObject
               PrivateSystemProperties = New ManagementSystemProperties(theObject)
               curObj = embeddedObj
               isEmbedded = True
           Else
               Throw New ArgumentException("Class name does not match.")
           End If
       End Sub
	
	<BrowsableAttribute(True), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property OriginatingNamespace() As String
		Get
			' Always returns this literal, even when the object was bound through a scope that
			' names another namespace.
			Return "root\CimV2"
		End Get
	End Property
	
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        BrowsableAttribute(True)> _
	Public ReadOnly Property ManagementClassName() As String
		Get
               ' Prefers the live __CLASS of the wrapped object, so a derived-class instance
               ' reports its own class name. It falls back to Win32_Registry when there is no
               ' object, no class path or an empty __CLASS.
               Dim strRet As String = CreatedClassName
               If Not (curObj Is Nothing) Then
                   If Not (curObj.ClassPath Is Nothing) Then
                       strRet = CType(curObj("__CLASS"), String)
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
        BrowsableAttribute(True)> _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
               Return PrivateSystemProperties
		End Get
	End Property
	
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        BrowsableAttribute(False)> _
	Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
               ' Gives direct access to values this class does not expose; changes made through it
               ' are not sent automatically, only by CommitObject.
               Return curObj
		End Get
	End Property
	
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        BrowsableAttribute(True)> _
       Public Property Scope() As ManagementScope
           Get
               ' An embedded object has no scope of its own, so the getter returns Nothing and the
               ' setter does nothing.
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
	
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        BrowsableAttribute(False)> _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = Value
		End Set
	End Property
	
	<BrowsableAttribute(True)> _
	Public Property Path() As ManagementPath
		Get
               If (isEmbedded = False) Then
                   Return PrivateLateBoundObject.Path
               Else
                   Return Nothing
               End If
           End Get
		Set
               ' The new path is checked before the rebind, so a path of another class throws and
               ' the current binding stays. For an embedded object the assignment is ignored with
               ' no error.
               If (isEmbedded = False) Then
                   If CheckIfProperClass(Nothing, Value, Nothing) <> True Then
                       Throw New ArgumentException("Class name does not match.")
                   End If
                   PrivateLateBoundObject.Path = Value
               End If
		End Set
	End Property
	
	<BrowsableAttribute(True), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Shared Property StaticScope() As ManagementScope
		Get
			' Changing this affects later GetInstances and CreateInstance calls from all callers;
			' existing instances keep their own scope.
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = Value
		End Set
	End Property
	
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        Description("The Caption property is a short textual description (one-line string) of the"& _ 
       " object."), _
        BrowsableAttribute(True)> _
	Public ReadOnly Property Caption() As String
		Get
               ' A null WMI value comes back as Nothing, since converting Nothing to String gives
               ' Nothing.
               Return CType(curObj("Caption"), String)
		End Get
	End Property
	
	<BrowsableAttribute(False), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsCurrentSizeNull() As Boolean
		Get
			' CurrentSize reports a null value as 0, so this is the only way to tell a missing
			' value from a real zero; ShouldSerializeCurrentSize also depends on it.
			If (curObj("CurrentSize") Is Nothing) Then
				Return True
               Else
                   Return False
               End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        Description("The CurrentSize property indicates the current physical size of the Win32 r"& _ 
       "egistry." & vbLf & "Example 10."), _
        BrowsableAttribute(True)> _
	Public ReadOnly Property CurrentSize() As UInteger
		Get
			If (curObj("CurrentSize") Is Nothing) Then
				' Null maps to 0; IsCurrentSizeNull tells the two cases apart.
				Return System.Convert.ToUInt32(0)
               Else
                   Return CType(curObj("CurrentSize"), UInteger)
               End If
		End Get
	End Property
	
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        Description("The Description property provides a textual description of the object. "), _
        BrowsableAttribute(True)> _
	Public ReadOnly Property Description() As String
		Get
               Return CType(curObj("Description"), String)
		End Get
	End Property
	
	<BrowsableAttribute(False), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsInstallDateNull() As Boolean
		Get
			If (curObj("InstallDate") Is Nothing) Then
				Return True
               Else
                   Return False
               End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)), _
        Description("The InstallDate property is datetime value indicating when the object was i"& _ 
       "nstalled. A lack of a value does not indicate that the object is not installed."), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        BrowsableAttribute(True)> _
       Public ReadOnly Property InstallDate() As Date
           Get
               If (Not (curObj("InstallDate")) Is Nothing) Then
                   ' WMI holds datetimes as DMTF strings, so ToDateTime parses the string and
                   ' shifts it into local time. A null value gives DateTime.MinValue instead of an
                   ' exception, and IsInstallDateNull tells that case apart.
                   Return ToDateTime(CType(curObj("InstallDate"), String))
               Else
                   Return System.DateTime.MinValue
               End If
           End Get
       End Property

       <BrowsableAttribute(False), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsMaximumSizeNull() As Boolean
		Get
			If (curObj("MaximumSize") Is Nothing) Then
				Return True
               Else
                   Return False
               End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)), _
        Description("The MaximumSize property indicates the maximum size of the Win32 registry. "& _ 
       "If the system is successful in using the ProposedSize member, MaximumSize should "& _ 
       "contain the same value."), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        BrowsableAttribute(True)> _
       Public ReadOnly Property MaximumSize() As UInteger
           Get
               ' Null maps to 0, as with CurrentSize; check IsMaximumSizeNull to tell the cases
               ' apart.
               If (curObj("MaximumSize") Is Nothing) Then
                   Return System.Convert.ToUInt32(0)
               Else
                   Return CType(curObj("MaximumSize"), UInteger)
               End If
           End Get
       End Property

       <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        Description("The Name property indicates the name of the Win32 Registry. Maximum length "& _ 
       "is 256 characters." & vbLf & "Example: Microsoft Windows NT Workstation|C:\WINNT40|\Device\Harddi"& _ 
       "sk0\partition1"), _
        BrowsableAttribute(True)> _
	Public ReadOnly Property Name() As String
		Get
               Return CType(curObj("Name"), String)
		End Get
	End Property
	
	<BrowsableAttribute(False), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsProposedSizeNull() As Boolean
		Get
			If (curObj("ProposedSize") Is Nothing) Then
				Return True
               Else
                   Return False
               End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)), _
        Description("The ProposedSize property indicates the proposed size of the Win32 registry"& _ 
       ". It is the only registry setting that can be modified, and its proposal is attem"& _ 
       "pted the next time the system boots."), _
        DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        BrowsableAttribute(True)> _
	Public Property ProposedSize() As UInteger
		Get
			' Null reads as 0; IsProposedSizeNull tells a missing value from a real zero.
			If (curObj("ProposedSize") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
               Else
                   Return CType(curObj("ProposedSize"), UInteger)
               End If
		End Get
		Set
               ' The value goes into the in-memory object first; Put then sends the whole object
               ' back. For an embedded object, or with AutoCommit off, the change stays local.
               curObj("ProposedSize") = value
               If (isEmbedded = False) AndAlso AutoCommitProp Then
                   PrivateLateBoundObject.Put()
               End If
		End Set
	End Property
	
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
        Description("The Status property is a string indicating the current status of the object"& _ 
       ". Various operational and non-operational statuses can be defined. Operational st"& _ 
       "atuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element "& _ 
       "may be functioning properly but predicting a failure in the near future. An examp"& _ 
       "le is a SMART-enabled hard drive. Non-operational statuses can also be specified."& _ 
       " These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could"& _ 
       " apply during mirror-resilvering of a disk, reload of a user permissions list, or"& _ 
       " other administrative work. Not all such work is on-line, yet the managed element"& _ 
       " is neither ""OK"" nor in one of the other states."), _
        BrowsableAttribute(True)> _
	Public ReadOnly Property Status() As String
		Get
               Return CType(curObj("Status"), String)
		End Get
	End Property
	
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		' Fast path: a path that already names the expected class is accepted without contacting
		' WMI. Otherwise a ManagementObject is built for the path and its __CLASS and __DERIVATION
		' are inspected, which fetches the object. For example, a key-name path naming
		' Win32_Registry returns True at once.
		If (Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
			Return true
		Else
			Return Me.CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
       Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
           ' Class names are compared without regard to case, using the invariant culture so the
           ' result does not depend on the thread's culture.
           If ((Not (theObj) Is Nothing) _
                       AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
               Return True
           End If
           ' __DERIVATION lists the ancestor classes of the object's class, so finding the
           ' expected name anywhere in it accepts a subclass instance.
           Dim parentClassArray As System.Array = CType(theObj("__DERIVATION"), System.Array)
           If Not (parentClassArray Is Nothing) Then
               Dim i As Integer = 0
               For i = 0 To parentClassArray.Length - 1
                   If (String.Compare(CType(parentClassArray.GetValue(i), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                       Return True
                   End If
               Next
           End If
           Return False
       End Function
	
       ''' <summary>
       ''' The component model finds this method by its name. It returns False for a null value, so
       ''' the designer treats the property as unset and WMIValueTypeConverter shows it blank.
       ''' </summary>
       Private Function ShouldSerializeCurrentSize() As Boolean
           If (Me.IsCurrentSizeNull = False) Then
               Return True
           End If
           Return False
       End Function

       ' ToDateTime casting function.
       Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
           ' Each date part starts from the matching part of DateTime.MinValue (year 1, month 1,
           ' day 1, 00:00:00), so a wildcard field keeps that default.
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
           Dim ticks As Long = 0
           Dim tempString As String = dmtfDate
           Dim returnDateTime As DateTime = System.DateTime.MinValue
           Dim tString As String = String.Empty
           If (tempString Is Nothing) Then
               Throw (New ArgumentOutOfRangeException)
           End If
           If (tempString.Length = 0) Then
               Throw (New ArgumentOutOfRangeException)
           End If
           ' A DMTF datetime is exactly 25 characters: yyyymmddHHMMSS, a dot, six microsecond
           ' digits, then a sign and three digits of offset minutes. Any other length is rejected
           ' before parsing.
           If (tempString.Length <> 25) Then
               Throw (New ArgumentOutOfRangeException)
           End If
           Try
               tString = tempString.Substring(0, 4)
               ' A field made only of asterisks is a wildcard; it is skipped and the MinValue
               ' default stays.
               If (Not ("****" = tString)) Then
                   year = Int32.Parse(tString)
               End If
               tString = tempString.Substring(4, 2)
               If (Not ("**" = tString)) Then
                   month = Int32.Parse(tString)
               End If
               tString = tempString.Substring(6, 2)
               If (Not ("**" = tString)) Then
                   day = Int32.Parse(tString)
               End If
               tString = tempString.Substring(8, 2)
               If (Not ("**" = tString)) Then
                   hour = Int32.Parse(tString)
               End If
               tString = tempString.Substring(10, 2)
               If (Not ("**" = tString)) Then
                   minute = Int32.Parse(tString)
               End If
               tString = tempString.Substring(12, 2)
               If (Not ("**" = tString)) Then
                   second = Int32.Parse(tString)
               End If
               tString = tempString.Substring(15, 6)
               If (Not ("******" = tString)) Then
                   ' The six digits are microseconds, and one microsecond is 10 ticks of 100 ns;
                   ' for example "000500" is 500 microseconds, or 5000 ticks.
                   ticks = Int64.Parse(tString) * 10
               End If
               If ((((((((year < 0) _
                               OrElse (month < 0)) _
                               OrElse (day < 0)) _
                               OrElse (hour < 0)) _
                               OrElse (minute < 0)) _
                               OrElse (minute < 0)) _
                               OrElse (second < 0)) _
                               OrElse (ticks < 0)) Then
                   Throw (New ArgumentOutOfRangeException)
               End If
           Catch e As Exception
               Throw (New ArgumentOutOfRangeException)
           End Try
           ' This runs outside the Try, so an impossible combination such as month 13 surfaces as
           ' DateTime's own ArgumentOutOfRangeException.
           returnDateTime = New DateTime(year, month, day, hour, minute, second, 0)
           returnDateTime = returnDateTime.AddTicks(ticks)
           ' The local offset is taken for the parsed moment itself, so the daylight saving rule
           ' in force on that date is used.
           Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(returnDateTime)
           Dim utcOffset As Int32 = 0
           Dim offsetToBeAdjusted As Int64 = 0
           Dim offsetMins As Int64 = tickOffset.Ticks / System.TimeSpan.TicksPerMinute
           ' Three trailing asterisks mean no stated offset, and the time is returned as parsed.
           ' Otherwise the last four characters, sign included, are parsed as signed minutes.
           tString = tempString.Substring((tempString.Length - 3), 3)
           If (tString <> "***") Then
               tString = tempString.Substring((tempString.Length - 4), 4)
               Try
                   utcOffset = Int32.Parse(tString)
               Catch e As Exception
                   Throw (New ArgumentOutOfRangeException)
               End Try
               ' The time moves from the stated offset to the local one. Example: stated +000 with
               ' local +60 gives 60 - 0 = 60 minutes added; stated -300 with local 0 gives 0 -
               ' (-300) = 300 minutes added, so 10:00 becomes 15:00.
               offsetToBeAdjusted = (offsetMins - utcOffset)
               returnDateTime = returnDateTime.AddMinutes(CType(offsetToBeAdjusted, Double))
           End If
           Return returnDateTime
       End Function

       ' ToDmtfDateTime casting function.
       Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
           Dim initializer As DateTime = System.DateTime.MinValue
           Dim utcString As String = String.Empty
           ' The offset used is the current time zone's offset for that date, so daylight saving
           ' at the given moment is applied.
           Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
           Dim offsetMins As Int64 = tickOffset.Ticks / System.TimeSpan.TicksPerMinute
           ' Three offset digits hold at most 999 minutes. A larger offset cannot be written, so
           ' the value is converted to UTC and +000 is written instead.
           If (Math.Abs(offsetMins) > 999) Then
               [date] = [date].ToUniversalTime()
               utcString = "+000"
           Else
               If (tickOffset.Ticks >= 0) Then
                   ' A positive offset is written as three padded digits; for example 60 minutes
                   ' gives "+060".
                   utcString = ("+" + ((tickOffset.Ticks / System.TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c)))
               Else
                   ' For a negative offset the minus sign is cut from the number's text, the
                   ' digits are padded, and the sign is added back: -60 gives "60", then "060",
                   ' then "-060".
                   Dim strTemp As String = offsetMins.ToString
                   utcString = ("-" + strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c))
               End If
           End If
           Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, "0"c)
           dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, "0"c))
           dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, "0"c))
           dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, "0"c))
           dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, "0"c))
           dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, "0"c))
           dmtfDateTime = (dmtfDateTime + ".")
           initializer = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
           ' Ticks past the whole second times 1000, divided by 10,000 ticks per millisecond,
           ' equals ticks divided by 10, which is microseconds. For example 5000 ticks gives 500,
           ' written as "000500"; any part below a microsecond is dropped by the integer division.
           Dim microsec As Int64 = ((([date].Ticks - initializer.Ticks) _
                           * 1000) _
                           \ System.TimeSpan.TicksPerMillisecond)
           Dim strMicrosec As String = microsec.ToString
           If (strMicrosec.Length > 6) Then
               strMicrosec = strMicrosec.Substring(0, 6)
           End If
           ' 14 date digits, the dot, six microsecond digits and a four-character offset make 25
           ' characters, the length ToDateTime requires.
           dmtfDateTime = (dmtfDateTime _
                       + (strMicrosec.PadLeft(6, "0"c) + utcString))
           Return dmtfDateTime
       End Function

       ''' <summary>
       ''' Found by name through the component model; a null InstallDate is treated as unset and
       ''' shown blank instead of as DateTime.MinValue.
       ''' </summary>
       Private Function ShouldSerializeInstallDate() As Boolean
           If (Me.IsInstallDateNull = False) Then
               Return True
           End If
           Return False
       End Function

       Private Function ShouldSerializeMaximumSize() As Boolean
           If (Me.IsMaximumSizeNull = False) Then
               Return True
           End If
           Return False
       End Function

       ''' <summary>
       ''' Returns False for a null ProposedSize, so the grid shows blank instead of 0 and offers a
       ''' reset only when a value is present.
       ''' </summary>
       Private Function ShouldSerializeProposedSize() As Boolean
           If (Me.IsProposedSizeNull = False) Then
               Return True
           End If
           Return False
       End Function

       ''' <summary>
       ''' Found by name through the component model, for example when a property grid resets the
       ''' value. It writes null back and follows the same commit rule as the ProposedSize setter.
       ''' </summary>
       Private Sub ResetProposedSize()
           curObj("ProposedSize") = Nothing
           If (isEmbedded = False) AndAlso AutoCommitProp Then
               PrivateLateBoundObject.Put()
           End If
       End Sub

       <BrowsableAttribute(True)> _
	Public Sub CommitObject()
           If (isEmbedded = False) Then
               PrivateLateBoundObject.Put()
           End If
       End Sub
	
	Private Shared Function ConstructPath(ByVal keyName as string) as string
		Dim strPath as string = "root\CimV2:Win32_Registry"
           ' The key name is wrapped in double quotes as the Name key value, with backslashes and
           ' quotes escaped. For a key X the path is root\CimV2:Win32_Registry.Name="X".
           strPath = String.Concat(strPath, ".Name=", """" + keyName.Replace("\", "\\").Replace("""", "\""") + """")
		Return strPath
	End Function
	
	Public Shared Function GetInstances() As RegistryCollection
		' The typed Nothing values select the overload that takes EnumerationOptions and not the
		' one that takes a condition string.
		Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String) As RegistryCollection
		' A Nothing scope is resolved further on, from StaticScope or a new root\CimV2 scope.
		Return GetInstances(Nothing, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal selectedProperties() As String) As RegistryCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As RegistryCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As RegistryCollection
		' Scope order: the argument, then the shared StaticScope, then a new scope on root\CimV2.
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
                   mgmtScope = New ManagementScope()
                   mgmtScope.Path.NamespacePath = "root\CimV2"
               Else
                   mgmtScope = statMgmtScope
               End If
           End If
           Dim pathObj As New ManagementPath()
           pathObj.ClassName = "Win32_Registry"
           pathObj.NamespacePath = "root\CimV2"
           ' Enumerating the class instances applies no filter, so every Win32_Registry instance
           ' in the scope is returned.
           Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
           If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions()
			' Default options are built only when the caller passes none; caller options are used
			' exactly as given, EnsureLocatable included. EnsureLocatable makes each returned
			' object carry its path, so it can later be Put or deleted.
			enumOptions.EnsureLocatable = true
		End If
		Return New RegistryCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As RegistryCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As RegistryCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As RegistryCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
                   mgmtScope = New ManagementScope()
                   mgmtScope.Path.NamespacePath = "root\CimV2"
               Else
                   mgmtScope = statMgmtScope
               End If
		End If
		' SelectQuery turns condition into the WHERE clause and selectedProperties into the
		' selected columns; Nothing for both selects all properties of all instances.
		Dim objectSearcher as New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_Registry", condition, selectedProperties))
		' Unlike the ManagementClass overload, this one always uses fresh options with
		' EnsureLocatable set, and the caller cannot pass options.
		Dim enumOptions as EnumerationOptions = New EnumerationOptions()
		enumOptions.EnsureLocatable = true
		objectSearcher.Options = enumOptions
		Return New RegistryCollection(objectSearcher.Get())
	End Function
	
	<BrowsableAttribute(True)> _
	Public Shared Function CreateInstance() As Registry
		Dim mgmtScope As ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope()
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
		Return New Registry(tmpMgmtClass.CreateInstance())
	End Function
	
	<BrowsableAttribute(True)> _
	Public Sub Delete()
           ' Deletes the WMI instance at the bound path on the server; the wrapper and its
           ' in-memory values remain.
           PrivateLateBoundObject.Delete()
	End Sub
	
       ''' <summary>
       ''' Holds the raw query result and turns items into Registry wrappers only when they are
       ''' copied out or enumerated, so each read creates a new wrapper.
       ''' </summary>
       Public Class RegistryCollection
           Implements ICollection

           Private ObjectCollection As System.Management.ManagementObjectCollection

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
                   ' Returns the wrapper itself and not the inner collection's sync root, so
                   ' locking on it does not lock the underlying collection.
                   Return Me
               End Get
           End Property

           ''' <summary>
           ''' The array first receives the raw ManagementObjects, then the copied elements are replaced
           ''' with Registry wrappers. It must therefore accept both types, for example an Object
           ''' array.
           ''' </summary>
           Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
               ObjectCollection.CopyTo(array, index)
               Dim i As Integer = index
               ' The loop covers exactly the Count elements the inner CopyTo wrote, starting at
               ' index, and replaces each raw object in place with its wrapper.
               Do Until (i = index + ObjectCollection.Count)
                   array.SetValue(New Registry(CType(array.GetValue(i), ManagementObject)), i)
                   i = (i + 1)
               Loop
           End Sub

           Public Function GetEnumerator() As IEnumerator Implements ICollection.GetEnumerator
               Return New RegistryEnumerator(ObjectCollection.GetEnumerator)
           End Function

           Public Class RegistryEnumerator
               Implements IEnumerator

               Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

               Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                   ObjectEnumerator = objEnum
               End Sub

               Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                   Get
                       ' A new wrapper is built on each read, so reading Current twice at one
                       ' position gives two separate Registry objects over the same
                       ' ManagementObject.
                       Return New Registry(CType(ObjectEnumerator.Current, ManagementObject))
                   End Get
               End Property

               Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                   Return ObjectEnumerator.MoveNext
               End Function

               Public Sub Reset() Implements IEnumerator.Reset
                   ObjectEnumerator.Reset()
               End Sub
           End Class
       End Class

       ''' <summary>
       ''' Passes every call to the default converter of the property's type, except ConvertTo,
       ''' which returns an empty string when the property should not be serialized. Null WMI values
       ''' therefore show blank instead of 0 or DateTime.MinValue.
       ''' </summary>
       Public Class WMIValueTypeConverter
           Inherits TypeConverter
           Private baseConverter As TypeConverter
           Public Sub New(ByVal baseType As Type)
               ' When a TypeConverterAttribute names a converter with a constructor that takes a
               ' Type, the component model passes the property's type to it; the default converter
               ' for that type is stored here.
               baseConverter = TypeDescriptor.GetConverter(baseType)
           End Sub

           Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As Type) As Boolean
               Return baseConverter.CanConvertFrom(context, srcType)
           End Function

           Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
               Return baseConverter.CanConvertTo(context, destinationType)
           End Function

           Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
               Return baseConverter.ConvertFrom(context, culture, value)
           End Function

           Public Overloads Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
               Return baseConverter.CreateInstance(context, dictionary)
           End Function

           Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
               Return baseConverter.GetCreateInstanceSupported(context)
           End Function

           Public Overloads Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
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

           Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
               If (Not (context) Is Nothing) Then
                   ' Example: with CurrentSize null in WMI, ShouldSerializeCurrentSize returns
                   ' False, so "" is returned instead of "0". Without a context, the base
                   ' conversion always runs.
                   If (Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance))) Then
                       Return ""
                   End If
               End If
               Return baseConverter.ConvertTo(context, culture, value, destinationType)
           End Function
       End Class

       <TypeConverterAttribute(GetType(ExpandableObjectConverter))> _
       Public Class ManagementSystemProperties
           Private PrivateLateBoundObject As System.Management.ManagementBaseObject

           Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
               PrivateLateBoundObject = ManagedObject
           End Sub

           <BrowsableAttribute(True)> _
           Public ReadOnly Property GENUS() As Integer
               Get
                   Return CType(PrivateLateBoundObject("__GENUS"), Integer)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property [CLASS]() As String
               Get
                   Return CType(PrivateLateBoundObject("__CLASS"), String)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property SUPERCLASS() As String
               Get
                   Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property DYNASTY() As String
               Get
                   Return CType(PrivateLateBoundObject("__DYNASTY"), String)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property RELPATH() As String
               Get
                   Return CType(PrivateLateBoundObject("__RELPATH"), String)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property PROPERTY_COUNT() As Integer
               Get
                   Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property DERIVATION() As String()
               Get
                   ' The same ancestor-class list that CheckIfProperClass scans when it accepts
                   ' derived classes.
                   Return CType(PrivateLateBoundObject("__DERIVATION"), String())
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property SERVER() As String
               Get
                   Return CType(PrivateLateBoundObject("__SERVER"), String)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property [NAMESPACE]() As String
               Get
                   Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
               End Get
           End Property

           <BrowsableAttribute(True)> _
           Public ReadOnly Property PATH() As String
               Get
                   ' Holds the full path with server and namespace, while RELPATH holds only the
                   ' class and key part.
                   Return CType(PrivateLateBoundObject("__PATH"), String)
               End Get
           End Property
       End Class
   End Class
