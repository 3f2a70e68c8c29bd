' Wraps a single Win32_LogicalProgramGroupItem instance from the root\CimV2 WMI namespace as a
' designer-visible component, and every property reads a late-bound object held in curObj.
' Instances come from three places: the constructors (a key name, a path or an existing object),
' the GetInstances overloads (a class enumeration or a WQL select, returned in a typed collection
' that wraps each item as it is read) and CreateInstance. Each constructor rejects an object whose
' class, or any class in its derivation chain, is not the expected class. Objects built from a
' bare ManagementBaseObject count as embedded and have no scope, path or commit. The shared
' StaticScope is the fallback scope for the shared lookup methods.
Imports System.ComponentModel
Imports System.Management

Public Class LogicalProgramGroupItem
	Inherits System.ComponentModel.Component
	''' <summary>
	''' View over the WMI system properties (double-underscore names) of the same object that curObj
	''' refers to.
	''' </summary>
	Private PrivateSystemProperties	 As ManagementSystemProperties
	''' <summary>
	''' Set only by the path-based and ManagementObject constructors. Scope, Path, CommitObject and
	''' Delete all act on it.
	''' </summary>
	Private PrivateLateBoundObject As System.Management.ManagementObject
	''' <summary>
	''' Only the AutoCommit property reads or writes this flag.
	''' </summary>
	Private AutoCommitProp As Boolean = True
	Private embeddedObj As System.Management.ManagementBaseObject
	''' <summary>
	''' Every property getter reads from this object. It refers either to PrivateLateBoundObject or
	''' to embeddedObj, depending on which constructor ran.
	''' </summary>
	Private curObj As System.Management.ManagementBaseObject
	''' <summary>
	''' Becomes True only in the ManagementBaseObject constructor. When True, Scope and Path return
	''' Nothing and ignore writes, and CommitObject does nothing.
	''' </summary>
	Private isEmbedded As Boolean = False
	Shared CreatedWmiNamespace As String = "root\CimV2"
	Shared CreatedClassName As String = "Win32_LogicalProgramGroupItem"
	''' <summary>
	''' Shared across all instances. When no scope is passed, GetInstances and CreateInstance use it
	''' before falling back to a fresh root\CimV2 scope.
	''' </summary>
	Shared statMgmtScope As System.Management.ManagementScope = Nothing
	
    ''' <summary>
    ''' With a Nothing path, the main constructor skips the class check and creates an unbound
    ''' ManagementObject.
    ''' </summary>
    Public Sub New()
       MyClass.New(CType(Nothing, System.Management.ManagementScope),CType(Nothing, System.Management.ManagementPath),CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

	''' <summary>
	''' keyName must not be Nothing, because ConstructPath calls Replace on it before any other
	''' check.
	''' </summary>
	Public Sub New(ByVal keyName As String)
		MyClass.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(LogicalProgramGroupItem.ConstructPath(keyName)), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyName As String)
		MyClass.New(mgmtScope, New System.Management.ManagementPath(LogicalProgramGroupItem.ConstructPath(keyName)), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
   Public Sub New(ByVal path As System.Management.ManagementPath)
      MyClass.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
   End Sub

	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
    	MyClass.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		MyClass.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
	End Sub
	
    ''' <summary>
    ''' When a path is given, the class check runs before the object is stored, so a mismatched path
    ''' throws ArgumentException and leaves no object behind. The check may have to contact WMI,
    ''' using the same scope and options, when the path's class name does not match directly.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		MyBase.New
		If (Not (path) Is Nothing) Then
			If (CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
				Throw New System.ArgumentException("Class name does not match.")
			End If
		End If
		PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub
	
   ''' <summary>
   ''' Accepts the exact class or any subclass, because CheckIfProperClass also scans __DERIVATION.
   ''' The object is kept as is, not copied into a new ManagementObject.
   ''' </summary>
   Public Sub New(ByVal theObject As System.Management.ManagementObject) 
        MyBase.New()
        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
	End Sub

	''' <summary>
	''' A ManagementObject argument binds to the more specific overload above, so this one is
	''' reached only for other ManagementBaseObject values, such as embedded objects.
	''' PrivateLateBoundObject stays Nothing here.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
		MyBase.New
		If (CheckIfProperClass(theObject) = True) Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = true
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	<BrowsableAttribute(true), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			Return "root\CimV2"
		End Get
	End Property
	
	<BrowsableAttribute(true), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Prefers the wrapped object's actual __CLASS, so that a subclass instance reports its
			' own name. It falls back to CreatedClassName when there is no object, no class path
			' or no class text. During construction curObj is still Nothing, so the class checks
			' compare against CreatedClassName.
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
	
	<BrowsableAttribute(true), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property
	
	<BrowsableAttribute(false), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property
	
	<BrowsableAttribute(true), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() As System.Management.ManagementScope
		Get
			' Embedded objects report no scope, and the setter below ignores assignments for them
			' instead of throwing.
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
	
	<BrowsableAttribute(false), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
	<BrowsableAttribute(true)>  _
	Public Property Path() As System.Management.ManagementPath
		Get
			' Returns the live path of the bound object. Embedded objects have none.
			If (isEmbedded = false) Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			If (isEmbedded = false) Then
				' The new path is validated with no scope or options. A path naming another class
				' is therefore checked against the default scope before it is applied.
				If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
					Throw New System.ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	<BrowsableAttribute(true), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() As System.Management.ManagementScope
		Get
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property
	
	<BrowsableAttribute(true), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	DescriptionAttribute("The Caption property is a short textual description (one-line string) of " & _
	"the object.")>  _
	Public ReadOnly Property Caption() As String
		Get
			' Reads the property straight from the wrapped object. A WMI null becomes Nothing
			' through the String conversion.
			Return CType(curObj("Caption"),String)
		End Get
	End Property
	
	<BrowsableAttribute(true), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	DescriptionAttribute("The Description property provides a textual description of the object. " & _
	"")>  _
	Public ReadOnly Property Description() As String
		Get
			Return CType(curObj("Description"),String)
		End Get
	End Property
	
	<BrowsableAttribute(false), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsInstallDateNull() As Boolean
		Get
			' Feeds ShouldSerializeInstallDate. Through it, WMIValueTypeConverter shows an empty
			' string rather than DateTime.MinValue when there is no install date.
			If (curObj("InstallDate") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<BrowsableAttribute(true), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	TypeConverter(GetType(WMIValueTypeConverter)), _
	DescriptionAttribute("The InstallDate property is datetime value indicating when the object wa" & _
	"s installed. A lack of a value does not indicate that the object is not i" & _
	"nstalled.")>  _
	Public ReadOnly Property InstallDate() As System.DateTime
		Get
			' A null value maps to DateTime.MinValue. A present but malformed value makes
			' ToDateTime throw ArgumentOutOfRangeException.
			If (Not (curObj("InstallDate")) Is Nothing) Then
				Return ToDateTime(CType(curObj("InstallDate"),String))
			Else
				Return System.DateTime.MinValue
			End If
		End Get
	End Property
	
	<BrowsableAttribute(true), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The inherited Name property serves as key of a Win32_LogicalProgramGrou" & _
    "pItem instance within a computer system.  Program Groups are implemente" & _
    "d as file folders in Win32.  Full path names should be provided. Example" & _
    ": f:\WINNT\Profiles\jdoe.000\ Start Menu\Programs\Accessori" & _
    "es\WordPad.Lnk")>  _
	Public ReadOnly Property Name() As String
		Get
			Return CType(curObj("Name"),String)
		End Get
	End Property
	
	<BrowsableAttribute(true), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The Status property is a string indicating the current status of the obj" & _
    "ect. Various operational and non-operational statuses can be defined. Op" & _
    "erational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" in" & _
    "dicates that an element may be functioning properly but predicting a fai" & _
    "lure in the near future. An example is a SMART-enabled hard drive. Non-op" & _
    "erational statuses can also be specified. These are ""Error"", ""Starting""," & _
    " ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mir" & _
    "ror-resilvering of a disk, reload of a user permissions list, or other a" & _
    "dministrative work. Not all such work is on-line, yet the managed elemen" & _
    "t is neither ""OK"" nor in one of the other states.")>  _
	Public ReadOnly Property Status() As String
		Get
			Return CType(curObj("Status"),String)
		End Get
	End Property
	
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' A cheap text comparison of the path's class name comes first, case-insensitive and
        ' culture-invariant. For a path such as root\CimV2:Win32_LogicalProgramGroupItem.Name="x",
        ' it succeeds without connecting. Otherwise the path is bound to a new ManagementObject
        ' whose __CLASS and __DERIVATION are inspected, which requires a WMI fetch.
        If (Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
	
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' Accepts an exact __CLASS match first. Otherwise it walks __DERIVATION, the ancestor
        ' class names, and accepts the object if any ancestor equals the expected class name, so
        ' instances of derived classes pass.
        If (Not (theObj) Is Nothing) AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(count), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                    count = (count + 1)
                Loop
            End If
            Return False
        End If
    End Function
	
	''' <summary>
	''' Private, but the ComponentModel ShouldSerialize naming convention lets property descriptors
	''' find it by reflection. It returns False only when InstallDate is null.
	''' </summary>
	Private Function 	ShouldSerializeInstallDate() As Boolean
		If (IsInstallDateNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	<BrowsableAttribute(true)>  _
	Public Sub CommitObject()
		' Put writes the current property values back to WMI. For embedded objects there is
		' nothing to write to, so the call does nothing.
		If (isEmbedded = false) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	''' <summary>
	''' Builds a relative-to-namespace object path keyed on Name. For keyName abc it yields
	''' root\CimV2:Win32_LogicalProgramGroupItem.Name="abc". Backslashes and quotes in the key
	''' are escaped.
	''' </summary>
	Private Shared Function ConstructPath(ByVal keyName As String) As String
		Dim strPath As String = "root\CimV2:Win32_LogicalProgramGroupItem"
		' Backslashes are doubled before quotes are escaped, so the backslash added before a quote
		' is not doubled again. For example, a"b becomes a\"b, whereas the reverse order would
		' give a\\"b.
		strPath = (strPath + (".Name="  _
					+ ("""" _
					+ (keyName.Replace("\", "\\").Replace("""", "\""") + """"))))
		Return strPath
	End Function
	
    ''' <summary>
    ''' Parses a 25-character DMTF datetime: year at 0, month at 4, day at 6, hour at 8, minute at
    ''' 10, second at 12, a dot at 14, microseconds at 15, the offset sign at 21 and three
    ''' offset-minute digits at 22. A field made entirely of asterisks keeps the matching component
    ''' of DateTime.MinValue. The result is shifted from the string's offset to the local machine's
    ''' offset.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        Dim datetimeRet As DateTime = DateTime.MinValue
        Dim dateResult As DateTime = DateTime.MinValue
        Dim yr As Int32 = datetimeRet.Year
        Dim mon As Int32 = datetimeRet.Month
        Dim dayVal As Int32 = datetimeRet.Day
        Dim hour As Int32 = datetimeRet.Hour
        Dim minute As Int32 = datetimeRet.Minute
        Dim sec As Int32 = datetimeRet.Second
        Dim ticks As Int64 = 0
        Dim dmtf As String = dmtfDate
        Dim utcOffset As TimeSpan
        Dim MinuteOffset As Int64
        Dim dmtfOffset As Int32 = 0
        Dim OffsetToBeAdjusted As Int64
        Dim tempDmtfDate As String = String.Empty

        '	throw an Exception if the dmtfDate string is not in the correct format
        If dmtf Is Nothing Then
            ' Null, empty and wrong-length inputs all fail with the same
            ' ArgumentOutOfRangeException, without a message.
            Throw New ArgumentOutOfRangeException()
        ElseIf dmtf.Length = 0 Then
            Throw New ArgumentOutOfRangeException
        ElseIf dmtf.Length <> 25 Then
            Throw New ArgumentOutOfRangeException
        Else
            Try
                tempDmtfDate = dmtf.Substring(0, 4)
                If "****" <> tempDmtfDate Then
                    yr = Int32.Parse(tempDmtfDate)
                End If
                tempDmtfDate = dmtf.Substring(4, 2)
                If "**" <> tempDmtfDate Then
                    mon = Int32.Parse(tempDmtfDate)
                End If
                tempDmtfDate = dmtf.Substring(6, 2)
                If "**" <> tempDmtfDate Then
                    dayVal = Int32.Parse(tempDmtfDate)
                End If
                tempDmtfDate = dmtf.Substring(8, 2)
                If "**" <> tempDmtfDate Then
                    hour = Int32.Parse(tempDmtfDate)
                End If
                tempDmtfDate = dmtf.Substring(10, 2)
                If "**" <> tempDmtfDate Then
                    minute = Int32.Parse(tempDmtfDate)
                End If
                tempDmtfDate = dmtf.Substring(12, 2)
                If "**" <> tempDmtfDate Then
                    sec = Int32.Parse(tempDmtfDate)
                End If
                ' Skips the dot at index 14. Six microsecond digits times 10 give ticks, so 123456
                ' becomes 1234560 ticks.
                tempDmtfDate = dmtf.Substring(15, 6)
                If "******" <> tempDmtfDate Then
                    ticks = Int64.Parse(tempDmtfDate) * 10
                End If
                If (yr < 0) OrElse (mon < 0) OrElse (dayVal < 0) OrElse (hour < 0) OrElse (minute < 0) OrElse (minute < 0) OrElse (sec < 0) OrElse (ticks < 0) Then
                    Throw New ArgumentOutOfRangeException()
                End If
            Catch e As Exception
                Throw New ArgumentOutOfRangeException()
            End Try
            ' Well-formed but impossible values, such as month 13, fail here outside the Try,
            ' because the DateTime constructor rejects them.
            datetimeRet = New DateTime(yr, mon, dayVal, hour, minute, sec, 0)
            dateResult = datetimeRet
            dateResult = dateResult.AddTicks(ticks)
            ' The local offset is taken for the parsed instant itself, so daylight-saving time at
            ' that moment is applied.
            utcOffset = System.TimeZone.CurrentTimeZone.GetUtcOffset(dateResult)
            OffsetToBeAdjusted = 0
            dmtfOffset = 0
            MinuteOffset = CType(utcOffset.Ticks / TimeSpan.TicksPerMinute, Int64)
            ' Only the three digits are tested for asterisks, but the parse then includes the sign
            ' at index 21, so -300 parses as -300 minutes.
            tempDmtfDate = dmtf.Substring(22, 3)
            If "***" <> tempDmtfDate Then
                tempDmtfDate = dmtf.Substring(21, 4)
                Try
                    dmtfOffset = Int32.Parse(tempDmtfDate)
                Catch e As Exception
                    Throw New ArgumentOutOfRangeException()
                End Try
                ' Adds the local offset minus the string's offset. With a string offset of +060
                ' and a local offset of +000, the adjustment is -60, so 12:00 becomes 11:00.
                OffsetToBeAdjusted = MinuteOffset - dmtfOffset
                dateResult = dateResult.AddMinutes(CType(OffsetToBeAdjusted, Double))
            End If
            Return dateResult
        End If
    End Function
	
    ''' <summary>
    ''' Produces the DMTF form of a local DateTime: digits, a dot, six microsecond digits and a
    ''' signed three-digit offset in minutes, for 25 characters in all.
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim utcString As String
        Dim dmtfDateTime As String = String.Empty
        Dim tempString As String = Nothing
        Dim tempDateTime As System.DateTime
        Dim tempUs As Long
        Dim usString As String
        ' declare temp timespan variable
        Dim tempTimeSpan As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim minutes As Long = CType(tempTimeSpan.Ticks / TimeSpan.TicksPerMinute, Long)
        ' An offset over 999 minutes cannot fit in three digits. In that case the time is
        ' converted to UTC and written with +000.
        If Math.Abs(minutes) > 999 Then
            [date] = [date].ToUniversalTime()
            utcString = "+000"
        Else
            ' A positive offset such as 5 hours 30 minutes gives 330 and the suffix +330.
            If tempTimeSpan.Ticks >= 0 Then
                utcString = "+" + (tempTimeSpan.Ticks / TimeSpan.TicksPerMinute).ToString().PadLeft(3, "0")
            Else
                ' For a negative offset, the minus sign is stripped from the minute text before
                ' padding and then put back. For example, -60 becomes 60, then 060, then -060.
                tempString = minutes.ToString()
                utcString = "-" + tempString.Substring(1, tempString.Length - 1).PadLeft(3, "0")
            End If
        End If
        ' Cast the integer result to a string.
        ' Use the PadLeft function to add any necessary "0"
        dmtfDateTime = dmtfDateTime + [date].Year.ToString.PadLeft(4, "0")
        dmtfDateTime = dmtfDateTime + [date].Month.ToString.PadLeft(2, "0")
        dmtfDateTime = dmtfDateTime + [date].Day.ToString.PadLeft(2, "0")
        dmtfDateTime = dmtfDateTime + [date].Hour.ToString.PadLeft(2, "0")
        dmtfDateTime = dmtfDateTime + [date].Minute.ToString.PadLeft(2, "0")
        dmtfDateTime = dmtfDateTime + [date].Second.ToString.PadLeft(2, "0")
        dmtfDateTime = dmtfDateTime + "."
        ' append microseconds
        ' get the string.  It will be padded on the left with "0", and be 6 digits long.
        tempDateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Ticks times 1000, integer-divided by TicksPerMillisecond (10000), is the tick count
        ' divided by 10, in microseconds. For example, 1234567 ticks give 123456.
        tempUs = ([date].Ticks - tempDateTime.Ticks) * 1000 \ TimeSpan.TicksPerMillisecond
        usString = tempUs.ToString()
        If usString.Length > 6 Then
            usString = usString.Substring(0, 6)
        End If

        dmtfDateTime = dmtfDateTime + usString.PadLeft(6, "0")
        ' Append the UTC string
        dmtfDateTime = dmtfDateTime + utcString
        Return dmtfDateTime
    End Function
	
	<BrowsableAttribute(true)>  _
	Public Sub Delete()
		' Deletes the WMI instance through the bound object. Embedded objects have no bound object
		' to act on.
		PrivateLateBoundObject.Delete
	End Sub
	
	''' <summary>
	''' Typed view over a ManagementObjectCollection. Count and IsSynchronized come from the
	''' underlying collection, while SyncRoot is this wrapper itself.
	''' </summary>
	Public Class LogicalProgramGroupItemCollection
		Implements System.Collections.ICollection
		
		Private objCollection As System.Management.ManagementObjectCollection
		Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
			MyBase.New
			Me.objCollection = objCollection
		End Sub
		
		Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
			Get
				Return Me.objCollection.Count
			End Get
		End Property
		
		Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
			Get
				Return Me.objCollection.IsSynchronized
			End Get
		End Property
		
		Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
			Get
				Return Me
			End Get
		End Property
		
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			' The raw management objects are copied first, then each copied element is replaced in
			' place by a wrapper around it.
			Me.objCollection.CopyTo(array, index)
			Dim nCtr As Integer
			nCtr = index
			' The loop covers exactly the slots the underlying CopyTo filled, from index up to
			' index plus Count.
			Do While (nCtr < (index + Me.objCollection.Count))
				array.SetValue(New LogicalProgramGroupItem(CType(array.GetValue(nCtr),System.Management.ManagementObject)), nCtr)
				nCtr = (nCtr + 1)
			Loop
			Return
		End Sub
		
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			' Wraps the underlying enumerator, so items are converted only as they are read.
			Return New LogicalProgramGroupItemEnumerator(Me.objCollection.GetEnumerator)
		End Function
		
		Public Class LogicalProgramGroupItemEnumerator
			Implements System.Collections.IEnumerator
			
			Private objEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
			Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New
				Me.objEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
				Get
					' Builds a new wrapper on every read of Current. Each wrapper passes through
					' the class check in the ManagementObject constructor.
					Return New LogicalProgramGroupItem(CType(objEnumerator.Current,System.Management.ManagementObject))
				End Get
			End Property
			
			Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
				Return objEnumerator.MoveNext
			End Function
			
			Public Sub Reset() Implements System.Collections.IEnumerator.Reset
				objEnumerator.Reset
				Return
			End Sub
		End Class
	End Class
	
	Public Shared Function GetInstances() As LogicalProgramGroupItemCollection
		' Both scope and options are Nothing, so the main overload picks the scope and sets up
		' default enumeration options.
		Return LogicalProgramGroupItem.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String) As LogicalProgramGroupItemCollection
		Return LogicalProgramGroupItem.GetInstances(CType(Nothing, System.Management.ManagementScope), condition, CType(Nothing, String()))
	End Function
	
	Public Shared Function GetInstances(ByVal selectedProperties() As String) As LogicalProgramGroupItemCollection
		Return LogicalProgramGroupItem.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, String), selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As LogicalProgramGroupItemCollection
		Return LogicalProgramGroupItem.GetInstances(CType(Nothing, System.Management.ManagementScope), condition, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As LogicalProgramGroupItemCollection
		' Scope resolution order: the argument first, then StaticScope, then a new scope on
		' root\CimV2.
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath()
		pathObj.ClassName = "Win32_LogicalProgramGroupItem"
		pathObj.NamespacePath = "root\CimV2"
		Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
		' The default options set EnsureLocatable, so the returned objects carry paths that Put
		' and Delete can use. Options supplied by the caller are used unchanged.
		If (enumOptions Is Nothing) Then
			enumOptions = New System.Management.EnumerationOptions()
			enumOptions.EnsureLocatable = true
		End If
		Return New LogicalProgramGroupItemCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As LogicalProgramGroupItemCollection
		Return LogicalProgramGroupItem.GetInstances(mgmtScope, condition, CType(Nothing, String()))
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As LogicalProgramGroupItemCollection
		Return LogicalProgramGroupItem.GetInstances(mgmtScope, CType(Nothing, String), selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As LogicalProgramGroupItemCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' Builds a WQL select on the class. condition becomes the WHERE text, and
		' selectedProperties limits the columns; Nothing for either means no filter or all
		' properties.
		Dim objectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_LogicalProgramGroupItem", condition, selectedProperties))
		Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions()
		' This path always uses fresh options with EnsureLocatable, and the caller has no way to
		' supply others.
		enumOptions.EnsureLocatable = true
		objectSearcher.Options = enumOptions
		Return New LogicalProgramGroupItemCollection(objectSearcher.Get)
	End Function
	
	<BrowsableAttribute(true)>  _
	Public Shared Function CreateInstance() As LogicalProgramGroupItem
		Dim mgmtScope As System.Management.ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then 
			mgmtScope = New ManagementScope 
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If		
		Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)  
		Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)  
		Return New LogicalProgramGroupItem(tmpMgmtClass.CreateInstance)
	End Function
	
    ''' <summary>
    ''' Delegates every conversion to the standard converter of baseType, except ConvertTo, which
    ''' returns an empty string when the property's ShouldSerialize check reports no value.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As System.Type)
            MyBase.New

            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub


        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function


        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function


        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function


        Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function


        Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function


        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar As Attribute()) As PropertyDescriptorCollection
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

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            If _
             (  Not (context) Is Nothing) AndAlso  Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
	
	<TypeConverter(GetType(ExpandableObjectConverter))>  _
	Public Class ManagementSystemProperties
		Private PrivateLateBoundObject As System.Management.ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
			MyBase.New
			Me.PrivateLateBoundObject = ManagedObject
		End Sub
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property GENUS() As Integer
			Get
				' Each getter reads the named double-underscore property on every call, so values
				' follow the live object.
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
				' Ancestor class names of the object, the same array CheckIfProperClass scans when
				' __CLASS does not match.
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
