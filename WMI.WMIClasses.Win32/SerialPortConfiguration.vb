' Wraps one instance of the WMI class Win32_SerialPortConfiguration in root\CimV2 as a Component,
' exposing its values as typed read-only properties for code and for property grids. Each
' WMI-backed property reads from curObj. curObj is either a ManagementObject bound from a scope,
' path and options or handed in, or an embedded ManagementBaseObject; embedded mode turns Scope,
' Path and CommitObject into no-ops. Constructors and the Path setter check the class through
' CheckIfProperClass, which compares __CLASS and then each __DERIVATION entry, ignoring case. The
' shared GetInstances and CreateInstance pick a scope from the argument, then StaticScope, then a
' new scope on root\CimV2, and the nested collection wraps each result only when it is read. Each
' Is...Null property feeds a private ShouldSerialize function, which WMIValueTypeConverter
' consults to show empty text instead of a default 0 or False.
Imports System.ComponentModel
Imports System.Management


'''	<summary>
'''	    <para>Represents a WMI instance of the 
'''	 Win32_SerialPortConfiguration WMI class</para>
'''	</summary>
Public Class SerialPortConfiguration
	Inherits Component
	
	''' <summary>
	''' Built in every constructor over the same object curObj points at, so system values such as
	''' __PATH always describe the wrapped instance.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	
	''' <summary>
	''' Set only by the constructors that take a path or a ManagementObject; in embedded mode it
	''' stays Nothing, which is why Scope, Path and CommitObject test isEmbedded before touching it.
	''' </summary>
	Private PrivateLateBoundObject As ManagementObject
	
	Private AutoCommitProp As Boolean = true
	
	''' <summary>
	''' Set only by the ManagementBaseObject constructor; it is the object curObj points at in
	''' embedded mode.
	''' </summary>
	Private embeddedObj As ManagementBaseObject
	
	''' <summary>
	''' The single source for every WMI property getter below, whichever constructor ran. It is
	''' Nothing until a constructor assigns it, which matters for ManagementClassName during the
	''' constructor's class check.
	''' </summary>
	Private curObj As ManagementBaseObject
	
	''' <summary>
	''' True only after the ManagementBaseObject constructor; it decides whether Scope and Path
	''' return Nothing and whether CommitObject writes anything.
	''' </summary>
	Private isEmbedded As Boolean = false
	
	''' <summary>
	''' Used by CreateInstance as the namespace of a freshly made scope.
	''' </summary>
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	''' <summary>
	''' Fallback class name for ManagementClassName, and the class path CreateInstance binds to.
	''' </summary>
	Private Shared CreatedClassName As String = "Win32_SerialPortConfiguration"
	
	''' <summary>
	''' Shared by every instance in the process; read only when a shared factory method is given no
	''' scope of its own.
	''' </summary>
	Private Shared statMgmtScope As ManagementScope = Nothing
	
	'''	<summary>
	'''	    Initializes a new instance of the 
	'''	 SerialPortConfiguration class.
	'''	</summary>
	Public Sub New()
		' All three arguments are Nothing, so the class check is skipped and an unbound
		' ManagementObject with default scope and options is created.
		Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
	End Sub
	
	'''	<summary>
	'''	    <para>Initializes a new instance of the 
	'''	 SerialPortConfiguration class.</para>
	'''	</summary>
	Public Sub New(ByVal keyName As String)
		' keyName is the Name key value, for example COM1. ConstructPath calls Replace on it, so
		' Nothing here raises a NullReferenceException before any WMI work.
		Me.New(CType(Nothing, ManagementScope), New ManagementPath(SerialPortConfiguration.ConstructPath(keyName)), CType(Nothing, ObjectGetOptions))
	End Sub
	
	'''	<summary>
	'''	    <para>Initializes a new instance of the 
	'''	 SerialPortConfiguration class.</para>
	'''	</summary>
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyName As String)
		' Same as the key-only constructor, but the caller's scope is used instead of the default.
		Me.New(mgmtScope, New ManagementPath(SerialPortConfiguration.ConstructPath(keyName)), CType(Nothing, ObjectGetOptions))
	End Sub
	
	'''	<summary>
	'''	    Initializes a new instance of the 
	'''	 SerialPortConfiguration class.
	'''	</summary>
	Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		' Routes to the full constructor with default scope; a non-Nothing path is still
		' class-checked there.
		Me.New(CType(Nothing, ManagementScope), path, getOptions)
	End Sub
	
	'''	<summary>
	'''	    Initializes a new instance of the 
	'''	 SerialPortConfiguration class.
	'''	</summary>
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
		' Routes to the full constructor with default get options.
		Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
	End Sub
	
	'''	<summary>
	'''	    <para>Initializes a new instance of the 
	'''	 SerialPortConfiguration class.</para>
	'''	</summary>
	Public Sub New(ByVal path As ManagementPath)
		' Routes to the full constructor with default scope and options.
		Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
	End Sub
	
	'''	<summary>
	'''	    <para>Initializes a new instance of the 
	'''	 SerialPortConfiguration class.</para>
	'''	</summary>
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
		' All path-based constructors end here, so the class check and object creation happen in
		' one place.
		MyBase.New
		' The check runs only for a non-Nothing path. curObj is still Nothing at this point, so
		' ManagementClassName yields the fixed class name and the path must name
		' Win32_SerialPortConfiguration or a class derived from it.
		If ((Not (path) Is Nothing)  _
					AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
			Throw New ArgumentException("Class name does not match.")
		End If
		' The ManagementObject is only described here; it reads from WMI later, on the first
		' property access.
		Me.PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
		Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
		' From here on curObj and PrivateLateBoundObject are the same object, so Put and Delete
		' act on the instance the getters read.
		Me.curObj = Me.PrivateLateBoundObject
	End Sub
	
	'''	<summary>
	'''	    <para>Initializes a new instance of the 
	'''	 SerialPortConfiguration class.</para>
	'''	</summary>
	Public Sub New(ByVal theObject As ManagementObject)
		' Overload resolution sends a ManagementObject here rather than to the
		' ManagementBaseObject constructor, so objects from GetInstances and CreateInstance are
		' wrapped in bound, non-embedded mode.
		MyBase.New
		' Accepts the object if its __CLASS, or any class in its __DERIVATION, equals the expected
		' class name ignoring case; otherwise the constructor throws and no wrapper exists.
		If (CheckIfProperClass(theObject) = true) Then
			Me.PrivateLateBoundObject = theObject
			Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
			Me.curObj = Me.PrivateLateBoundObject
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	'''	<summary>
	'''	    <para>Initializes a new instance of the 
	'''	 SerialPortConfiguration class.</para>
	'''	</summary>
	Public Sub New(ByVal theObject As ManagementBaseObject)
		' Used for plain ManagementBaseObject values, such as embedded objects, that are not
		' ManagementObject instances.
		MyBase.New
		If (CheckIfProperClass(theObject) = true) Then
			' No ManagementObject is kept in this mode; the object is held only as embeddedObj and
			' curObj.
			Me.embeddedObj = theObject
			Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
			Me.curObj = Me.embeddedObj
			Me.isEmbedded = true
		Else
			Throw New ArgumentException("Class name does not match.")
		End If
	End Sub
	
	''' <summary>
	''' Fixed text, not read from the object, so it holds even for embedded objects.
	''' </summary>
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			Return "root\CimV2"
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Starts from the fixed class name so a Nothing or blank __CLASS still yields a usable
			' name.
			Dim strRet As String = CreatedClassName
			If (Not (Me.curObj) Is Nothing) Then
				' A ClassPath check runs before __CLASS is read from the object.
				If (Not (Me.curObj.ClassPath) Is Nothing) Then
					' After construction this is the wrapped object's own class. A later Path
					' change is therefore checked against that class (or its ancestors), not
					' always against the fixed name.
					strRet = CType(Me.curObj("__CLASS"),String)
					If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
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
			' Returns the wrapper built at construction; it always views the same object as
			' curObj.
			Return Me.PrivateSystemProperties
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			' Returns whichever object curObj holds, so in embedded mode it is the
			' ManagementBaseObject and not a ManagementObject.
			Return Me.curObj
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() As ManagementScope
		Get
			' Embedded objects have no scope of their own, so Nothing is returned for them.
			If (Me.isEmbedded = false) Then
				Return Me.PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set
			' In embedded mode an assignment is silently dropped rather than raising an error.
			If (Me.isEmbedded = false) Then
				Me.PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Property AutoCommit() As Boolean
		Get
			' Only stored and returned here; the getters and CommitObject shown do not consult it.
			Return Me.AutoCommitProp
		End Get
		Set
			Me.AutoCommitProp = value
		End Set
	End Property
	
	<Browsable(true)>  _
	Public Property Path() As ManagementPath
		Get
			' Embedded objects have no path of their own, so Nothing is returned for them.
			If (Me.isEmbedded = false) Then
				Return Me.PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			If (Me.isEmbedded = false) Then
				' The new path is checked with default scope and options against the current
				' object's class; a mismatch throws and leaves the old path in place.
				If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
					Throw New ArgumentException("Class name does not match.")
				End If
				Me.PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() As ManagementScope
		Get
			' Shared state: setting it through any reference changes the default scope for all
			' later GetInstances and CreateInstance calls that pass no scope.
			Return SerialPortConfiguration.statMgmtScope
		End Get
		Set
			SerialPortConfiguration.statMgmtScope = value
		End Set
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsAbortReadWriteOnErrorNull() As Boolean
		Get
			' Each Is...Null property separates a missing WMI value from a real False or 0, which
			' the matching typed getter cannot do. The indexer needs the name to exist in the
			' object's property set, so it fails for properties left out of a selectedProperties
			' query.
			If (Me.curObj("AbortReadWriteOnError") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 TypeConverter(GetType(WMIValueTypeConverter)),  _
	 Description("The AbortReadWriteOnError property indicates whether read and write operat"& _ 
		"ions are terminated if an error occurs."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. If TRUE, the driver term"& _ 
		"inates all read and write operations with an error status if an error occurs. The"& _ 
		" driver will not accept any further communications operations until the applicati"& _ 
		"on acknowledges the error.")>  _
	Public ReadOnly Property AbortReadWriteOnError() As Boolean
		Get
			' Convert.ToBoolean(0) is False, so a null AbortReadWriteOnError reads the same as an
			' explicit False; use IsAbortReadWriteOnErrorNull to tell them apart.
			If (Me.curObj("AbortReadWriteOnError") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			End If
			' The boxed WMI boolean is converted to a Boolean here.
			Return CType(Me.curObj("AbortReadWriteOnError"),Boolean)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsBaudRateNull() As Boolean
		Get
			If (Me.curObj("BaudRate") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The BaudRate property indicates the baud (bits per second) rate at which t"& _ 
		"he communications device operates. "&Global.Microsoft.VisualBasic.ChrW(10)&"Example: 9600"),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property BaudRate() As UInt32
		Get
			' A null BaudRate returns 0. Example: a port with no reported rate gives BaudRate 0
			' and IsBaudRateNull True, while a port at 9600 gives 9600 and False.
			If (Me.curObj("BaudRate") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
			End If
			' The boxed uint32 WMI value is converted with CType.
			Return CType(Me.curObj("BaudRate"),UInt32)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsBinaryModeEnabledNull() As Boolean
		Get
			If (Me.curObj("BinaryModeEnabled") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 TypeConverter(GetType(WMIValueTypeConverter)),  _
	 Description("The BinaryModeEnabled property indicates whether binary-mode data transfer"& _ 
		"s are enabled for the serial port. Win32 systems only allow binary transfers thr"& _ 
		"ough serial ports, so this value will always be TRUE.")>  _
	Public ReadOnly Property BinaryModeEnabled() As Boolean
		Get
			' Null maps to False, like the other Boolean getters.
			If (Me.curObj("BinaryModeEnabled") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			End If
			Return CType(Me.curObj("BinaryModeEnabled"),Boolean)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsBitsPerByteNull() As Boolean
		Get
			If (Me.curObj("BitsPerByte") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The BitsPerByte property indicates the number of bits transmitted and rece"& _ 
		"ived for each byte of data for the Win32 serial port. The number may vary with c"& _ 
		"ontrol and error correction bits, such as parity bits."&Global.Microsoft.VisualBasic.ChrW(10)&"Exam"& _ 
		"ple: 8"),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property BitsPerByte() As UInt32
		Get
			' Null maps to 0, so check IsBitsPerByteNull before treating 0 as a real bit count.
			If (Me.curObj("BitsPerByte") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
			End If
			Return CType(Me.curObj("BitsPerByte"),UInt32)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("A short textual description (one-line string) of the CIM_Setting object.")>  _
	Public ReadOnly Property Caption() As String
		Get
			' String properties have no null guard and no Is...Null pair: a null Caption simply
			' comes back as Nothing.
			Return CType(Me.curObj("Caption"),String)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsContinueXMitOnXOffNull() As Boolean
		Get
			If (Me.curObj("ContinueXMitOnXOff") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The ContinueXMitOnXOff property specifies whether data transmissions conti"& _ 
		"nue when the receiving buffer is close to full and an XoffChar character has bee"& _ 
		"n sent to the transmitter."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. If TRUE, tr"& _ 
		"ansmission continues after the input buffer has come within XoffLim bytes of bein"& _ 
		"g full and the driver has transmitted the XoffChar character to stop receiving b"& _ 
		"ytes. If FALSE, transmission does not continue until the input buffer is within "& _ 
		"XonLim bytes of being empty and the driver has transmitted the XonChar character"& _ 
		" to resume reception."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property ContinueXMitOnXOff() As Boolean
		Get
			If (Me.curObj("ContinueXMitOnXOff") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			End If
			' Same null-to-False rule as the other Boolean flags.
			Return CType(Me.curObj("ContinueXMitOnXOff"),Boolean)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsCTSOutflowControlNull() As Boolean
		Get
			If (Me.curObj("CTSOutflowControl") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The CTSOutflowControl property determines whether the Clear To Send (CTS) "& _ 
		"is checked before transmitting data. CTS signals that both devices on the serial"& _ 
		" connection are ready to transfer data. "&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FAL"& _ 
		"SE. If TRUE, data transmission is suspended until CTS signal is given."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property CTSOutflowControl() As Boolean
		Get
			If (Me.curObj("CTSOutflowControl") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			End If
			' Null reads as False; IsCTSOutflowControlNull shows whether the value was actually
			' reported.
			Return CType(Me.curObj("CTSOutflowControl"),Boolean)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("A textual description of the CIM_Setting object.")>  _
	Public ReadOnly Property Description() As String
		Get
			' Returns Nothing when WMI has no Description value.
			Return CType(Me.curObj("Description"),String)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsDiscardNULLBytesNull() As Boolean
		Get
			If (Me.curObj("DiscardNULLBytes") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 TypeConverter(GetType(WMIValueTypeConverter)),  _
	 Description("The DiscardNULLBytes property determines whether to discard NULL bytes (ch"& _ 
		"aracters) when they are received."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. If TR"& _ 
		"UE, NULL bytes are discarded.")>  _
	Public ReadOnly Property DiscardNULLBytes() As Boolean
		Get
			If (Me.curObj("DiscardNULLBytes") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			End If
			' Null reads as False.
			Return CType(Me.curObj("DiscardNULLBytes"),Boolean)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsDSROutflowControlNull() As Boolean
		Get
			If (Me.curObj("DSROutflowControl") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 TypeConverter(GetType(WMIValueTypeConverter)),  _
	 Description("The DSROutflowControl property determines whether data outflow control is "& _ 
		"enabled when there is a Data Set Ready (DSR) condition. DSR signals that the con"& _ 
		"nection has been established by the devices on the serial connection."&Global.Microsoft.VisualBasic.ChrW(10)&"Val"& _ 
		"ues: TRUE or FALSE. If TRUE, DSR data transmission is suspended until DSR signal"& _ 
		" is given.")>  _
	Public ReadOnly Property DSROutflowControl() As Boolean
		Get
			If (Me.curObj("DSROutflowControl") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			End If
			' Null reads as False.
			Return CType(Me.curObj("DSROutflowControl"),Boolean)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsDSRSensitivityNull() As Boolean
		Get
			If (Me.curObj("DSRSensitivity") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 TypeConverter(GetType(WMIValueTypeConverter)),  _
	 Description("The DSRSensitivity property specifies whether the communications driver is"& _ 
		" sensitive to the state of the DSR signal. "&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or F"& _ 
		"ALSE. If TRUE, the driver ignores any bytes received, unless the DSR modem input"& _ 
		" line is high.")>  _
	Public ReadOnly Property DSRSensitivity() As Boolean
		Get
			If (Me.curObj("DSRSensitivity") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			End If
			' Null reads as False.
			Return CType(Me.curObj("DSRSensitivity"),Boolean)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The DTRFlowControlType property specifies the use of the data-terminal-rea"& _ 
		"dy (DTR) flow control after a connection has been established. After a communica"& _ 
		"tion line has been established the DTR can be left in the following states: enab"& _ 
		"led, to show that the connection is still active; disabled, to ignore the DTR on"& _ 
		"ce received; or it can be used as a data flow control flag.")>  _
	Public ReadOnly Property DTRFlowControlType() As String
		Get
			' Returned as the raw string WMI supplies; nothing here checks it against the states
			' named in the description.
			Return CType(Me.curObj("DTRFlowControlType"),String)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsEOFCharacterNull() As Boolean
		Get
			If (Me.curObj("EOFCharacter") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The EOFCharacter property specifies the value of the character used to sign"& _ 
		"al the end of data. ."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: ^Z"),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property EOFCharacter() As UInt32
		Get
			' The character comes back as its numeric code in a UInt32, not as a Char; null reads
			' as 0.
			If (Me.curObj("EOFCharacter") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
			End If
			Return CType(Me.curObj("EOFCharacter"),UInt32)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsErrorReplaceCharacterNull() As Boolean
		Get
			If (Me.curObj("ErrorReplaceCharacter") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The ErrorReplaceCharacter property specifies the value of the character us"& _ 
		"ed to replace bytes received with a parity error. "&Global.Microsoft.VisualBasic.ChrW(10)&"Example:"& _ 
		" ^C"),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property ErrorReplaceCharacter() As UInt32
		Get
			If (Me.curObj("ErrorReplaceCharacter") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
			End If
			' Numeric character code; null reads as 0.
			Return CType(Me.curObj("ErrorReplaceCharacter"),UInt32)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsErrorReplacementEnabledNull() As Boolean
		Get
			If (Me.curObj("ErrorReplacementEnabled") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 TypeConverter(GetType(WMIValueTypeConverter)),  _
	 Description("The ErrorReplacementEnabled specifies whether bytes received with parity e"& _ 
		"rrors are replaced with the ErrorReplaceCharacter value. Characters with parity "& _ 
		"errors are only replaced if this member is TRUE and the parity is enabled.")>  _
	Public ReadOnly Property ErrorReplacementEnabled() As Boolean
		Get
			If (Me.curObj("ErrorReplacementEnabled") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			End If
			' Null reads as False.
			Return CType(Me.curObj("ErrorReplacementEnabled"),Boolean)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsEventCharacterNull() As Boolean
		Get
			If (Me.curObj("EventCharacter") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 TypeConverter(GetType(WMIValueTypeConverter)),  _
	 Description("The EventCharacter specifies the value of the control character that is us"& _ 
		"ed to signal an event, such as end of file."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: ^e")>  _
	Public ReadOnly Property EventCharacter() As UInt32
		Get
			If (Me.curObj("EventCharacter") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
			End If
			' Numeric character code; null reads as 0.
			Return CType(Me.curObj("EventCharacter"),UInt32)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsIsBusyNull() As Boolean
		Get
			If (Me.curObj("IsBusy") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The IsBusy property determines whether the serial port is busy."&Global.Microsoft.VisualBasic.ChrW(10)&"Val"& _ 
		"ues: TRUE or FALSE. If TRUE, the serial port is busy."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property IsBusy() As Boolean
		Get
			If (Me.curObj("IsBusy") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			End If
			' Null reads as False, the same as a port reported as not busy.
			Return CType(Me.curObj("IsBusy"),Boolean)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The Name property indicates the name of the Win32 serial port."&Global.Microsoft.VisualBasic.ChrW(10)&"Examp"& _ 
		"le: COM1")>  _
	Public ReadOnly Property Name() As String
		Get
			' Name is the key used by ConstructPath, so this value, fed to the keyName
			' constructor, rebinds to the same instance.
			Return CType(Me.curObj("Name"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The Parity property specifies the method of parity checking to be used. Par"& _ 
		"ity is used as an error checking technique where an extra parity bit is included"& _ 
		" with every unit of data. If even parity is used, the parity bit is used to make"& _ 
		" the total count of bits set an even number. The receiver can then verify the va"& _ 
		"lidity of the data by counting the bits that are set. Odd parity, sets the parit"& _ 
		"y bit so that the count of bits set is an odd number. Mark parity always leaves "& _ 
		"the parity bit set to 1, while space parity always leaves the parity bit set to "& _ 
		"0."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: Even")>  _
	Public ReadOnly Property Parity() As String
		Get
			' Returned as a string, for example Even; no mapping to an enumeration is done.
			Return CType(Me.curObj("Parity"),String)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsParityCheckEnabledNull() As Boolean
		Get
			If (Me.curObj("ParityCheckEnabled") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 TypeConverter(GetType(WMIValueTypeConverter)),  _
	 Description("The ParityCheckEnabled property determines whether parity checking is enabl"& _ 
		"ed."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. If TRUE, parity checking is enabled."& _ 
		"")>  _
	Public ReadOnly Property ParityCheckEnabled() As Boolean
		Get
			If (Me.curObj("ParityCheckEnabled") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			End If
			Return CType(Me.curObj("ParityCheckEnabled"),Boolean)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The RTSFlowControlType property specifies the  request-to-send (RTS) flow "& _ 
		"control. RTS is used to signal that data is available for transmission. Uses of "& _ 
		"this member include:"&Global.Microsoft.VisualBasic.ChrW(10)&"Disable - RTS is ignored after the first RT"& _ 
		"S signal is received."&Global.Microsoft.VisualBasic.ChrW(10)&"Enable - RTS is left on for the data trans"& _ 
		"fer session."&Global.Microsoft.VisualBasic.ChrW(10)&"Handshake - RTS is turned off if the transmission b"& _ 
		"uffer is more than three-quarters full, and RTS is turned on when the buffer is l"& _ 
		"ess than one-half full."&Global.Microsoft.VisualBasic.ChrW(10)&"Toggle - RTS is turned on if there is an"& _ 
		"y data buffered for transmission."&Global.Microsoft.VisualBasic.ChrW(10)&"")>  _
	Public ReadOnly Property RTSFlowControlType() As String
		Get
			Return CType(Me.curObj("RTSFlowControlType"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The identifier by which the CIM_Setting object is known.")>  _
	Public ReadOnly Property SettingID() As String
		Get
			' Returns Nothing when WMI has no SettingID value.
			Return CType(Me.curObj("SettingID"),String)
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The StopBits specifies the number of stop bits to be used. StopBits separat"& _ 
		"e each unit of data on an asynchronous serial connection. They are also sent con"& _ 
		"tinuously when no data is available for transmission."&Global.Microsoft.VisualBasic.ChrW(10)&"Example:"& _ 
		" 1")>  _
	Public ReadOnly Property StopBits() As String
		Get
			' Kept as a string even though the example value is numeric.
			Return CType(Me.curObj("StopBits"),String)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsXOffCharacterNull() As Boolean
		Get
			If (Me.curObj("XOffCharacter") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The XOffCharacter property specifies the value of the XOFF character for bo"& _ 
		"th transmission and reception. XOFF is a software control to stop the transmissi"& _ 
		"on of data (whereas RTS and CTS are hardware controls). XON resumes the transmis"& _ 
		"sion."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property XOffCharacter() As UInt32
		Get
			If (Me.curObj("XOffCharacter") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
			End If
			' Numeric character code; null reads as 0.
			Return CType(Me.curObj("XOffCharacter"),UInt32)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsXOffXMitThresholdNull() As Boolean
		Get
			If (Me.curObj("XOffXMitThreshold") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The XOffXMitThreshold property specifies the maximum number of bytes allowe"& _ 
		"d in the input buffer before the XOFF character is sent."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property XOffXMitThreshold() As UInt32
		Get
			If (Me.curObj("XOffXMitThreshold") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
			End If
			' Null reads as 0, indistinguishable from a threshold of zero without
			' IsXOffXMitThresholdNull.
			Return CType(Me.curObj("XOffXMitThreshold"),UInt32)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsXOnCharacterNull() As Boolean
		Get
			If (Me.curObj("XOnCharacter") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The XOnCharacter property specifies the value of the XON character for both"& _ 
		" transmission and reception. XON is a software control to resume the transmissio"& _ 
		"n of data (whereas RTS and CTS are hardware controls). XOFF stops the transmissi"& _ 
		"on."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property XOnCharacter() As UInt32
		Get
			If (Me.curObj("XOnCharacter") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
			End If
			' Numeric character code; null reads as 0.
			Return CType(Me.curObj("XOnCharacter"),UInt32)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsXOnXMitThresholdNull() As Boolean
		Get
			If (Me.curObj("XOnXMitThreshold") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The XOnXMitThreshold property specifies the minimum number of bytes allowed"& _ 
		" in the input buffer before the XON character is sent. This member works in conj"& _ 
		"unction with XOffXMitThreshold to regulate the rate at which data is transferred"& _ 
		"."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property XOnXMitThreshold() As UInt32
		Get
			If (Me.curObj("XOnXMitThreshold") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
			End If
			' Null reads as 0; IsXOnXMitThresholdNull tells the two apart.
			Return CType(Me.curObj("XOnXMitThreshold"),UInt32)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsXOnXOffInFlowControlNull() As Boolean
		Get
			If (Me.curObj("XOnXOffInFlowControl") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The XOnXOffInFlowControl property specifies whether XON/XOFF flow control "& _ 
		"is used during reception."&Global.Microsoft.VisualBasic.ChrW(10)&"Values TRUE or FALSE. If TRUE the XOf"& _ 
		"fCharacter is sent when the input buffer comes within XOffXMitThreshold bytes of "& _ 
		"being full, and the XOnCharacter is sent when the input buffer comes within XOnX"& _ 
		"MitThreshold bytes of being empty."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property XOnXOffInFlowControl() As UInt32
		Get
			If (Me.curObj("XOnXOffInFlowControl") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
			End If
			' Returned as a UInt32, with null reading as 0.
			Return CType(Me.curObj("XOnXOffInFlowControl"),UInt32)
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsXOnXOffOutFlowControlNull() As Boolean
		Get
			If (Me.curObj("XOnXOffOutFlowControl") Is Nothing) Then
				Return true
			End If
			Return false
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
	 Description("The XOnXOffOutFlowControl specifies whether XON/XOFF flow control is used d"& _ 
		"uring transmission."&Global.Microsoft.VisualBasic.ChrW(10)&"Values TRUE or FALSE. If TRUE, transmissio"& _ 
		"n stops when the XOffCharacter is received and starts again when the XonCharacte"& _ 
		"r is received."),  _
	 TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property XOnXOffOutFlowControl() As UInt32
		Get
			If (Me.curObj("XOnXOffOutFlowControl") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
			End If
			' Returned as a UInt32, with null reading as 0.
			Return CType(Me.curObj("XOnXOffOutFlowControl"),UInt32)
		End Get
	End Property
	
	''' <summary>
	''' The cheap test compares the path's class name with ManagementClassName. Example: a path from
	''' ConstructPath("COM1") has class Win32_SerialPortConfiguration and passes at once with no WMI
	''' call.
	''' </summary>
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		If ((Not (path) Is Nothing)  _
					AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' Any other class name, such as a subclass or a relative path, is resolved by building
			' a ManagementObject and inspecting its system properties, which reads the object from
			' WMI and can fail if it does not exist.
			Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	''' <summary>
	''' Works on any ManagementBaseObject, so both bound and embedded objects are checked the same
	''' way.
	''' </summary>
	Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
		' The direct match compares __CLASS case-insensitively with the invariant culture, so
		' win32_serialportconfiguration is accepted too.
		If ((Not (theObj) Is Nothing)  _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' __DERIVATION lists the object's ancestor classes; a derived class passes when any of
			' them equals the expected name.
			Dim parents As Array = CType(theObj("__DERIVATION"),Array)
			If (Not (parents) Is Nothing) Then
				Dim count As Integer = 0
				count = 0
				' Linear walk over the ancestors, stopping at the first case-insensitive match.
				Do While (count < parents.Length)
					If (String.Compare(CType(parents.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
					count = (count + 1)
				Loop
			End If
		End If
		' Reached when neither __CLASS nor any ancestor matches, or __DERIVATION is absent.
		Return false
	End Function
	
	''' <summary>
	''' The component model looks up a method named ShouldSerialize plus the property name, private
	''' or not, and uses it for PropertyDescriptor.ShouldSerializeValue. WMIValueTypeConverter calls
	''' that to blank out null values.
	''' </summary>
	Private Function ShouldSerializeAbortReadWriteOnError() As Boolean
		If (Me.IsAbortReadWriteOnErrorNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Example: a null BaudRate makes this False, so the converter shows an empty cell; a real 0
	''' makes it True and the grid shows 0.
	''' </summary>
	Private Function ShouldSerializeBaudRate() As Boolean
		If (Me.IsBaudRateNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' False only when BinaryModeEnabled is null in WMI.
	''' </summary>
	Private Function ShouldSerializeBinaryModeEnabled() As Boolean
		If (Me.IsBinaryModeEnabledNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeBitsPerByte() As Boolean
		If (Me.IsBitsPerByteNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeContinueXMitOnXOff() As Boolean
		If (Me.IsContinueXMitOnXOffNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeCTSOutflowControl() As Boolean
		If (Me.IsCTSOutflowControlNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeDiscardNULLBytes() As Boolean
		If (Me.IsDiscardNULLBytesNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeDSROutflowControl() As Boolean
		If (Me.IsDSROutflowControlNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeDSRSensitivity() As Boolean
		If (Me.IsDSRSensitivityNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeEOFCharacter() As Boolean
		If (Me.IsEOFCharacterNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeErrorReplaceCharacter() As Boolean
		If (Me.IsErrorReplaceCharacterNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeErrorReplacementEnabled() As Boolean
		If (Me.IsErrorReplacementEnabledNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeEventCharacter() As Boolean
		If (Me.IsEventCharacterNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Note the doubled prefix: the null test for the IsBusy property is IsIsBusyNull.
	''' </summary>
	Private Function ShouldSerializeIsBusy() As Boolean
		If (Me.IsIsBusyNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' False only when ParityCheckEnabled is null, so a genuine False is still shown.
	''' </summary>
	Private Function ShouldSerializeParityCheckEnabled() As Boolean
		If (Me.IsParityCheckEnabledNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeXOffCharacter() As Boolean
		If (Me.IsXOffCharacterNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeXOffXMitThreshold() As Boolean
		If (Me.IsXOffXMitThresholdNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeXOnCharacter() As Boolean
		If (Me.IsXOnCharacterNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeXOnXMitThreshold() As Boolean
		If (Me.IsXOnXMitThresholdNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeXOnXOffInFlowControl() As Boolean
		If (Me.IsXOnXOffInFlowControlNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Last of the pairs; only numeric and Boolean properties have one, string properties never
	''' blank out.
	''' </summary>
	Private Function ShouldSerializeXOnXOffOutFlowControl() As Boolean
		If (Me.IsXOnXOffOutFlowControlNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	'''	<summary>
	'''	    <para>Commits the object.</para>
	'''	</summary>
	<Browsable(true)>  _
	Public Sub CommitObject()
		' Put writes the bound object's current property values back to WMI. Embedded objects have
		' no path of their own, so nothing is written for them.
		If (Me.isEmbedded = false) Then
			Me.PrivateLateBoundObject.Put
		End If
	End Sub
	
	''' <summary>
	''' Shared helper for the keyName constructors; keyName must not be Nothing because Replace is
	''' called on it.
	''' </summary>
	Private Shared Function ConstructPath(ByVal keyName As String) As String
		Dim strPath As String = "root\CimV2:Win32_SerialPortConfiguration"
		' Builds the key path from the Name key. Example: keyName COM1 gives
		' root\CimV2:Win32_SerialPortConfiguration.Name="COM1". keyName is inserted between
		' double quotes, with backslashes and quotes escaped.
		strPath = String.Concat(strPath, String.Concat(".Name=", String.Concat("""", String.Concat(keyName.Replace("\", "\\").Replace("""", "\"""), """"))))
		' Example: a key of A"B yields Name="A\"B", so the quote cannot end the key value early.
		Return strPath
	End Function
	
	''' <summary>
	''' Enumerates every instance through the enumeration overload, with no WQL query.
	''' </summary>
	Public Shared Function GetInstances() As SerialPortConfigurationCollection
		Return SerialPortConfiguration.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function
	
	''' <summary>
	''' condition is a WQL WHERE clause without the keyword, for example Name='COM1'.
	''' </summary>
	Public Shared Function GetInstances(ByVal condition As String) As SerialPortConfigurationCollection
		Return SerialPortConfiguration.GetInstances(Nothing, condition, Nothing)
	End Function
	
	''' <summary>
	''' Limits which properties are fetched; reading any other property on the returned wrappers
	''' then fails.
	''' </summary>
	Public Shared Function GetInstances(ByVal selectedProperties() As String) As SerialPortConfigurationCollection
		Return SerialPortConfiguration.GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SerialPortConfigurationCollection
		Return SerialPortConfiguration.GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As SerialPortConfigurationCollection
		' Scope choice: the argument first, then StaticScope, then a new default scope pointed at
		' root\CimV2.
		If (mgmtScope Is Nothing) Then
			If (Not (SerialPortConfiguration.statMgmtScope) Is Nothing) Then
				mgmtScope = SerialPortConfiguration.statMgmtScope
			Else
				' A new ManagementScope defaults to the local machine, so only the namespace is
				' set.
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			End If
		End If
		' A class path, not an instance path: it names Win32_SerialPortConfiguration so the class
		' can list its instances.
		Dim pathObj As ManagementPath = New ManagementPath
		pathObj.ClassName = "Win32_SerialPortConfiguration"
		pathObj.NamespacePath = "root\CimV2"
		Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
		' Caller-supplied options are used as they are; only the default options get
		' EnsureLocatable, which asks WMI to return objects with full paths so their wrappers can
		' later Put or Delete.
		If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions
			enumOptions.EnsureLocatable = true
		End If
		' The raw collection is wrapped; wrappers are created only as items are read through it.
		Return New SerialPortConfigurationCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As SerialPortConfigurationCollection
		Return SerialPortConfiguration.GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As SerialPortConfigurationCollection
		Return SerialPortConfiguration.GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	''' <summary>
	''' Query route used by every overload that takes a condition or selectedProperties.
	''' </summary>
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SerialPortConfigurationCollection
		If (mgmtScope Is Nothing) Then
			If (Not (SerialPortConfiguration.statMgmtScope) Is Nothing) Then
				mgmtScope = SerialPortConfiguration.statMgmtScope
			Else
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			End If
		End If
		' SelectQuery builds WQL from class, condition and property list. Example: condition
		' Name='COM1' with {"BaudRate"} gives select BaudRate from Win32_SerialPortConfiguration
		' where Name='COM1'; a Nothing condition drops the WHERE, and a Nothing list selects all
		' properties.
		Dim objectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SerialPortConfiguration", condition, selectedProperties))
		' Unlike the enumeration overload, callers cannot pass options here; EnsureLocatable is
		' always set.
		Dim enumOptions As EnumerationOptions = New EnumerationOptions
		enumOptions.EnsureLocatable = true
		objectSearcher.Options = enumOptions
		Return New SerialPortConfigurationCollection(objectSearcher.Get)
	End Function
	
	'''	<summary>
	'''	    <para>Creates a Win32_SerialPortConfiguration object.</para>
	'''	</summary>
	<Browsable(true)>  _
	Public Shared Function CreateInstance() As SerialPortConfiguration
		' Same scope order as GetInstances, except no scope argument exists, so StaticScope or a
		' new scope on CreatedWmiNamespace is used.
		Dim mgmtScope As ManagementScope = Nothing
		If (SerialPortConfiguration.statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope
			mgmtScope.Path.NamespacePath = SerialPortConfiguration.CreatedWmiNamespace
		Else
			mgmtScope = SerialPortConfiguration.statMgmtScope
		End If
		Dim mgmtPath As ManagementPath = New ManagementPath(SerialPortConfiguration.CreatedClassName)
		Dim mgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
		' CreateInstance yields an unsaved ManagementObject, so the wrapper is in bound mode and
		' its class check passes on __CLASS. Nothing exists in WMI until CommitObject calls Put.
		Return New SerialPortConfiguration(mgmtClass.CreateInstance)
	End Function
	
	'''	<summary>
	'''	    <para>Deletes an instance of the Win32_SerialPortConfiguration.</para>
	'''	</summary>
	<Browsable(true)>  _
	Public Sub Delete()
		' Removes the instance from WMI through the bound object; the wrapper's cached values stay
		' readable afterwards.
		Me.PrivateLateBoundObject.Delete
	End Sub
	
	'''	<summary>
	'''	    <para>Represents a collection of 
	'''	 Win32_SerialPortConfiguration objects.</para>
	'''	</summary>
	Public Class SerialPortConfigurationCollection
		Implements System.Collections.ICollection
		
		''' <summary>
		''' The raw results from WMI; every member of this class delegates to it, adding wrappers
		''' only on read.
		''' </summary>
		Private ObjectCollection As ManagementObjectCollection
		
		Public Sub New(ByVal objCollection As ManagementObjectCollection)
			Me.ObjectCollection = objCollection
		End Sub
		
		Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
			Get
				Return Me.ObjectCollection.Count
			End Get
		End Property
		
		Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
			Get
				Return Me.ObjectCollection.IsSynchronized
			End Get
		End Property
		
		Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
			Get
				' The wrapper itself is the lock object, not the underlying collection.
				Return Me
			End Get
		End Property
		
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			' Raw ManagementObjects are copied first; the loop below then replaces each copied
			' slot in place.
			Me.ObjectCollection.CopyTo(array, index)
			Dim i As Integer
			' Covers exactly the copied range. Example: index 2 with 3 results visits slots 2, 3
			' and 4.
			For i = index To (index + Me.ObjectCollection.Count - 1)
				' Each copied slot is overwritten with a wrapper around the ManagementObject just
				' copied into it. The array must therefore accept both ManagementObject and
				' SerialPortConfiguration values, for example an Object array.
				array.SetValue(New SerialPortConfiguration(CType(array.GetValue(i),ManagementObject)), i)
			Next i
		End Sub
		
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			' Each GetEnumerator call starts a new enumeration of the underlying results.
			Return New SerialPortConfigurationEnumerator(Me.ObjectCollection.GetEnumerator)
		End Function
		
		Public Class SerialPortConfigurationEnumerator
			Implements System.Collections.IEnumerator
			
			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				Me.ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
				Get
					' A new wrapper is built on every read of Current, so two reads return
					' distinct wrappers over the same ManagementObject; its class check can throw
					' here for a foreign object.
					Return New SerialPortConfiguration(CType(Me.ObjectEnumerator.Current,ManagementObject))
				End Get
			End Property
			
			Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
				' Advancing and resetting are left entirely to the underlying enumerator.
				Return Me.ObjectEnumerator.MoveNext
			End Function
			
			Public Sub Reset() Implements System.Collections.IEnumerator.Reset
				Me.ObjectEnumerator.Reset
			End Sub
		End Class
	End Class
	
	''' <summary>
	''' Named by the TypeConverter attribute on the Boolean and UInt32 properties. The component
	''' model builds it with the property's type, which is why its only constructor takes a Type.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		Private baseConverter As TypeConverter
		
		Public Sub New(ByVal baseType As Type)
			' Example: a UInt32 property such as BaudRate gets the standard UInt32 converter, and
			' a Boolean one the Boolean converter.
			Me.baseConverter = TypeDescriptor.GetConverter(baseType)
		End Sub
		
		''' <summary>
		''' This and the members up to GetStandardValuesSupported forward unchanged to the base
		''' converter, so only ConvertTo differs from standard behaviour.
		''' </summary>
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
		
		Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
			Return Me.baseConverter.GetStandardValues(context)
		End Function
		
		Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetStandardValuesExclusive(context)
		End Function
		
		Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return Me.baseConverter.GetStandardValuesSupported(context)
		End Function
		
		Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
			' When the property's ShouldSerialize function reports a null WMI value, empty text is
			' returned instead of the getter's 0 or False. Example: a null BaudRate shows as
			' blank, a real 9600 shows as 9600.
			If ((Not (context) Is Nothing)  _
						AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
				Return ""
			End If
			' Without a context, such as a direct call from code, the value is always converted
			' normally.
			Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	''' <summary>
	''' Exposes the double-underscore WMI system properties of the wrapped object; the converter
	''' lets a property grid expand it as a nested node.
	''' </summary>
	<TypeConverter(GetType(ExpandableObjectConverter))>  _
	Public Class ManagementSystemProperties
		
		''' <summary>
		''' Shares the wrapped object with the outer class, so it reflects the bound or embedded
		''' object alike.
		''' </summary>
		Private PrivateLateBoundObject As ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As ManagementBaseObject)
			MyBase.New
			Me.PrivateLateBoundObject = ManagedObject
		End Sub
		
		<Browsable(true)>  _
		Public ReadOnly Property [GENUS]() As Integer
			Get
				' Each getter reads one system property by name and casts it; there is no null
				' handling, so a missing value surfaces as Nothing or a cast result.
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
				' The same ancestor list that CheckIfProperClass scans when __CLASS does not
				' match.
				Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property
		
		<Browsable(true)>  _
		Public ReadOnly Property [SERVER]() As String
			Get
				' Name of the machine that supplied the object.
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
				' The full object path as a string, separate from the outer Path property, which
				' returns a ManagementPath.
				Return CType(Me.PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
End Class
