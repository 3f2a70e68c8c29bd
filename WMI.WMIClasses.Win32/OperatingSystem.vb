' Wraps a single Win32_OperatingSystem instance from WMI and exposes a fixed set of its properties
' as typed, read-only values. A wrapper is either built unbound or built around an object that
' passes a class-name check against __CLASS and __DERIVATION. GetInstances resolves a scope, asks
' the Win32_OperatingSystem class for its instances, and passes them to OperatingSystemCollection,
' whose enumerator wraps each item as it is read. The date properties pass WMI's DMTF strings
' through ToDateTime, which parses the fields and shifts the result from the string's UTC offset
' into the local time zone.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

''' <summary>
''' Wraps one Win32_OperatingSystem WMI object (the installed operating system), with the members that the system information
''' report reads. Every property reads through curObj; a value WMI does not hold reads as
''' Nothing for strings and dates and as 0 or False for numbers and booleans.
''' </summary>
Public Class OperatingSystem
	Inherits System.ComponentModel.Component
	
	'Private variable to hold the COM object.
	Private PrivateLateBoundObject As System.Management.ManagementObject
	
	'The current WMI object used
	Private curObj As System.Management.ManagementBaseObject
	
	'Namespace path where the class is created.
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	'Name of the class.
	Private Shared CreatedClassName As String = "Win32_OperatingSystem"
	
	'Scope used by GetInstances when it is given none; Nothing means a new local root\CimV2 scope.
	Private Shared statMgmtScope as System.Management.ManagementScope = Nothing
	
	'The parameterless constructor. It leaves the object unbound, with no path.
	Public Sub New()
		MyBase.New()
		PrivateLateBoundObject = New System.Management.ManagementObject(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
		' curObj and PrivateLateBoundObject refer to the same object here, and every property
		' getter reads through curObj.
		curObj = PrivateLateBoundObject
	End Sub
	
	'This constructor wraps an object that an enumeration returned.
	Public Sub New(ByVal theObject as System.Management.ManagementObject)
		MyBase.New()
		' A mismatched object throws ArgumentException, so this constructor never holds an
		' instance of an unrelated class.
		If (CheckIfProperClass(theObject) = True) Then
			PrivateLateBoundObject = theObject
			curObj = PrivateLateBoundObject
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	Public ReadOnly Property Caption() As String
		Get
			Return CStr(curObj("Caption"))
		End Get
	End Property
	
	Public ReadOnly Property Description() As String
		Get
			Return CStr(curObj("Description"))
		End Get
	End Property
	
	Public ReadOnly Property InstallDate() As DateTime
		Get
			' A null value returns Nothing, which for a DateTime is DateTime.MinValue, so callers
			' see MinValue when WMI holds no install date.
			If (Not (curObj("InstallDate")) Is Nothing) Then
				Return ToDateTime(CType(curObj("InstallDate"),String))
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	Public ReadOnly Property LastBootUpTime() As DateTime
		Get
			If (Not (curObj("LastBootUpTime")) Is Nothing) Then
				Return ToDateTime(CType(curObj("LastBootUpTime"),String))
			Else
				Return Nothing
			End If
		End Get
	End Property
	
	Public ReadOnly Property Manufacturer() As String
		Get
			Return CStr(curObj("Manufacturer"))
		End Get
	End Property
	
	Public ReadOnly Property Name() As String
		Get
			Return CStr(curObj("Name"))
		End Get
	End Property
	
	Public ReadOnly Property ProductType() As System.UInt32
		Get
			' A missing ProductType reads as 0, so a caller cannot tell it apart from a stored 0.
			If (curObj("ProductType") Is Nothing) Then
				Return CType(0, System.UInt32)
			Else
				Return CType(curObj("ProductType"),System.UInt32)
			End If
		End Get
	End Property
	
	Public ReadOnly Property SerialNumber() As String
		Get
			Return CStr(curObj("SerialNumber"))
		End Get
	End Property
	
	Public ReadOnly Property Status() As String
		Get
			Return CStr(curObj("Status"))
		End Get
	End Property
	
	Public ReadOnly Property Version() As String
		Get
			Return CStr(curObj("Version"))
		End Get
	End Property
	
	Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
		Dim count As Integer
		' The comparison ignores case and uses the invariant culture, so a __CLASS of
		' "win32_operatingsystem" still matches CreatedClassName.
		If ((Not (theObj) Is Nothing) _
					AndAlso (String.Compare(CStr(theObj("__CLASS")), CreatedClassName, True, CultureInfo.InvariantCulture) = 0)) Then
			Return True
		Else
			' __DERIVATION lists the ancestor classes. A match on any of them means theObj is
			' a subclass and is accepted.
			Dim ancestors As System.Array = CType(theObj("__DERIVATION"), System.Array)
			If Not (ancestors Is Nothing) Then
				count = 0
				Do While count < ancestors.Length
					If (String.Compare(CStr(ancestors.GetValue(count)), CreatedClassName, True, CultureInfo.InvariantCulture) = 0) Then
						Return True
					End If
					count = (count + 1)
				Loop
			End If
		End If
		Return false
	End Function
	
	' Converts a given datetime in DMTF format to System.DateTime.
	Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
		' Each field starts from the parts of DateTime.MinValue (year 1, month 1, day 1,
		' 00:00:00), so a field written as asterisks in the DMTF string keeps that default.
		Dim initializer As System.DateTime = System.DateTime.MinValue
		Dim year As Integer = initializer.Year
		Dim month As Integer = initializer.Month
		Dim day As Integer = initializer.Day
		Dim hour As Integer = initializer.Hour
		Dim minute As Integer = initializer.Minute
		Dim second As Integer = initializer.Second
		Dim ticks As Long = 0
		Dim dmtf As String = dmtfDate
		Dim parsedDate As System.DateTime = System.DateTime.MinValue
		Dim tempString As String = String.Empty
		If (dmtf = Nothing) Then
			Throw New ArgumentOutOfRangeException
		End If
		If (dmtf.Length = 0) Then
			Throw New ArgumentOutOfRangeException
		End If
		' A DMTF datetime is exactly 25 characters: yyyymmddHHMMSS, a dot, six microsecond digits,
		' a sign and three offset-minute digits, and any other length is rejected.
		If (dmtf.Length <> 25) Then
			Throw New ArgumentOutOfRangeException
		End If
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
			' Characters 15 to 20 hold microseconds, and multiplying by 10 turns them into
			' 100-nanosecond ticks, so "500000" becomes 5,000,000 ticks, or half a second.
			' Character 14 is the dot and is not read.
			tempString = dmtf.Substring(15, 6)
			If ("******" <> tempString) Then
				ticks = (Long.Parse(tempString) * 10)
			End If
			If (((((((year < 0) OrElse (month < 0)) OrElse (day < 0)) OrElse (hour < 0)) OrElse (minute < 0)) OrElse (minute < 0)) OrElse (second < 0)) OrElse (ticks < 0) Then
				Throw New ArgumentOutOfRangeException
			End If
		Catch e As Exception
			Throw New ArgumentOutOfRangeException
		End Try
		' Milliseconds are passed as 0 because the sub-second part is added as ticks on the next
		' line. An impossible field such as month 13 throws here, outside the Try.
		parsedDate = New System.DateTime(year, month, day, hour, minute, second, 0)
		parsedDate = parsedDate.AddTicks(ticks)
		' The local offset is taken for the parsed moment itself, so the daylight-saving state on
		' that date is applied.
		Dim tzOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(parsedDate)
		Dim tzDispOffset As Integer = 0
		Dim OffsetToBeAdjusted As Long = 0
		Dim tzOffsetMins As Long = (tzOffset.Ticks / TimeSpan.TicksPerMinute)
		' Characters 22 to 24 hold the offset minutes. When they are asterisks, no time-zone shift
		' is made. Re-reading from character 21 includes the sign, so Int32.Parse yields a signed
		' minute count.
		tempString = dmtf.Substring(22, 3)
		If ("***" <> tempString) Then
			tempString = dmtf.Substring(21, 4)
			Try 
				tzDispOffset = Int32.Parse(tempString)
			Catch e As Exception
				Throw New ArgumentOutOfRangeException
			End Try
			' The shift moves the time from the string's zone into local time. For example, with a
			' string offset of +060 and a local offset of -300 minutes, OffsetToBeAdjusted is
			' -360, so 10:30 becomes 04:30.
			OffsetToBeAdjusted = (tzOffsetMins - tzDispOffset)
			parsedDate = parsedDate.AddMinutes(CType(OffsetToBeAdjusted,Double))
		End If
		Return parsedDate
	End Function
	
	'Enumerator implementation to enable instances retrieval using 'foreach' statement.
	Public Shared Function GetInstances() as OperatingSystemCollection
		return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope as System.Management.ManagementScope, ByVal enumOptions as System.Management.EnumerationOptions) as OperatingSystemCollection
		' The scope is taken from the argument first, then from statMgmtScope, and last from a new
		' scope on root\CimV2.
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = CreatedWmiNamespace
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj as System.Management.ManagementPath = New System.Management.ManagementPath
		pathObj.ClassName = CreatedClassName
		pathObj.NamespacePath = CreatedWmiNamespace
		Dim clsObject as System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
		' EnsureLocatable is set only on the default options, and options passed in by the caller
		' are used unchanged.
		If (enumOptions Is Nothing) Then
			enumOptions = New System.Management.EnumerationOptions
			enumOptions.EnsureLocatable = true
		End If
		' Items are wrapped into OperatingSystem only when they are read through the enumerator,
		' not here.
		return New OperatingSystemCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	'Enumerator implementation.
	Public Class OperatingSystemCollection
		Implements IEnumerable
		
		''' <summary>
		''' This holds the raw WMI results. The collection offers enumeration only, with no Count or
		''' CopyTo.
		''' </summary>
		Private ObjectCollection As System.Management.ManagementObjectCollection
		
		Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
			ObjectCollection = objCollection
		End Sub
		
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			return New OperatingSystemEnumerator(ObjectCollection.GetEnumerator())
		End Function
		
		Public Class OperatingSystemEnumerator
			Implements System.Collections.IEnumerator
			
			Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
				ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' Each read of Current builds a new wrapper, which runs the class check and
					' throws ArgumentException for an object of another class.
					Return New OperatingSystem(CType(ObjectEnumerator.Current, ManagementObject))
				End Get
			End Property
			
			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				' The position is kept entirely by the wrapped WMI enumerator, and this wrapper
				' holds no index of its own.
				Return ObjectEnumerator.MoveNext
			End Function
			
			Public Sub Reset() Implements System.Collections.IEnumerator.Reset
				ObjectEnumerator.Reset
			End Sub
		End Class
	End Class
End Class
