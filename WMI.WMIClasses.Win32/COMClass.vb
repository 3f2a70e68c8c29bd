' Wraps instances of the WMI class Win32_COMClass in the root\CimV2 namespace as a
' designer-friendly component with typed, read-only properties. Every constructor binds the
' wrapper either to a live ManagementObject (from a scope and path, or from an existing object) or
' to an embedded ManagementBaseObject, and all property getters read through the single field
' curObj. The shared GetInstances and CreateInstance methods choose a scope in this order: the one
' passed in, then StaticScope, then a new scope on root\CimV2. The nested collection and
' enumerator wrap each returned ManagementObject in a COMClass only when it is read. ToDateTime
' and ToDmtfDateTime convert between DateTime and the 25-character DMTF datetime strings used for
' InstallDate.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom

''' <summary>
'''    Represents the Win32_COMClass WMI class
''' </summary>
Public Class COMClass
	Inherits System.ComponentModel.Component

	''' <summary>
	''' Views the same WMI object that curObj points to, and is created by every constructor, so
	''' SystemProperties is set however the wrapper was built.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	''' <summary>
	''' Set only for non-embedded wrappers; Scope, Path, CommitObject and Delete act on this object,
	''' and for embedded wrappers it stays Nothing.
	''' </summary>
	Private PrivateLateBoundObject As System.Management.ManagementObject
	''' <summary>
	''' Backing store for AutoCommit; it starts as True.
	''' </summary>
	Private AutoCommitProp As Boolean = True
	''' <summary>
	''' Set only by the ManagementBaseObject constructor, which also marks the wrapper as embedded.
	''' </summary>
	Private embeddedObj As System.Management.ManagementBaseObject
	''' <summary>
	''' Whichever object is in use, live or embedded; each typed getter and ManagementClassName
	''' index into it.
	''' </summary>
	Private curObj As System.Management.ManagementBaseObject
	''' <summary>
	''' True only after the ManagementBaseObject constructor; when set, the Scope and Path getters
	''' return Nothing, their setters are ignored, and CommitObject does nothing.
	''' </summary>
	Private isEmbedded As Boolean = False

	''' <summary>
	''' Namespace given to newly created default scopes in the shared factory methods.
	''' </summary>
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	''' <summary>
	''' Fallback class name for ManagementClassName; CheckIfProperClass compares against it while
	''' curObj is still Nothing.
	''' </summary>
	Private Shared CreatedClassName As String = "Win32_COMClass"

	''' <summary>
	''' Shared by every COMClass instance; shared factory methods use it whenever no scope is passed
	''' in.
	''' </summary>
	Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

	''' <summary>
	''' With a Nothing path the class check is skipped, so this builds an unbound ManagementObject.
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
	''' Validates the path's class before binding; the check can itself create a ManagementObject
	''' and read it from WMI when the path names a different class.
	''' </summary>
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		MyBase.New()
		' Only a non-null path is checked; a Nothing path goes straight to creating an unbound
		' object.
		If Not (path Is Nothing) Then
			If CheckIfProperClass(mgmtScope, path, getOptions) <> True Then
				Throw New ArgumentException("Class name does not match.")
			End If
		End If
		' Scope and options may be Nothing here and are passed through to ManagementObject
		' unchanged.
		PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub

	''' <summary>
	''' Because ManagementObject is the more specific type, passing one picks this overload and
	''' produces a non-embedded, committable wrapper.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementObject)
		MyBase.New()
		' Accepts the object if its own class or any ancestor in __DERIVATION matches, so
		' instances of subclasses are accepted too.
		If CheckIfProperClass(theObject) = True Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub

	''' <summary>
	''' Used for embedded objects (for example, a property value holding an object); such a wrapper
	''' has no scope or path and cannot be committed.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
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

	<BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			Return "root\CimV2"
		End Get
	End Property

	''' <summary>
	''' Reports the bound object's actual class, which can be a subclass; for example, a bound
	''' object whose __CLASS is a derived class name returns that name rather than Win32_COMClass.
	''' </summary>
	<BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ManagementClassName() As String
		Get
			Dim strRet As String = CreatedClassName
			' Before a constructor sets curObj (as when CheckIfProperClass runs during
			' construction), this falls through to CreatedClassName.
			If Not (curObj Is Nothing) Then
				If Not (curObj.ClassPath Is Nothing) Then
					strRet = CStr(curObj("__CLASS"))
					' An object with no __CLASS value still reports the default name instead of an
					' empty string.
					If (strRet Is Nothing) OrElse (strRet = String.Empty) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet 
		End Get
	End Property

	<BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property

	''' <summary>
	''' Returns the embedded object or the live one, whichever the wrapper holds; callers use it to
	''' reach properties that have no typed getter here.
	''' </summary>
	<BrowsableAttribute(False), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property

	''' <summary>
	''' Returns Nothing for embedded wrappers; setting it on an embedded wrapper is silently
	''' ignored.
	''' </summary>
	<BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property Scope() As System.Management.ManagementScope
		Get
			If isEmbedded = False Then
				Return PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal Value As System.Management.ManagementScope)
			If isEmbedded = False Then
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property

	<BrowsableAttribute(False), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property

	''' <summary>
	''' The setter rejects a path of a different class with ArgumentException before rebinding; on
	''' embedded wrappers the getter returns Nothing and the setter does nothing.
	''' </summary>
	<BrowsableAttribute(True)> _
	Public Property Path() As System.Management.ManagementPath
		Get
			If isEmbedded = False Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal Value As System.Management.ManagementPath)
			If isEmbedded = False Then
				If CheckIfProperClass(Nothing, value, Nothing) <> True Then
					Throw (New ArgumentException("Class name does not match."))
				End If

				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property

	''' <summary>
	''' Changing this affects every later GetInstances or CreateInstance call made without an
	''' explicit scope, across all callers in the process.
	''' </summary>
	<BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Shared Property StaticScope() As System.Management.ManagementScope
		Get
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property

	'''<summary>
	'''Returns a short description of the object. 
	'''</summary>
	<BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), Description("The Caption property is a short textual description (one-line string) of the object.")> _
	Public ReadOnly Property Caption() As String
		Get
			' CType of an absent (Nothing) WMI value to String gives Nothing, so missing
			' properties read as Nothing rather than throwing.
			Return CType(curObj("Caption"),String) 
		End Get
	End Property

	<BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), Description("The Description property provides a textual description of the object. ")> _
	Public ReadOnly Property Description() As String
		Get
			Return CType(curObj("Description"),String) 
		End Get
	End Property

	''' <summary>
	''' Indicates if the property is null
	''' </summary>
	<BrowsableAttribute(False), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsInstallDateNull() As Boolean
		Get
			' WMI returns Nothing for an unset datetime property, which is the only case counted
			' as null here.
			If curObj("InstallDate") Is Nothing Then
				Return True
			Else
				Return False
			End If
		End Get
	End Property

	'''<summary>
	'''Date and time the object was installed. This property does not need a value to indicate that the object is installed.
	'''</summary>
	<BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed."), TypeConverter(GetType(WMIValueTypeConverter))> _
	Public ReadOnly Property InstallDate() As Date
		Get
			' An unset value yields DateTime.MinValue; a malformed DMTF string makes ToDateTime
			' throw ArgumentOutOfRangeException from this getter.
			If Not (curObj("InstallDate") Is Nothing) Then
				Return ToDateTime(CType(curObj("InstallDate"),String) )
			Else
				Return System.DateTime.MinValue
			End If
		End Get
	End Property

	<BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), Description("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.")> _
	Public ReadOnly Property Name() As String
		Get
			Return CType(curObj("Name"),String) 
		End Get
	End Property

	'''<summary>
	'''The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are "OK", "Degraded" and "Pred Fail". "Pred Fail" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are "Error", "Starting", "Stopping" and "Service". The latter, "Service", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither "OK" nor in one of the other states.
	'''</summary>
	<BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), Description("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states.")> _
	Public ReadOnly Property Status() As String
		Get
			Return CType(curObj("Status"),String) 
		End Get
	End Property

	''' <summary>
	''' Path-based class check: a matching class name in the path is accepted without contacting
	''' WMI; otherwise the decision falls to the object-based overload.
	''' </summary>
	Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
		' The comparison ignores case under the invariant culture, so "win32_comclass" matches; a
		' mismatch builds a ManagementObject for the path, and reading its properties can connect
		' to WMI.
		If path Is Nothing OrElse string.Compare(path.ClassName, ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) <> 0 Then
			Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
		End If
		Return True ' class name matches.
	End Function

	''' <summary>
	''' Object-based class check: true if __CLASS matches, or failing that, if any entry of
	''' __DERIVATION matches.
	''' </summary>
	Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean 
		If theObj Is Nothing OrElse string.Compare(CStr(theObj("__CLASS")), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) <> 0 Then
			' __DERIVATION lists the ancestor class names, so a subclass instance matches through
			' one of these entries.
			Dim parents As System.Array = theObj("__DERIVATION")
			If Not (parents Is Nothing) Then
				Dim count As Integer
				For count = 0 To parents.Length - 1
					If string.Compare(CStr(parents.GetValue(count)), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0 Then
						Return True ' One of the parents matched the class name.
					End If
				Next count
			End If
			' Also returned when __DERIVATION is Nothing, as for a root class of another name.
			Return False ' Neither of class and parents match the class name.
		End If
		Return True ' class name matches.
	End Function

 '	Function to convert from DMTF Datetime format to System.DateTime.
 '	Return: the converted datetime as a datetime object.
	Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
		' These defaults are year 1, month 1, day 1 and 00:00:00, so an all-asterisk month field
		' yields month 1.
		Dim initializer As DateTime = DateTime.MinValue
		Dim year As Integer = initializer.Year
		initializer = DateTime.MinValue
		Dim month As Integer = initializer.Month
		initializer = DateTime.MinValue
		Dim day As Integer = initializer.Day
		initializer = DateTime.MinValue
		Dim hour As Integer = initializer.Hour
		initializer = DateTime.MinValue
		Dim minute As Integer = initializer.Minute
		initializer = DateTime.MinValue
		Dim second As Integer = initializer.Second
		Dim microsecond As Long = 0
		Dim tempString As String = dmtfDate
		Dim dtRet As DateTime = DateTime.MinValue
		Dim tempStr As String = String.Empty
		' Nothing, an empty string and any length other than 25 all raise
		' ArgumentOutOfRangeException.
		If tempString Is Nothing Then
			Throw New System.ArgumentOutOfRangeException
		End If
		If tempString.Length = 0 Then
			Throw New System.ArgumentOutOfRangeException
		End If
		If tempString.Length <> 25 Then
			Throw New System.ArgumentOutOfRangeException
		End If
		' Any parse failure inside this block, including the explicit throw for negative fields,
		' surfaces as ArgumentOutOfRangeException.
		Try
			tempStr = tempString.Substring(0, 4)
			If "****" <> tempStr Then
				year = Int32.Parse(tempStr)
			End If
			tempStr = tempString.Substring(4, 2)
			If "**" <> tempStr Then
				month = Int32.Parse(tempStr)
			End If
			tempStr = tempString.Substring(6, 2)
			If "**" <> tempStr Then
				day = Int32.Parse(tempStr)
			End If
			tempStr = tempString.Substring(8, 2)
			If "**" <> tempStr Then
				hour = Int32.Parse(tempStr)
			End If
			tempStr = tempString.Substring(10, 2)
			If "**" <> tempStr Then
				minute = Int32.Parse(tempStr)
			End If
			tempStr = tempString.Substring(12, 2)
			If "**" <> tempStr Then
				second = Int32.Parse(tempStr)
			End If
			' Index 14 holds the '.' separator and is skipped; the six microsecond digits are
			' multiplied by 10 to give 100-nanosecond ticks, so "123456" becomes 1234560 ticks.
			tempStr = tempString.Substring(15, 6)
			If "******" <> tempStr Then
				microsecond = Int64.Parse(tempStr) * 10 
			End If
			' Int32.Parse accepts a leading minus sign, so a field such as "-1" parses, and this
			' rejects it.
			If (((((year < 0) OrElse (month < 0)) OrElse (day < 0)) OrElse (hour < 0)) OrElse ((minute < 0) OrElse (minute < 0))) OrElse ((second < 0) OrElse (microsecond < 0)) Then
				Throw New System.ArgumentOutOfRangeException
			End If
		Catch e As Exception
			e = e
			Throw New System.ArgumentOutOfRangeException
		End Try
		' The DateTime constructor runs outside the Try, but an out-of-range month or day still
		' throws ArgumentOutOfRangeException from it.
		dtRet = New DateTime(year, month, day, hour, minute, second, 0)
		dtRet = dtRet.AddTicks(microsecond)
		' The local offset is taken for the parsed moment itself, so daylight saving at that date
		' is respected; the offset is converted to whole minutes.
		Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dtRet)
		Dim UTOffset As Integer = 0
		Dim OffsetToBeAdjusted As Long = 0
		Dim tzOffset As Long = CType(tickOffset.Ticks / TimeSpan.TicksPerMinute,Long) 
		' Characters 22 to 24 are the offset digits; "***" means the offset is unknown, and the
		' time is returned as written with no conversion.
		tempStr = tempString.Substring(22, 3)
		If tempStr <> "***" Then
			' Reads from index 21 so that the sign is included: "-300" parses to -300.
			tempStr = tempString.Substring(21, 4)
			Try 
				UTOffset = Int32.Parse(tempStr)
			Catch e As Exception
				e = e
				Throw New System.ArgumentOutOfRangeException
			End Try
			' Shifts the time from the source offset to the local one; with source "+060" and a
			' local offset of +120 minutes, 60 minutes are added.
			OffsetToBeAdjusted = (tzOffset - UTOffset)
			dtRet = dtRet.AddMinutes(OffsetToBeAdjusted)
		End If
		Return dtRet
	End Function

 '	Function to convert from System.DateTime to DMTF Datetime format.
 '	Parameter: datetime object .
 '	Return: the converted datetime as a string in DMTF format.
	Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
		Dim utcString As String = String.Empty
		Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
		Dim OffsetMins As Long = CType(tickOffset.Ticks / TimeSpan.TicksPerMinute,Long) 
		Dim tempString As String
		' Three digits hold at most 999 minutes, so a larger offset converts the value to UTC and
		' writes "+000" instead.
		If (Math.Abs(OffsetMins) > 999) Then
			[date] = [date].ToUniversalTime()
			utcString = "+000"
		Else
			If Not (tickOffset.Ticks < 0) Then
				' A positive offset of 330 minutes gives "+330", and 60 gives "+060".
				utcString = ("+" & (tickOffset.Ticks / TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c))
			Else
				' Removes the leading minus from the text before padding: -60 becomes "60", then
				' "-060".
				tempString = OffsetMins.ToString
				utcString = ("-" & tempString.Substring(1, tempString.Length - 1).PadLeft(3, "0"c))
			End If
		End If
		Dim dmtfDateTime As New String("*", 25)
		Dim tempDate As DateTime = DateTime.MinValue
		tempDate = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
		' Sub-second ticks times 1000 divided by 10000 ticks per millisecond gives whole
		' microseconds; 1234567 ticks gives 123456.
		Dim microsec As Long = ((([date].Ticks - tempDate.Ticks) * 1000) \ TimeSpan.TicksPerMillisecond) 
		Dim strMicrosec As String = microsec.ToString
		' Keeps the microsecond field to at most six digits so the result stays 25 characters
		' long.
		If strMicrosec.Length > 6 Then
			strMicrosec = strMicrosec.Substring(0, 6)
		End If
		dmtfDateTime = ([date].Year.ToString.PadLeft(4, "0"c) & [date].Month.ToString.PadLeft(2, "0"c))
		dmtfDateTime = (dmtfDateTime & [date].Day.ToString.PadLeft(2, "0"c))
		dmtfDateTime = (dmtfDateTime & [date].Hour.ToString.PadLeft(2, "0"c))
		dmtfDateTime = (dmtfDateTime & [date].Minute.ToString.PadLeft(2, "0"c))
		dmtfDateTime = (dmtfDateTime & [date].Second.ToString.PadLeft(2, "0"c))
		dmtfDateTime = (dmtfDateTime & ".")
		dmtfDateTime = (dmtfDateTime & strMicrosec.PadLeft(6, "0"c))
		dmtfDateTime = (dmtfDateTime & utcString)
		Return dmtfDateTime
	End Function

	''' <summary>
	''' Found by reflection through the ComponentModel ShouldSerialize naming pattern;
	''' WMIValueTypeConverter uses the result to show an unset InstallDate as blank.
	''' </summary>
	Private Function ShouldSerializeInstallDate() As Boolean
		If IsInstallDateNull = False Then
			Return True
		Else
			Return False
		End If
	End Function

	'''<summary>
	'''Commits object attributes to WMI.
	'''</summary>
	<BrowsableAttribute(True)> _
	Public Sub CommitObject()
		' Put writes the live object's current property values to WMI; for embedded wrappers
		' nothing is written.
		If (isEmbedded = False) Then
			PrivateLateBoundObject.Put
		End If
	End Sub

	Private Shared Function ConstructPath() As String
		Return "root\CimV2:Win32_COMClass"
	End Function

	Public Shared Function GetInstances() As COMClassCollection
		' The typed Nothing selects the (scope, EnumerationOptions) overload; an untyped Nothing
		' would also fit the (scope, condition) overload and make the call ambiguous.
		Return GetInstances(Nothing, CType(Nothing, System.Management.EnumerationOptions))
	End Function

	Public Shared Function GetInstances(ByVal condition As String) As COMClassCollection
		Return GetInstances(Nothing, condition, Nothing)
	End Function

	Public Shared Function GetInstances(ByVal selectedProperties() As String) As COMClassCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function

	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As COMClassCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function

	''' <summary>
	''' Lists every instance of the class, with no query; caller-supplied options are used as they
	''' are.
	''' </summary>
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As COMClassCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = CreatedWmiNamespace
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As New System.Management.ManagementPath
		pathObj.ClassName = "Win32_COMClass"
		pathObj.NamespacePath = "root\CimV2"
		Dim clsObject As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
		If enumOptions Is Nothing Then
			enumOptions = New System.Management.EnumerationOptions
			' Only default options get EnsureLocatable, which makes each returned object carry a
			' path that can be used to locate it again.
			enumOptions.EnsureLocatable = True
		End If
		Return New COMClassCollection(clsObject.GetInstances(enumOptions))
	End Function

	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As COMClassCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function

	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As COMClassCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function

	''' <summary>
	''' Builds a WQL SELECT in which condition becomes the WHERE clause and selectedProperties
	''' limits the columns; Nothing for either means no filter or all properties.
	''' </summary>
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As COMClassCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = CreatedWmiNamespace
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim objectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_COMClass", condition, selectedProperties))
		Dim enumOptions As New EnumerationOptions
		enumOptions.EnsureLocatable = True
		objectSearcher.Options = enumOptions
		Return New COMClassCollection(objectSearcher.Get())
	End Function

	'''<summary>
	'''Returns a SINGLE instance of the WMI class.
	'''</summary>
	<BrowsableAttribute(True)> _
	Public Shared Function CreateInstance() As COMClass
		Dim mgmtScope As System.Management.ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New System.Management.ManagementScope
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As New System.Management.ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
		' ManagementClass.CreateInstance returns a ManagementObject, so the non-embedded
		' constructor is chosen and the wrapper can be committed.
		Return New COMClass(tmpMgmtClass.CreateInstance)
	End Function

	<BrowsableAttribute(True)> _
	Public Sub Delete()
		' Acts on the live object only.
		PrivateLateBoundObject.Delete
	End Sub

	'''<summary>
	'''A strongly-typed collection object that holds instances of the COMClass component.
	'''</summary>
	Public Class COMClassCollection
		Implements System.Collections.ICollection 

		Private ObjectCollection As System.Management.ManagementObjectCollection

		Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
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
				' Locking is done on the wrapper itself rather than on the inner collection.
				Return Me
			End Get
		End Property

		''' <summary>
		''' Copies the raw objects first and then replaces each slot with a wrapper, so the target
		''' array's element type must accept both ManagementObject and COMClass, as an Object array
		''' does.
		''' </summary>
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			ObjectCollection.CopyTo(array, index)
			For i As Integer = index To index + ObjectCollection.Count - 1
				array.SetValue(New COMClass(CType(array.GetValue(i),System.Management.ManagementObject) ), i)
			Next
		End Sub

		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			Return New COMClassEnumerator(ObjectCollection.GetEnumerator)
		End Function

		Public Class COMClassEnumerator
			Implements System.Collections.IEnumerator 

			Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

			Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
				ObjectEnumerator = objEnum
			End Sub

			Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
				Get
					' A new wrapper is built on every read, so two reads of Current give distinct
					' COMClass objects over the same ManagementObject.
					Return New COMClass(CType(ObjectEnumerator.Current,System.Management.ManagementObject) )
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

	'''<summary>
	'''This class overrides the TypeConverter class in order to control the 
	'''serialization behavior of the property for the designer at runtime.
	'''</summary>
	Public Class WMIValueTypeConverter
		Inherits System.ComponentModel.TypeConverter

		Private baseConverter As System.ComponentModel.TypeConverter

		''' <summary>
		''' TypeDescriptor supplies the property's type when the TypeConverter attribute names a
		''' converter whose constructor takes a Type.
		''' </summary>
		Public Sub New(ByVal baseType As Type)
			Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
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

		'''GetStandardValues is called to return the list of scope mappings 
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
			' The type test is in effect a null check, since context is already declared as
			' ITypeDescriptorContext.
			If (TypeOf context Is System.ComponentModel.ITypeDescriptorContext) Then
				' For InstallDate this consults ShouldSerializeInstallDate, so an unset date
				' displays as an empty string instead of DateTime.MinValue.
				If Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance)) Then
					Return "" 
				End If
			End If
			Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class

	''' <summary>
	''' Exposes the WMI system properties, whose names start with two underscores, of one object;
	''' ExpandableObjectConverter lets a property grid expand it in place.
	''' </summary>
	<TypeConverter(GetType(ExpandableObjectConverter))> _
	Public Class ManagementSystemProperties
		Private PrivateLateBoundObject As System.Management.ManagementBaseObject

		Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
			MyBase.New
			' Holds a reference, not a copy, so each getter reads the object's current value when
			' called.
			PrivateLateBoundObject = ManagedObject
		End Sub

		<BrowsableAttribute(True)> _
		Public ReadOnly Property GENUS() As Integer
			Get
				Return CType(PrivateLateBoundObject("__GENUS"),Integer) 
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property [CLASS]() As String
			Get
				Return CType(PrivateLateBoundObject("__CLASS"),String) 
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property SUPERCLASS() As String
			Get
				Return CType(PrivateLateBoundObject("__SUPERCLASS"),String) 
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property DYNASTY() As String
			Get
				Return CType(PrivateLateBoundObject("__DYNASTY"),String) 
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property RELPATH() As String
			Get
				Return CType(PrivateLateBoundObject("__RELPATH"),String) 
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer) 
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property DERIVATION() As String()
			Get
				' __DERIVATION orders ancestor names as WMI returns them; CheckIfProperClass scans
				' this same array.
				Return CType(PrivateLateBoundObject("__DERIVATION"),String()) 
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property SERVER() As String
			Get
				Return CType(PrivateLateBoundObject("__SERVER"),String) 
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(PrivateLateBoundObject("__NAMESPACE"),String) 
			End Get
		End Property

		<BrowsableAttribute(True)> _
		Public ReadOnly Property PATH() As String
			Get
				Return CType(PrivateLateBoundObject("__PATH"),String) 
			End Get
		End Property
	End Class
End Class
