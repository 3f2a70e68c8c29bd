' Wraps one instance of the WMI class Win32_COMApplication in root\CimV2 as a designer-visible
' component whose typed read-only properties all read from curObj. Instances come from the
' constructors, which check the object's class or its derivation chain; from CreateInstance; or
' from the GetInstances overloads, whose results COMApplicationCollection wraps one object at a
' time as they are read. The shared StaticScope is the fallback scope for GetInstances and
' CreateInstance when no scope is passed. Objects built from a plain ManagementBaseObject are
' embedded: they have no path or scope, and Scope, Path and CommitObject do nothing for them.
' ToDateTime and ToDmtfDateTime convert between 25-character DMTF datetime strings and DateTime
' using the local time zone offset.
Option Strict Off
Option Explicit On

Imports System
Imports System.Management
Imports System.ComponentModel
Imports System.Collections

Public Class COMApplication
	Inherits System.ComponentModel.Component
	
	''' <summary>
	''' Typed view of the WMI system properties of whichever object this instance wraps; every
	''' constructor sets it.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	''' <summary>
	''' The bound WMI object for non-embedded instances; it stays Nothing when the instance is built
	''' from a ManagementBaseObject.
	''' </summary>
	Private PrivateLateBoundObject As System.Management.ManagementObject
	Private AutoCommitProp As Boolean = True
	''' <summary>
	''' Set only by the ManagementBaseObject constructor.
	''' </summary>
	Private embeddedObj As System.Management.ManagementBaseObject
	''' <summary>
	''' The object every property getter reads from; it refers to either PrivateLateBoundObject or
	''' embeddedObj, depending on which constructor ran.
	''' </summary>
	Private curObj As System.Management.ManagementBaseObject
	''' <summary>
	''' When True, Scope and Path return Nothing, their setters are ignored and CommitObject skips
	''' Put.
	''' </summary>
	Private isEmbedded As Boolean = False

	''' <summary>
	''' CreatedWmiNamespace is used by CreateInstance. CreatedClassName is the fallback in
	''' ManagementClassName and the class path in CreateInstance.
	''' </summary>
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	Private Shared CreatedClassName As String = "Win32_COMApplication"

	''' <summary>
	''' Shared by every instance and by the shared factory methods; assigned only through
	''' StaticScope.
	''' </summary>
	Private Shared statMgmtScope As System.Management.ManagementScope =  Nothing

	''' <summary>
	''' The path is Nothing, so the class check is skipped and the result wraps a ManagementObject
	''' with no path.
	''' </summary>
	Public Sub New()
		Me.New(Nothing, Nothing, Nothing)
	End Sub
		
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
	''' With a non-null path, the class is checked before binding. curObj is still Nothing at that
	''' point, so ManagementClassName yields CreatedClassName for the comparison.
	''' </summary>
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		MyBase.New()

		If (Not (path Is Nothing)) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
			Throw New System.ArgumentException("Class name does not match.")
		End If

		Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)

		Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)

		Me.curObj = Me.PrivateLateBoundObject
	End Sub

	''' <summary>
	''' Accepts the object if its __CLASS, or any entry of its __DERIVATION array, equals
	''' Win32_COMApplication, ignoring case. Otherwise it throws ArgumentException.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementObject)
		MyBase.New()

		If CheckIfProperClass(theObject) = True Then
			Me.PrivateLateBoundObject = theObject

			Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)

			Me.curObj = Me.PrivateLateBoundObject
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub

	''' <summary>
	''' Embedded mode: the object is read through curObj, but it has no path or scope of its own. A
	''' ManagementObject argument binds to the more specific overload above instead.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
		MyBase.New()

		If CheckIfProperClass(theObject) = True Then
			Me.embeddedObj = theObject

			Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)

			Me.curObj = Me.embeddedObj

			Me.isEmbedded = True
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub

	''' <summary>
	''' Returns the same literal as CreatedWmiNamespace.
	''' </summary>
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property OriginatingNamespace() As String
		Get
			Return "root\CimV2"
		End Get
	End Property

	''' <summary>
	''' Reads __CLASS from the current object when it has a class path. It falls back to
	''' CreatedClassName when curObj or its ClassPath is Nothing, or when __CLASS is empty, so a
	''' subclass instance reports its own class name here.
	''' </summary>
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property ManagementClassName() As String
		Get
			Dim strRet As String = CreatedClassName
			If Not (curObj Is Nothing) Then
				If Not (curObj.ClassPath Is Nothing) Then
					strRet = CStr(curObj("__CLASS"))
					If (strRet Is Nothing) OrElse (strRet = String.Empty) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property

	''' <summary>
	''' Returns the embedded object in embedded mode, otherwise the bound ManagementObject.
	''' </summary>
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
		Get
			Return Me.curObj
		End Get
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property Scope() As System.Management.ManagementScope
		Get
			If Me.isEmbedded = False Then
				Return Me.PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set(Value As System.Management.ManagementScope)
			If Me.isEmbedded = False Then
				Me.PrivateLateBoundObject.Scope = Value
			End If
		End Set
	End Property

	''' <summary>
	''' AutoCommitProp is read and written only here.
	''' </summary>
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property AutoCommit() As Boolean
		Get
			Return Me.AutoCommitProp
		End Get
		Set(Value As Boolean)
			Me.AutoCommitProp = value
		End Set
	End Property

	''' <summary>
	''' The setter checks the new path against ManagementClassName. curObj is set by then, so that
	''' name is the current object's __CLASS and not necessarily Win32_COMApplication.
	''' </summary>
	<Browsable(True)> Public Property Path() As System.Management.ManagementPath
		Get
			If Me.isEmbedded = False Then
				Return Me.PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set(Value As System.Management.ManagementPath)
			If Me.isEmbedded = False Then
				If CheckIfProperClass(Nothing, Value, Nothing) <> True Then
					Throw New System.ArgumentException("Class name does not match.")
				End If
				Me.PrivateLateBoundObject.Path = Value
			End If
		End Set
	End Property

	''' <summary>
	''' Changing this affects every later GetInstances and CreateInstance call that passes no scope,
	''' across all instances.
	''' </summary>
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Shared Property StaticScope() As System.Management.ManagementScope
		Get
			Return statMgmtScope
		End Get
		Set(ByVal Value As System.Management.ManagementScope)
			statMgmtScope = Value
		End Set
	End Property
	
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), System.ComponentModel.Description("The Caption property is a short textual description (one-line string) of the object.")> Public ReadOnly Property Caption() As String
		Get
			Return CStr(curObj("Caption"))
		End Get
	End Property
	
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), System.ComponentModel.Description("The Description property provides a textual description of the object. ")> Public ReadOnly Property Description() As String
		Get
			Return CStr(curObj("Description"))
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsInstallDateNull() As Boolean
		Get
			' A WMI null for InstallDate reads as Nothing here; ShouldSerializeInstallDate depends
			' on this test.
			If curObj("InstallDate") Is Nothing Then Return True Else Return False
		End Get
	End Property

	''' <summary>
	''' A null value returns DateTime.MinValue instead of throwing. A malformed string makes
	''' ToDateTime throw ArgumentOutOfRangeException.
	''' </summary>
	<TypeConverter(GetType(COMApplication.WMIValueTypeConverter)), Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), System.ComponentModel.Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.")> Public ReadOnly Property InstallDate() As System.DateTime
		Get
			If not curObj("InstallDate") Is Nothing Then
				Return COMApplication.ToDateTime(CType(curObj("InstallDate"), String))
			Else
				Return System.DateTime.MinValue
			End If
		End Get
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), System.ComponentModel.Description("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.")> Public ReadOnly Property Name() As String
		Get
			Return CStr(curObj("Name"))
		End Get
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), System.ComponentModel.Description("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states.")> Public ReadOnly Property Status() As String
		Get
			Return CStr(curObj("Status"))
		End Get
	End Property


	''' <summary>
	''' Fast path: if the path's class name already matches, no WMI object is fetched. Otherwise it
	''' builds a ManagementObject from the scope, path and options and checks that object's class
	''' and derivation.
	''' </summary>
	Private Function CheckIfProperClass(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, OptionsParam As System.Management.ObjectGetOptions) As Boolean
		If (Not (path Is Nothing)) AndAlso (System.String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) =  0) Then
			Return True
		Else
			Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function

	Private Function CheckIfProperClass(theObj As ManagementBaseObject) As Boolean
		' The __CLASS comparison is case-insensitive and culture-invariant, so
		' "win32_comapplication" also matches.
		If (Not (theObj Is Nothing)) AndAlso (System.String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) =  0) Then
			Return True
		Else
			' __DERIVATION lists ancestor class names, so an instance of a subclass passes once
			' the loop finds Win32_COMApplication among them.
			Dim parentClasses As Array = CType(theObj("__DERIVATION"), Array)
			If Not (parentClasses Is Nothing) Then
				Dim count As Integer = 0
				While count < parentClasses.Length
					If System.String.Compare(CType(parentClasses.GetValue(count), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) =  0 Then
						Return True
					End If
					count = count + 1
				End While
			End If

			Return False
		End If
	End Function
	
	''' <summary>
	''' Expects the DMTF layout yyyymmddHHMMSS.mmmmmmsUUU, where s is + or - and UUU is the offset
	''' in minutes. A field written entirely as asterisks keeps the DateTime.MinValue component:
	''' year 1, month 1, day 1 or zero time.
	''' </summary>
	Public  Shared Function ToDateTime(dmtfDate As String) As System.DateTime
		Dim initializer As System.DateTime = System.DateTime.MinValue
	
		Dim Year_ As Int32 = initializer.Year
		Dim Month_ As Int32 = initializer.Month
		Dim Day_ As Int32 = initializer.Day
		Dim Hour_ As Int32 = initializer.Hour
		Dim Minute_ As Int32 = initializer.Minute
		Dim Second_ As Int32 = initializer.Second
		Dim Microsecond_ As Int64 = 0
		Dim TempString As String = String.Empty

		If System.Object.ReferenceEquals(dmtfDate, Nothing) Then
			Throw New System.ArgumentOutOfRangeException()
		End If
		
		If dmtfDate.Length = 0 Then
			Throw New System.ArgumentOutOfRangeException()
		End If
		
		' Null, empty and wrong-length input all throw the same ArgumentOutOfRangeException. Only
		' exactly 25 characters proceed.
		If dmtfDate.Length <> 25 Then
			Throw New System.ArgumentOutOfRangeException()
		End If
	
		Try
			TempString = dmtfDate.Substring(0, 4)
	
			If "****" <> TempString Then
				Year_ = Int32.Parse(TempString)
			End If
	
			TempString = dmtfDate.Substring(4, 2)
	
			If "**" <> TempString Then
				Month_ = Int32.Parse(TempString)
			End If
	
			TempString = dmtfDate.Substring(6, 2)
	
			If "**" <> TempString Then
				Day_ = Int32.Parse(TempString)
			End If
	
			TempString = dmtfDate.Substring(8, 2)
	
			If "**" <> TempString Then
				Hour_ = Int32.Parse(TempString)
			End If
	
			TempString = dmtfDate.Substring(10, 2)
	
			If "**" <> TempString Then
				Minute_ = Int32.Parse(TempString)
			End If
	
			TempString = dmtfDate.Substring(12, 2)
	
			If "**" <> TempString Then
				Second_ = Int32.Parse(TempString)
			End If
	
			' Offset 15 skips the '.' at index 14. The six digits are microseconds.
			TempString = dmtfDate.Substring(15, 6)
	
			If "******" <> TempString Then
				' Microseconds times 10 gives ticks of 100 ns, so "000250" becomes 2500 ticks,
				' which is 250 µs.
				Microsecond_ = CLng(Int64.Parse(TempString) * 10.0)
			End If
	
			' Int32.Parse accepts a leading sign, so a field such as "-1" parses successfully and
			' is rejected only by this check.
			If Year_ < 0 OrElse Month_ < 0 OrElse Day_ < 0 OrElse Hour_ < 0 OrElse Minute_ < 0 OrElse _
				Minute_ < 0 OrElse Second_ < 0 OrElse Microsecond_ < 0 Then
					Throw New System.ArgumentOutOfRangeException()
			End If
		Catch e As Exception
			' Parse failures and the range check above both surface to callers as
			' ArgumentOutOfRangeException.
			Throw New System.ArgumentOutOfRangeException()
		End Try
	
		' Out-of-range components such as month 13 make this DateTime constructor throw
		' ArgumentOutOfRangeException outside the Try, so callers see the same exception type
		' either way.
		Dim dtmDate As System.DateTime = New System.DateTime(Year_, Month_, Day_, Hour_, Minute_, Second_, 0)
	
		dtmDate = dtmDate.AddTicks(Microsecond_)
	
		' The local offset is taken for the parsed date itself, so daylight saving on that date is
		' applied.
		Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dtmDate)
	
		Dim UTCOffset As Int32 = 0
		Dim OffsetToBeAdjusted As Int64 = 0
		Dim OffsetMins As Int64 = CType(tickOffset.Ticks / System.TimeSpan.TicksPerMinute, Int64)
			
		' The sign is at index 21 and the digits at 22 to 24. With "***" the time is returned
		' unadjusted.
		TempString = dmtfDate.Substring(22, 3)
	
		If "***" <> TempString Then
			TempString = dmtfDate.Substring(21, 4)
			Try
				UTCOffset = Int32.Parse(TempString)
			Catch e As Exception
				Throw New System.ArgumentOutOfRangeException()
			End Try
			' Converts the string's time into local time. For example, a +060 suffix on a machine
			' at UTC+0 gives 0 - 60 = -60, so 10:30 in the string becomes 09:30.
			OffsetToBeAdjusted = OffsetMins - UTCOffset
			dtmDate = dtmDate.AddMinutes(OffsetToBeAdjusted)
		End If
	
		Return dtmDate
	End Function
	
	''' <summary>
	''' Builds the 25-character DMTF form of the date, using the local offset that applies on that
	''' date.
	''' </summary>
	Public  Shared Function ToDmtfDateTime([date] As System.DateTime) As String
		Dim dmtfDateTime As String = String.Empty
	
		Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
		Dim OffsetMins As Int64 = CType(tickOffset.Ticks / System.TimeSpan.TicksPerMinute, Int64)
		Dim utcString As String
	
		' The offset field holds only three digits. A larger offset is written by converting the
		' date to UTC and emitting +000.
		If Math.Abs(OffsetMins) > 999 Then
			[date] = [date].ToUniversalTime()
			utcString = "+000"
		Else
			If tickOffset.Ticks >= 0 Then
				' At UTC+5:30 the offset is 330 minutes, giving "+330". At UTC+1 it gives "+060".
				utcString = "+" + ((tickOffset.Ticks / System.TimeSpan.TicksPerMinute).ToString()).PadLeft(3, "0"C)
			Else
				Dim strTemp As String = OffsetMins.ToString()
				' Strips the minus from the minute count and pads it, so -60 becomes "-060" and
				' -300 becomes "-300".
				utcString = "-" + strTemp.Substring(1, strTemp.Length - 1).PadLeft(3, "0"C)
			End If
		End If
	
		dmtfDateTime = [date].Year.ToString().PadLeft(4, "0"C)
	
		dmtfDateTime += [date].Month.ToString().PadLeft(2, "0"C)
	
		dmtfDateTime += [date].Day.ToString().PadLeft(2, "0"C)
	
		dmtfDateTime += [date].Hour.ToString().PadLeft(2, "0"C)
	
		dmtfDateTime += [date].Minute.ToString().PadLeft(2, "0"C)
	
		dmtfDateTime += [date].Second.ToString().PadLeft(2, "0"C)
	
		dmtfDateTime += "."

		Dim initializer As System.DateTime = new System.DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
	
		' The sub-second ticks, times 1000 and integer-divided by 10000, give microseconds. For
		' example, 2500 ticks becomes 2500000 \ 10000 = 250, written as "000250".
		Dim microsec As Int64 = (([date].Ticks - initializer.Ticks) * 1000L \ System.TimeSpan.TicksPerMillisecond)
	
		Dim strMicrosec As String = microsec.ToString()
	
		If strMicrosec.Length > 6 Then
			strMicrosec = strMicrosec.Substring(0, 6)
		End If
	
		dmtfDateTime += strMicrosec.PadLeft(6, "0"C)
	
		dmtfDateTime += utcString

		Return dmtfDateTime
	End Function
	
	''' <summary>
	''' The component model finds this method by its ShouldSerialize name pattern. Through
	''' WMIValueTypeConverter, a null InstallDate then displays as an empty string instead of
	''' DateTime.MinValue.
	''' </summary>
	Private Function ShouldSerializeInstallDate() As Boolean
		If False = Me.IsInstallDateNull Then
			Return True
		End If
		Return False
	End Function

	<Browsable(True)> Public Sub CommitObject()
		' Put writes the bound object's current values back to WMI. Embedded objects have nothing
		' to write to, so nothing happens for them.
		If (me.isEmbedded = False) Then
			Me.PrivateLateBoundObject.Put()
		End If
	End Sub

	' Different overloads of GetInstances() help in enumerating instances of the WMI class.
	Private Shared Function ConstructPath() As String
		Return "root\CimV2:" + "Win32_COMApplication"
	End Function

	''' <summary>
	''' The typed Nothing arguments pick the scope-and-options overload. A bare Nothing could also
	''' match the overloads taking a condition string or a property array.
	''' </summary>
	Public Shared Function GetInstances() As COMApplicationCollection
		Return COMApplication.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
	End Function

	Public Shared Function GetInstances(condition As String) As COMApplicationCollection 
		Return COMApplication.GetInstances(Nothing, condition, Nothing)
	End Function

	Public Shared Function GetInstances(selectedProperties As String()) As COMApplicationCollection 
		Return COMApplication.GetInstances(Nothing, Nothing, selectedProperties)
	End Function

	Public Shared Function GetInstances(condition As String, selectedProperties As String()) As COMApplicationCollection 
		Return COMApplication.GetInstances(Nothing, condition, selectedProperties)
	End Function

	''' <summary>
	''' The scope is resolved in order: the argument, then StaticScope, then a new scope on
	''' root\CimV2. This overload enumerates every instance of the class with no filter.
	''' </summary>
	Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, enumOptions As System.Management.EnumerationOptions) As COMApplicationCollection 
		If mgmtScope Is Nothing Then
			If statMgmtScope Is Nothing Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As New System.Management.ManagementPath
		pathObj.ClassName = "Win32_COMApplication"
		pathObj.NamespacePath = "root\CimV2"
		Dim clsObject As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
		If enumOptions Is Nothing Then
			enumOptions = New System.Management.EnumerationOptions
			' EnsureLocatable applies only when the caller passes no options. Caller-supplied
			' options are used as given.
			enumOptions.EnsureLocatable = True
		End If

		Return New COMApplicationCollection(clsObject.GetInstances(enumOptions))
	End Function

	Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, condition As String) As COMApplicationCollection 
		Return COMApplication.GetInstances(mgmtScope, condition, Nothing)
	End Function

	Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, selectedProperties As String()) As COMApplicationCollection 
		Return COMApplication.GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function

	''' <summary>
	''' The same scope fallback applies. Condition becomes the WHERE clause and selectedProperties
	''' limits the columns; Nothing for either means no filter or all properties. This overload
	''' always uses its own options, with EnsureLocatable set.
	''' </summary>
	Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, condition As String, selectedProperties As String()) As COMApplicationCollection 
		If mgmtScope Is Nothing Then
			If statMgmtScope Is Nothing Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim ObjectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_COMApplication", condition, selectedProperties))
		Dim enumOptions As New System.Management.EnumerationOptions()
		enumOptions.EnsureLocatable = True
		ObjectSearcher.Options = enumOptions
		Return New COMApplicationCollection(ObjectSearcher.Get())
	End Function

	''' <summary>
	''' Creates a new instance in memory only; CommitObject must be called to store it.
	''' ManagementClass.CreateInstance returns a ManagementObject, so the non-embedded constructor
	''' runs and Put will work.
	''' </summary>
	<Browsable(True)> Public Shared Function CreateInstance() As COMApplication
		Dim mgmtScope As System.Management.ManagementScope =  Nothing
		If (statMgmtScope Is Nothing) Then
			mgmtScope = new System.Management.ManagementScope()
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As New System.Management.ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As New System.Management.ManagementClass(mgmtScope,mgmtPath,Nothing)

		Return New COMApplication(tmpMgmtClass.CreateInstance())
	End Function

	<Browsable(True)> Public Sub Delete()
		Me.PrivateLateBoundObject.Delete()
	End Sub

	''' <summary>
	''' Wraps the query result without copying it. Each item becomes a COMApplication only when
	''' enumerated or copied out.
	''' </summary>
	Public Class COMApplicationCollection
		Implements ICollection

		Private ObjectCollection As ManagementObjectCollection

		Public Sub New(objCollection As ManagementObjectCollection)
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

		''' <summary>
		''' Returns the wrapper itself rather than the inner collection's SyncRoot.
		''' </summary>
		Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
			Get
				Return Me
			End Get
		End Property

		''' <summary>
		''' Copies the raw ManagementObjects first, then replaces each copied slot with a wrapper,
		''' so the target array must accept both types, such as Object(). For example, with index 2
		''' and Count 3, slots 2 to 4 are replaced.
		''' </summary>
		Public Sub CopyTo(array As System.Array, index As Integer) Implements ICollection.CopyTo
			ObjectCollection.CopyTo(array, index)
			Dim nCtr As Integer
			For nCtr = index To index + ObjectCollection.Count - 1
				array.SetValue(New COMApplication(CType(array.GetValue(nCtr), ManagementObject)), nCtr)
			Next nCtr
		End Sub

		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			Return New COMApplicationEnumerator(ObjectCollection.GetEnumerator())
		End Function

		Public Class COMApplicationEnumerator
			Implements IEnumerator
	
			Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
	
			Public Sub New(objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
				ObjectEnumerator = objEnum
			End Sub

			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' Each read creates a new wrapper, so two reads of Current return distinct
					' COMApplication objects over the same ManagementObject.
					Return New COMApplication(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
				End Get
			End Property
	
			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				Return ObjectEnumerator.MoveNext()
			End Function
	
			Public Sub Reset() Implements IEnumerator.Reset
				ObjectEnumerator.Reset()
			End Sub
		End Class
	End Class

	''' <summary>
	''' Delegates every operation to the default converter for the property's type. The one
	''' exception is ConvertTo, which displays an empty string when the property reports nothing to
	''' serialize.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter

		Private baseConverter As System.ComponentModel.TypeConverter

		''' <summary>
		''' TypeDescriptor passes the property's type here, which is DateTime for InstallDate, so
		''' the base converter is the standard one for that type.
		''' </summary>
		Public Sub New(baseType As System.Type)
			MyBase.New()
			baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
		End Sub

		Public Overrides Function CanConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, srcType As System.Type) As Boolean
			Return baseConverter.CanConvertFrom(context, srcType)
		End Function

		Public Overrides Function CanConvertTo(context As System.ComponentModel.ITypeDescriptorContext, destinationType As System.Type) As Boolean
			Return baseConverter.CanConvertTo(context, destinationType)
		End Function

		Public Overrides Function ConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
			Return baseConverter.ConvertFrom(context, culture, value)
		End Function

		Public Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext , culture As System.Globalization.CultureInfo , value As Object, destinationType As Type) As Object
			If Not context Is Nothing Then
				' For InstallDate this calls ShouldSerializeInstallDate on the instance, which is
				' False when the WMI value is null.
				If Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
					Return ""
				End If
			End If
	   
			Return baseConverter.ConvertTo(context,culture,value,destinationType)
		End Function

		Public Overrides Function CreateInstance(context As ITypeDescriptorContext, dictionary As IDictionary) As Object
			Return baseConverter.CreateInstance(context, dictionary)
		End Function

		Public Overrides Function GetCreateInstanceSupported(context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetCreateInstanceSupported(context)
		End Function

		Public Overrides Function GetProperties(context As ITypeDescriptorContext, value As Object, attributeVar As Attribute()) As  PropertyDescriptorCollection
			Return baseConverter.GetProperties(context, value, attributeVar)
		End Function

		Public Overrides Function GetPropertiesSupported(context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetPropertiesSupported(context)
		End Function

		Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As StandardValuesCollection
			Return baseConverter.GetStandardValues(context)
		End Function
		
		Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesExclusive(context)
		End Function

		Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesSupported(context)
		End Function

	End Class

	''' <summary>
	''' Exposes the double-underscore WMI system properties of the wrapped object. The expandable
	''' converter lets a property grid show them as a nested group.
	''' </summary>
	<TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> Public Class ManagementSystemProperties
		Private PrivateLateBoundObject As System.Management.ManagementBaseObject

		Public Sub New(ManagedObject As System.Management.ManagementBaseObject)
			MyBase.New()
			PrivateLateBoundObject = ManagedObject
		End Sub

		<Browsable(True)> Public ReadOnly Property GENUS() As Integer
			Get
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
		
		''' <summary>
		''' The same __DERIVATION array that CheckIfProperClass walks, ordered from the immediate
		''' parent class upward.
		''' </summary>
		<Browsable(True)> Public ReadOnly Property DERIVATION() As String()
			Get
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


End Class
