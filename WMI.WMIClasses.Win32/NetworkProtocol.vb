' Wraps one instance of the WMI class Win32_NetworkProtocol in the root\CimV2 namespace as a
' designer-friendly Component with read-only, null-aware typed properties. Constructors either
' bind a ManagementObject by path, key or existing object, or hold an embedded
' ManagementBaseObject, and in both cases curObj is the object every property getter indexes by
' WMI property name. Each nullable property has an Is...Null check and a ShouldSerialize...
' function, which WMIValueTypeConverter consults so null values show blank rather than False or 0.
' Shared GetInstances overloads query WMI through a passed scope, the shared StaticScope, or a
' fresh root\CimV2 scope, and return a collection whose enumerator wraps each result. ToDateTime
' and ToDmtfDateTime convert between DMTF datetime strings and local DateTime values.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
Imports System.ComponentModel.Design.Serialization
Imports System.Reflection
Imports System.Text
Imports System.Globalization


'<remarks>
'The Win32_NetworkProtocol WMI class represents a standard or non-standard network protocol. For example, a Win32_NetworkProtocol instance could represent TCP/IP.
'</remarks>
Public Class NetworkProtocol
	Inherits Component
	
	''' <summary>
	''' Reads the system properties (__CLASS, __PATH and the like) from the same object that curObj
	''' points at.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties 
	''' <summary>
	''' Set only by the constructors that bind a ManagementObject; the embedded constructor leaves
	''' it Nothing, which is why Scope, Path and CommitObject test isEmbedded before touching it.
	''' </summary>
	Private PrivateLateBoundObject As System.Management.ManagementObject
	
	''' <summary>
	''' Backing store for AutoCommit; starts True.
	''' </summary>
	Private AutoCommitProp As Boolean = True
	''' <summary>
	''' Set only by the ManagementBaseObject constructor, for objects that are not bound to a WMI
	''' path.
	''' </summary>
	Private embeddedObj As System.Management.ManagementBaseObject
	''' <summary>
	''' The single source for every typed property getter; it aliases either PrivateLateBoundObject
	''' or embeddedObj, depending on which constructor ran.
	''' </summary>
	Private curObj As System.Management.ManagementBaseObject
	''' <summary>
	''' True only after the ManagementBaseObject constructor; when True, Scope and Path return
	''' Nothing, their setters are ignored, and CommitObject does nothing.
	''' </summary>
	Private isEmbedded As Boolean = False
			
	''' <summary>
	''' Read by CreateInstance to build a default scope when StaticScope is unset.
	''' </summary>
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	''' <summary>
	''' Fallback for ManagementClassName whenever no object is bound or its __CLASS is empty;
	''' CreateInstance also uses it to locate the class.
	''' </summary>
	Private Shared CreatedClassName As String = "Win32_NetworkProtocol"
	
	''' <summary>
	''' Shared by every instance and every caller in the process; Nothing means each GetInstances or
	''' CreateInstance call that gets no scope builds its own root\CimV2 scope.
	''' </summary>
	Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
	
	''' <summary>
	''' Passes a Nothing path, so the class check is skipped and an unbound ManagementObject is
	''' created.
	''' </summary>
	Public Sub New()
		Me.New(Nothing, Nothing, Nothing)
	End Sub
	
	''' <summary>
	''' ConstructPath turns the key into a full object path; for example, keyName Foo becomes
	''' root\CimV2:Win32_NetworkProtocol.Name="Foo". keyName must not be Nothing, since
	''' ConstructPath calls Replace on it.
	''' </summary>
	Public Sub New(keyName As String)
		Me.New(Nothing, New System.Management.ManagementPath(NetworkProtocol.ConstructPath(keyName)), Nothing)
	End Sub
	
	Public Sub New(mgmtScope As System.Management.ManagementScope, keyName As String)
		Me.New(mgmtScope, New System.Management.ManagementPath(NetworkProtocol.ConstructPath(keyName)), Nothing)
	End Sub
	
	''' <summary>
	''' Uses no explicit scope, leaving the ManagementObject to its default scope resolution.
	''' </summary>
	Public Sub New(path As System.Management.ManagementPath, getOptions As System.Management.ObjectGetOptions) 
		Me.New(Nothing, path, getOptions)
	End Sub
	
	''' <summary>
	''' Binds with default get options.
	''' </summary>
	Public Sub New(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath)
		Me.New(mgmtScope, path, Nothing)
	End Sub
	
	''' <summary>
	''' Binds with no explicit scope and default options.
	''' </summary>
	Public Sub New(path As System.Management.ManagementPath)
		Me.New(Nothing, path, Nothing)
	End Sub
	
	''' <summary>
	''' Every path-, key- and scope-based constructor ends here.
	''' </summary>
	Public Sub New(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, getOptions As System.Management.ObjectGetOptions)
		MyBase.New
		' The class check runs only when a path is given, and it runs before curObj is set, so
		' ManagementClassName yields the fixed Win32_NetworkProtocol name for the comparison. A
		' path to any other class, unless that class derives from it, throws.
		If ((Not (path) Is Nothing)  _
					AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
			Throw New System.ArgumentException("Class name does not match.")
		End If
		' The object and its system-property view are built only after validation, so a failed
		' check leaves no partly built binding behind.
		PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub
	
	''' <summary>
	''' Accepts an already fetched instance whose __CLASS, or any entry of __DERIVATION, matches
	''' Win32_NetworkProtocol case-insensitively; anything else throws ArgumentException.
	''' </summary>
	Public Sub New(theObject As System.Management.ManagementObject)
		MyBase.New
		If (CheckIfProperClass(theObject) = True) Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	''' <summary>
	''' Chosen for ManagementBaseObject arguments that are not statically typed as ManagementObject,
	''' such as embedded objects. The wrapper then reads values but cannot report a scope or path,
	''' or commit.
	''' </summary>
	Public Sub New(theObject As System.Management.ManagementBaseObject)
		MyBase.New
		If (CheckIfProperClass(theObject) = True) Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = True
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	'''<summary>
	'''The property that returns the namespace the object resides in.
	'''</summary>
	<BrowsableAttribute(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			' A constant, so it does not reflect the namespace of the object that is actually
			' bound.
			Return "root\CimV2"
		End Get
	End Property
	
	'''<summary>
	'''The property that returns the class name for this object.
	'''</summary>
	<BrowsableAttribute(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ManagementClassName() As String
		Get
			' Starts from the fixed class name, so an unbound or embedded-but-empty object still
			' reports Win32_NetworkProtocol.
			Dim strRet As String = CreatedClassName
			If (Not (curObj) Is Nothing) Then
				' ClassPath is checked first so that __CLASS is read only from an object that has
				' a class path.
				If (Not (curObj.ClassPath) Is Nothing) Then
					' For an instance of a derived class this returns the derived class name,
					' which CheckIfProperClass then uses when the Path setter validates a new
					' path.
					strRet = CType(curObj("__CLASS"),String)
					If ((strRet Is Nothing)  _
								OrElse (strRet = String.Empty)) Then
						' A null or empty __CLASS falls back to the fixed name.
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property
	
	'''<summary>
	'''The property that returns the system properties for this object.
	'''</summary>
	<BrowsableAttribute(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property
	
	''' <summary>
	''' Hands callers the raw WMI object in either mode, which is the only way here to reach
	''' properties that the typed members do not expose.
	''' </summary>
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property
	
	'''<summary>
	'''The property that returns the Namespace of this object.
	'''</summary>
	<BrowsableAttribute(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() As System.Management.ManagementScope
		Get
			' An embedded object has no bound ManagementObject, so it has no scope to report.
			If (isEmbedded = false) Then
				Return PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set
			' Setting the scope of an embedded wrapper is silently ignored.
			If (isEmbedded = false) Then
				PrivateLateBoundObject.Scope = value
			End If
		End Set
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
	''' <summary>
	''' Path is visible in designers, unlike AutoCommit and LateBoundObject.
	''' </summary>
	<BrowsableAttribute(true)>  _
	Public Property Path() As System.Management.ManagementPath
		Get
			If (isEmbedded = false) Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			' The new path is validated with no scope and default options; a mismatch throws
			' before the path changes, and embedded wrappers ignore the assignment.
			If (isEmbedded = false) Then
				' curObj is already set at this point, so the comparison uses the current object's
				' __CLASS; for a derived instance, a path naming the base class takes the slower
				' fetch-and-check route.
				If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
					Throw New System.ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	'''<summary>
	'''The static property that is used to get or set the scope for all the instances
	'''of this class. If no scope has been set well-known scope will be used.
	'''</summary>
	<BrowsableAttribute(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() As System.Management.ManagementScope
		Get
			Return statMgmtScope
		End Get
		Set
			' Affects only later GetInstances and CreateInstance calls, not wrappers that already
			' exist.
			statMgmtScope = value
		End Set
	End Property
	
	<DescriptionAttribute("The Caption property is a short textual description (one-line string) of"& _ 
		" the object."),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Caption() As String
		Get
			' A null WMI value becomes Nothing here, since CType of Nothing to String yields
			' Nothing.
			Return CType(curObj("Caption"),String)
		End Get
	End Property
	
	''' <summary>
	''' Separates a null value from a real False, because the ConnectionlessService getter maps null
	''' to False.
	''' </summary>
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsConnectionlessServiceNull() As Boolean
		Get
			If (curObj("ConnectionlessService") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	''' <summary>
	''' WMIValueTypeConverter calls ShouldSerializeConnectionlessService through the property
	''' descriptor, so a null value displays as blank rather than False.
	''' </summary>
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("The ConnectionlessService property indicates whether the protocol supports "& _ 
		"connectionless service. A connectionless (datagram) service describes a communic"& _ 
		"ations protocol or transport in which data packets are routed independently of e"& _ 
		"ach other and may follow different routes and arrive in a different order from t"& _ 
		"hat in which they were sent. Conversely, a connection-oriented service provides "& _ 
		"a virtual circuit through which data packets are received in the same order they"& _ 
		" were transmitted. If the connection between machines fails, the application is "& _ 
		"notified."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. A value of TRUE indicates the protocol uses a"& _ 
		"connectionless service."),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ConnectionlessService() As Boolean
		Get
			' Convert.ToBoolean(0) is False, the value reported when WMI has no value.
			If (curObj("ConnectionlessService") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			Else
				Return CType(curObj("ConnectionlessService"),Boolean)
			End If
		End Get
	End Property
	
	''' <summary>
	''' A null value comes back as Nothing.
	''' </summary>
	<DescriptionAttribute("The Description property provides a textual description of the object. "),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Description() As String
		Get
			Return CType(curObj("Description"),String)
		End Get
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsGuaranteesDeliveryNull() As Boolean
		Get
			If (curObj("GuaranteesDelivery") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("The GuaranteesDelivery property indicates whether the protocol guarantees "& _ 
		"that all data sent will reach the intended destination. If this flag is FALSE, t"& _ 
		"here is no such guarantee. "&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. A value of TRUE indicates the prot"& _ 
		"ocol supports guaranteed delivery of data packets."),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property GuaranteesDelivery() As Boolean
		Get
			' A null value reads as False; use IsGuaranteesDeliveryNull to tell it apart from a
			' real False.
			If (curObj("GuaranteesDelivery") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			Else
				Return CType(curObj("GuaranteesDelivery"),Boolean)
			End If
		End Get
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsGuaranteesSequencingNull() As Boolean
		Get
			If (curObj("GuaranteesSequencing") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<DescriptionAttribute("The GuaranteesSequencing property indicates whether the protocol guarantee"& _ 
		"s that data will arrive in the order in which it was sent. Note that this charac"& _ 
		"teristic does not guarantee delivery of the data, only its order. "&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or"& _ 
		" FALSE. A value of TRUE indicates the order of data sent is guaranteed."),  _
	 BrowsableAttribute(true), TypeConverter(GetType(WMIValueTypeConverter)),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property GuaranteesSequencing() As Boolean
		Get
			' A null value reads as False.
			If (curObj("GuaranteesSequencing") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			Else
				Return CType(curObj("GuaranteesSequencing"),Boolean)
			End If
		End Get
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsInstallDateNull() As Boolean
		Get
			' Lets callers avoid the DateTime default that InstallDate returns for a null value.
			If (curObj("InstallDate") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("The InstallDate property is datetime value indicating when the object was i"& _ 
		"nstalled. A lack of a value does not indicate that the object is not installed."),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property InstallDate() As Date
		Get
			' A present value must be a 25-character DMTF string; anything else makes ToDateTime
			' throw ArgumentOutOfRangeException from this getter.
			If (Not (curObj("InstallDate")) Is Nothing) Then
				Return ToDateTime(CType(curObj("InstallDate"),String))
			Else
				' Null maps to the default Date, midnight of 1 January in year 1, which is
				' indistinguishable from a parsed value of that moment.
				Return CType(Nothing,Date)
			End If
		End Get
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsMaximumAddressSizeNull() As Boolean
		Get
			If (curObj("MaximumAddressSize") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("The MaximumAddressSize property indicates the maximum length of a socket ad"& _ 
		"dress supported by the protocol.  Socket addresses may be items like URLs (www.m"& _ 
		"icrosoft.com) or IP addresses (130.215.24.1)."),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property MaximumAddressSize() As UInt32
		Get
			' Null reads as 0, which is also a valid size, so IsMaximumAddressSizeNull is the only
			' way to tell the two apart.
			If (curObj("MaximumAddressSize") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
			Else
				' DirectCast needs the boxed value to be exactly a UInt32, the type
				' System.Management uses for WMI uint32 properties.
				Return DirectCast(curObj("MaximumAddressSize"),UInt32)
			End If
		End Get
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsMaximumMessageSizeNull() As Boolean
		Get
			If (curObj("MaximumMessageSize") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("The MaximumMessageSize property indicates the maximum message size supporte"& _ 
		"d by the protocol. This is the maximum size of a message that can be sent from o"& _ 
		"r received by the host. For protocols that do not support message framing, the a"& _ 
		"ctual maximum size of a message that can be sent to a given address may be less "& _ 
		"than this value. There are two special values defined for this property:"&Global.Microsoft.VisualBasic.ChrW(10)&"0  - The protoc"& _ 
		"ol is stream-oriented; the concept of message size is not relevant."&Global.Microsoft.VisualBasic.ChrW(10)&"1  - The maximum outb"& _ 
		"ound (send) message size is dependent on the underlying network MTU (maximum siz"& _ 
		"ed transmission unit) and hence cannot be known until after a socket is bound. A"& _ 
		"pplications should use getsockopt to retrieve the value of SO_MAX_MSG_SIZE after"& _ 
		" the socket has been bound to a local address."&Global.Microsoft.VisualBasic.ChrW(10)&" 0xFFFFFFFF - There is no specified maxim"& _ 
		"um message size defined."&Global.Microsoft.VisualBasic.ChrW(10)),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property MaximumMessageSize() As UInt32
		Get
			' Null reads as 0, the same number the property description assigns to stream-oriented
			' protocols, so check IsMaximumMessageSizeNull before trusting a 0.
			If (curObj("MaximumMessageSize") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
			Else
				Return DirectCast(curObj("MaximumMessageSize"),UInt32)
			End If
		End Get
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsMessageOrientedNull() As Boolean
		Get
			If (curObj("MessageOriented") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("The MessageOriented property indicates whether the protocol is message-orien"& _ 
		"ted. A message-oriented protocol uses packets of data to transfer information. C"& _ 
		"onversely, stream-oriented protocols transfer data as a continuous stream of byt"& _ 
		"es."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. A value of TRUE indicates the protocol is message oriented."),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property MessageOriented() As Boolean
		Get
			' A null value reads as False.
			If (curObj("MessageOriented") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			Else
				Return CType(curObj("MessageOriented"),Boolean)
			End If
		End Get
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsMinimumAddressSizeNull() As Boolean
		Get
			If (curObj("MinimumAddressSize") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("The MinimumAddressSize property specifies the minimum length of a socket add"& _ 
		"ress supported by the protocol. "),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property MinimumAddressSize() As UInt32
		Get
			' A null value reads as 0.
			If (curObj("MinimumAddressSize") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
			Else
				Return DirectCast(curObj("MinimumAddressSize"),UInt32)
			End If
		End Get
	End Property
	
	<DescriptionAttribute("The Name property contains the name for the protocol."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: TC"& _ 
		"P/IP"),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Name() As String
		Get
			' Name is the key property that ConstructPath builds into object paths.
			Return CType(curObj("Name"),String)
		End Get
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsPseudoStreamOrientedNull() As Boolean
		Get
			If (curObj("PseudoStreamOriented") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("The PseudoStreamOriented property indicates whether the protocol is a messag"& _ 
		"e-oriented protocol that can receive variable-length data packets or streamed da"& _ 
		"ta for all receive operations. This optional capability is useful when an applic"& _ 
		"ation does not want the protocol to frame messages, and requires stream-oriented"& _ 
		" characteristics."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. A value of TRUE indicates the protocol"& _ 
		" is pseudo stream-oriented."),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property PseudoStreamOriented() As Boolean
		Get
			' A null value reads as False.
			If (curObj("PseudoStreamOriented") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			Else
				Return CType(curObj("PseudoStreamOriented"),Boolean)
			End If
		End Get
	End Property
	
	<DescriptionAttribute("The Status property is a string indicating the current status of the object"& _ 
		". Various operational and non-operational statuses can be defined. Operational s"& _ 
		"tatuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an elem"& _ 
		"ent may be functioning properly but predicting a failure in the near future. An "& _ 
		"example is a SMART-enabled hard drive. Non-operational statuses can also be spec"& _ 
		"ified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Serv"& _ 
		"ice"", could apply during mirror-resilvering of a disk, reload of a user permissi"& _ 
		"ons list, or other administrative work. Not all such work is on-line, yet the ma"& _ 
		"naged element is neither ""OK"" nor in one of the other states."),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property Status() As String
		Get
			' A null value comes back as Nothing.
			Return CType(curObj("Status"),String)
		End Get
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSupportsBroadcastingNull() As Boolean
		Get
			If (curObj("SupportsBroadcasting") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("The SupportsBroadcasting property indicates whether the protocol supports a "& _ 
		"mechanism for broadcasting messages across the network."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. A value"& _ 
		" of TRUE indicates the protocol supports broadcasting."),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SupportsBroadcasting() As Boolean
		Get
			' Each Supports... getter below follows the same rule: a null WMI value reads as
			' False, and its matching Is...Null property reports whether that happened.
			If (curObj("SupportsBroadcasting") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			Else
				Return CType(curObj("SupportsBroadcasting"),Boolean)
			End If
		End Get
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSupportsConnectDataNull() As Boolean
		Get
			If (curObj("SupportsConnectData") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("The SupportsConnectData property indicates whether the protocol allows data "& _ 
		"to be connected across the network."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. A value of TRUE indicates t"& _ 
		"he protocol allows data to be connected."),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SupportsConnectData() As Boolean
		Get
			If (curObj("SupportsConnectData") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			Else
				Return CType(curObj("SupportsConnectData"),Boolean)
			End If
		End Get
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSupportsDisconnectDataNull() As Boolean
		Get
			If (curObj("SupportsDisconnectData") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("The SupportsDisconnectData property indicates whether the protocol allows da"& _ 
		"ta to be disconnected across the network."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. A value of TRUE in"& _ 
		"dicates the protocol allows data to be disconnected."),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SupportsDisconnectData() As Boolean
		Get
			If (curObj("SupportsDisconnectData") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			Else
				Return CType(curObj("SupportsDisconnectData"),Boolean)
			End If
		End Get
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSupportsEncryptionNull() As Boolean
		Get
			If (curObj("SupportsEncryption") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("The SupportsEncryption property indicates whether the protocol supports data "& _ 
		"encryption."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. A value of TRUE indicates the protocol suppo"& _ 
		"rts data encryption."),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SupportsEncryption() As Boolean
		Get
			If (curObj("SupportsEncryption") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			Else
				Return CType(curObj("SupportsEncryption"),Boolean)
			End If
		End Get
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSupportsExpeditedDataNull() As Boolean
		Get
			If (curObj("SupportsExpeditedData") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("The SupportsExpeditedData property indicates whether the protocol supports e"& _ 
		"xpedited data (also known as urgent data) across the network. Expedited data can"& _ 
		" bypass flow control and receive priority over normal data packets."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE "& _ 
		"or FALSE.  A value of TRUE indicates the protocol supports expedited data."),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SupportsExpeditedData() As Boolean
		Get
			If (curObj("SupportsExpeditedData") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			Else
				Return CType(curObj("SupportsExpeditedData"),Boolean)
			End If
		End Get
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSupportsFragmentationNull() As Boolean
		Get
			If (curObj("SupportsFragmentation") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("The SupportsFragmentation property indicates whether the protocol supports t"& _ 
		"ransmitting the data in fragments. Physical network Maximum Transfer Unit (MTU) "& _ 
		"is hidden from applications. Each media type has a maximum frame size that canno"& _ 
		"t be exceeded. The link layer is responsible for discovering the MTU and reporti"& _ 
		"ng it to the protocols being used. "&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. A va"& _ 
		"lue of TRUE indicates the protocol supports transmitting the data in fragments."),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SupportsFragmentation() As Boolean
		Get
			If (curObj("SupportsFragmentation") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			Else
				Return CType(curObj("SupportsFragmentation"),Boolean)
			End If
		End Get
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSupportsGracefulClosingNull() As Boolean
		Get
			If (curObj("SupportsGracefulClosing") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("The SupportsGracefulClosing property indicates whether the protocol supports "& _ 
		"two-phase close operations - also known as graceful close operations. If not, the"& _ 
		" protocol supports only abortive close operations. "&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. A value of TRU"& _ 
		"E indicates the protocol supports graceful closing of network connections."),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SupportsGracefulClosing() As Boolean
		Get
			If (curObj("SupportsGracefulClosing") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			Else
				Return CType(curObj("SupportsGracefulClosing"),Boolean)
			End If
		End Get
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSupportsGuaranteedBandwidthNull() As Boolean
		Get
			If (curObj("SupportsGuaranteedBandwidth") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("The SupportsGuaranteedBandwidth property indicates whether the protocol has "& _ 
		"a mechanism to establish and maintain a guaranteed bandwidth."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE"& _ 
		". A value of TRUE indicates the protocol supports a guaranteed bandwidth."),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SupportsGuaranteedBandwidth() As Boolean
		Get
			If (curObj("SupportsGuaranteedBandwidth") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			Else
				Return CType(curObj("SupportsGuaranteedBandwidth"),Boolean)
			End If
		End Get
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSupportsMulticastingNull() As Boolean
		Get
			If (curObj("SupportsMulticasting") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("The SupportsMulticasting property indicates whether the protocol supports mu"& _ 
		"lticasting."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. A value of TRUE indicates the protoc"& _ 
		"ol supports multicasting."),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SupportsMulticasting() As Boolean
		Get
			If (curObj("SupportsMulticasting") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			Else
				Return CType(curObj("SupportsMulticasting"),Boolean)
			End If
		End Get
	End Property
	
	<BrowsableAttribute(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsSupportsQualityofServiceNull() As Boolean
		Get
			If (curObj("SupportsQualityofService") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)),  _
	DescriptionAttribute("The SupportsQualityofService property indicates whether the protocol is capa"& _ 
		"ble of Quality of Service (QOS) support via the underlying layered service prov"& _ 
		"ider or transport carrier. QOS is a collection of components that enable differe"& _ 
		"ntiation and preferential treatment for subsets of data transmitted over the net"& _ 
		"work. QOS loosely means subsets of data get higher priority or guaranteed servic"& _ 
		"e when traversing a network. "&Global.Microsoft.VisualBasic.ChrW(10)&"Values:TRUE or FALSE. A value of TRUE indicates"& _ 
		" the protocol supports QOS."),  _
	BrowsableAttribute(true),  _
	DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property SupportsQualityofService() As Boolean
		Get
			If (curObj("SupportsQualityofService") Is Nothing) Then
				Return System.Convert.ToBoolean(0)
			Else
				Return CType(curObj("SupportsQualityofService"),Boolean)
			End If
		End Get
	End Property
	
	''' <summary>
	''' The fast path needs no WMI call: it compares path.ClassName with ManagementClassName,
	''' ignoring case. Otherwise it fetches the object and checks its __CLASS and __DERIVATION,
	''' which accepts paths to subclasses at the cost of a round trip to WMI.
	''' </summary>
	Private Function CheckIfProperClass(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, OptionsParam As System.Management.ObjectGetOptions) As Boolean
		If ((Not (path) Is Nothing)  _
					AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' Indexing the new ManagementObject inside the other overload is what makes it fetch
			' from WMI, so a path to a missing instance fails here with a ManagementException.
			Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	''' <summary>
	''' An object passes when its own class matches or when any ancestor listed in __DERIVATION
	''' does, with case ignored throughout. For example, an object with __CLASS X and __DERIVATION
	''' {Win32_NetworkProtocol, ...} passes on the loop's first element.
	''' </summary>
	Private Function CheckIfProperClass(theObj As System.Management.ManagementBaseObject) As Boolean
		If ((Not (theObj) Is Nothing)  _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
			If (Not (parentClasses) Is Nothing) Then
				Dim count As Integer = 0
				count = 0
				' Walks the ancestor names in array order and returns on the first match; an empty
				' array falls through to False.
				Do While (count < parentClasses.Length)
					If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
					count = (count + 1)
				Loop 
			End If
		End If
		Return false
	End Function
	
	''' <summary>
	''' Found by name through reflection in designers and by WMIValueTypeConverter via the property
	''' descriptor; True only when the WMI value is not null.
	''' </summary>
	Private Function ShouldSerializeConnectionlessService() As Boolean
		If (Me.IsConnectionlessServiceNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeGuaranteesDelivery() As Boolean
		If (Me.IsGuaranteesDeliveryNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeGuaranteesSequencing() As Boolean
		If (Me.IsGuaranteesSequencingNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Parses a 25-character DMTF value laid out as yyyymmddHHMMSS.mmmmmm followed by a sign and
	''' three offset digits, returning local time. Any field written as asterisks keeps the matching
	''' DateTime.MinValue component: year 1, month 1, day 1, and zero for the time fields. Every
	''' failure surfaces as ArgumentOutOfRangeException with no message.
	''' </summary>
	Public Shared Function ToDateTime(dmtfDate As String) As DateTime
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
		Dim parsedDate As System.DateTime = System.DateTime.MinValue
		Dim tempString As String = String.Empty
		' Null, empty and wrong-length input are rejected separately but all raise the same
		' exception type.
		If (dmtf Is Nothing) Then
			Throw New System.ArgumentOutOfRangeException
		End If
		If (dmtf.Length = 0) Then
			Throw New System.ArgumentOutOfRangeException
		End If
		If (dmtf.Length <> 25) Then
			Throw New System.ArgumentOutOfRangeException
		End If
		' Any parse error, including non-digit characters, is rethrown as
		' ArgumentOutOfRangeException, so the original FormatException is not seen by callers.
		Try 
			tempString = dmtf.Substring(0, 4)
			If ("****" <> tempString) Then
				year = Integer.Parse(tempString)
			End If
			tempString = dmtf.Substring(4, 2)
			If ("**" <> tempString) Then
				month = Integer.Parse(tempString)
			End If
			tempString = dmtf.Substring(6, 2)
			If ("**" <> tempString) Then
				day = Integer.Parse(tempString)
			End If
			tempString = dmtf.Substring(8, 2)
			If ("**" <> tempString) Then
				hour = Integer.Parse(tempString)
			End If
			tempString = dmtf.Substring(10, 2)
			If ("**" <> tempString) Then
				minute = Integer.Parse(tempString)
			End If
			tempString = dmtf.Substring(12, 2)
			If ("**" <> tempString) Then
				second = Integer.Parse(tempString)
			End If
			' Skips the dot at index 14; the six microsecond digits are multiplied by 10 because
			' one microsecond is ten ticks, so 123456 becomes 1234560 ticks.
			tempString = dmtf.Substring(15, 6)
			If ("******" <> tempString) Then
				ticks = (Long.Parse(tempString) * 10)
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
			Throw New System.ArgumentOutOfRangeException
		End Try
		' Invalid combinations such as month 13 or day 31 in a 30-day month fail here, outside the
		' Try, but the DateTime constructor raises the same exception type.
		parsedDate = New System.DateTime(year, month, day, hour, minute, second, 0)
		parsedDate = parsedDate.AddTicks(ticks)
		' The local offset is taken for the parsed moment itself, so a daylight-saving period on
		' that date is reflected.
		Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(parsedDate)
		Dim UTCOffset As Integer = 0
		Dim OffsetToBeAdjusted As Long = 0
		' Division here is floating-point and CType rounds to a whole number of minutes; a +5:30
		' zone gives 330.
		Dim OrigOffset As Long = CType(tickOffset.Ticks / TimeSpan.TicksPerMinute,Long)
		' Only the three digits are tested for asterisks; if they are all asterisks the offset is
		' unknown and the value is returned unadjusted.
		tempString = dmtf.Substring(22, 3)
		If (tempString <> "***") Then
			' Re-reads from index 21 to include the sign, so +060 parses to 60 and -300 to -300.
			tempString = dmtf.Substring(21, 4)
			Try 
				UTCOffset = Integer.Parse(tempString)
			Catch e As System.Exception
				Throw New System.ArgumentOutOfRangeException
			End Try
			' Shifts the value from the string's offset to the local one; with a local offset of
			' 120 and a string offset of 60, 60 minutes are added, so 10:00 at +060 becomes 11:00
			' local.
			OffsetToBeAdjusted = (OrigOffset - UTCOffset)
			parsedDate = parsedDate.AddMinutes(CType(OffsetToBeAdjusted,Double))
		End If
		Return parsedDate
	End Function
	
	''' <summary>
	''' Produces the same 25-character layout that ToDateTime reads, stamped with the local zone's
	''' offset for the given value's moment.
	''' </summary>
	Public Shared Function ToDmtfDateTime([date] As System.DateTime) As String
		Dim utcString As String = String.Empty
		Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
		Dim OffsetMins As Long = CType(tickOffset.Ticks / TimeSpan.TicksPerMinute,Long)
		' The offset field holds only three digits, so an offset beyond 999 minutes cannot be
		' written; the value is converted to UTC and stamped +000 instead.
		If (System.Math.Abs(OffsetMins) > 999) Then
			[date] = [date].ToUniversalTime
			utcString = "+000"
		Else
			Dim tString As String
			' Zero or positive offsets are padded to three digits after a plus sign, so 60 becomes
			' +060 and 330 becomes +330.
			If (tickOffset.Ticks >= 0) Then
				tString = (tickOffset.Ticks / TimeSpan.TicksPerMinute).ToString
				utcString = String.Concat("+", tString.PadLeft(3, "0"C))
			Else
				' A negative offset such as -60 has its minus sign stripped by Substring(1), is
				' padded to 060, and is rebuilt as -060.
				tString = OffsetMins.ToString
				utcString = String.Concat("-", tString.Substring(1, (tString.Length - 1)).PadLeft(3, "0"C))
			End If
		End If
		' Each component is zero-padded to its fixed width so that positions line up with what
		' ToDateTime slices; month 3 becomes 03.
		Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, "0"C)
		dmtfDateTime = String.Concat(dmtfDateTime, [date].Month.ToString.PadLeft(2, "0"C))
		dmtfDateTime = String.Concat(dmtfDateTime, [date].Day.ToString.PadLeft(2, "0"C))
		dmtfDateTime = String.Concat(dmtfDateTime, [date].Hour.ToString.PadLeft(2, "0"C))
		dmtfDateTime = String.Concat(dmtfDateTime, [date].Minute.ToString.PadLeft(2, "0"C))
		dmtfDateTime = String.Concat(dmtfDateTime, [date].Second.ToString.PadLeft(2, "0"C))
		dmtfDateTime = String.Concat(dmtfDateTime, ".")
		' Rebuilt without the sub-second part, so subtracting its ticks leaves only the fraction
		' of the current second.
		Dim initializer As New System.DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
		' The ticks left over below the whole second, times 1000 and divided by 10000, are
		' microseconds; 1,234,560 remaining ticks give 123456. The division is integral, so
		' any remainder below one microsecond is dropped.
		Dim microsec As Long = ((([date].Ticks - initializer.Ticks) _
						* 1000)  _
						\ TimeSpan.TicksPerMillisecond)
		Dim strMicrosec As String = microsec.ToString
		' Sub-second ticks stay below ten million, so microsec stays within six digits and this
		' cut never changes a normal value.
		If (strMicrosec.Length > 6) Then
			strMicrosec = strMicrosec.Substring(0, 6)
		End If
		' Left-padding keeps the field six wide; 42 microseconds becomes 000042.
		dmtfDateTime = String.Concat(dmtfDateTime, strMicrosec.PadLeft(6, "0"C))
		dmtfDateTime = String.Concat(dmtfDateTime, utcString)
		Return dmtfDateTime
	End Function
	
	''' <summary>
	''' Lets designers skip InstallDate when WMI holds no value for it.
	''' </summary>
	Private Function ShouldSerializeInstallDate() As Boolean
		If (Me.IsInstallDateNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeMaximumAddressSize() As Boolean
		If (Me.IsMaximumAddressSizeNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeMaximumMessageSize() As Boolean
		If (Me.IsMaximumMessageSizeNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeMessageOriented() As Boolean
		If (Me.IsMessageOrientedNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeMinimumAddressSize() As Boolean
		If (Me.IsMinimumAddressSizeNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializePseudoStreamOriented() As Boolean
		If (Me.IsPseudoStreamOrientedNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSupportsBroadcasting() As Boolean
		If (Me.IsSupportsBroadcastingNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSupportsConnectData() As Boolean
		If (Me.IsSupportsConnectDataNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSupportsDisconnectData() As Boolean
		If (Me.IsSupportsDisconnectDataNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSupportsEncryption() As Boolean
		If (Me.IsSupportsEncryptionNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSupportsExpeditedData() As Boolean
		If (Me.IsSupportsExpeditedDataNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSupportsFragmentation() As Boolean
		If (Me.IsSupportsFragmentationNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSupportsGracefulClosing() As Boolean
		If (Me.IsSupportsGracefulClosingNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSupportsGuaranteedBandwidth() As Boolean
		If (Me.IsSupportsGuaranteedBandwidthNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSupportsMulticasting() As Boolean
		If (Me.IsSupportsMulticastingNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeSupportsQualityofService() As Boolean
		If (Me.IsSupportsQualityofServiceNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' All typed properties here are read-only, so any changes to commit must have been made
	''' through LateBoundObject.
	''' </summary>
	<BrowsableAttribute(true)>  _
	Public Sub CommitObject() 
		If (isEmbedded = false) Then
			' Put writes the in-memory object back to WMI; an embedded wrapper has nothing to
			' write back to, and the call does nothing.
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	''' <summary>
	''' Builds a full object path keyed on Name. Backslashes are escaped before quotes, because
	''' escaping quotes first would add backslashes that the second pass would then double. For
	''' example, a"b becomes Name="a\"b".
	''' </summary>
	Private Shared Function ConstructPath(keyName As String) As String
		Dim strPath As String = "root\CimV2:Win32_NetworkProtocol"
		strPath = String.Concat(strPath, String.Concat(".Name=", String.Concat("""", String.Concat(keyName.Replace("\", "\\").Replace("""", "\"""), """"))))
		Return strPath
	End Function
	
	''' <summary>
	''' Falls through to the scope-and-options overload with both Nothing, so StaticScope or a
	''' default scope is used and every instance is enumerated.
	''' </summary>
	Public Shared Function GetInstances() As NetworkProtocolCollection
		Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
	End Function
	
	''' <summary>
	''' The condition is a WQL WHERE clause without the WHERE keyword.
	''' </summary>
	Public Shared Function GetInstances(condition As String) As NetworkProtocolCollection
		Return GetInstances(Nothing, condition, Nothing)
	End Function
	
	''' <summary>
	''' Retrieves only the named properties; getters for properties not selected see null and return
	''' their defaults.
	''' </summary>
	Public Shared Function GetInstances(selectedProperties() As String) As NetworkProtocolCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function
	
	Public Shared Function GetInstances(condition As String, selectedProperties() As String) As NetworkProtocolCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function
	
	''' <summary>
	''' The scope comes from the argument, then StaticScope, then a new scope on root\CimV2, in that
	''' order of preference.
	''' </summary>
	Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, enumOptions As System.Management.EnumerationOptions) As NetworkProtocolCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As ManagementPath = New ManagementPath
		pathObj.ClassName = "Win32_NetworkProtocol"
		pathObj.NamespacePath = "root\CimV2"
		' Enumerates instances through the class object rather than a query, so no condition or
		' property selection applies on this path.
		Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
		If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions
			' EnsureLocatable asks WMI to fill in system properties such as __PATH, so that
			' wrappers built from the results can report a path or be deleted later.
			enumOptions.EnsureLocatable = True
		End If
		Return New NetworkProtocolCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	''' <summary>
	''' Passes Nothing for the selected properties, so every property is returned.
	''' </summary>
	Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, condition As String) As NetworkProtocolCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function
	
	Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, selectedProperties() As String) As NetworkProtocolCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function
	
	''' <summary>
	''' SelectQuery builds the WQL from the class name, the optional condition and the optional
	''' property list; a Nothing list selects all properties, while any list leaves unselected
	''' properties null in the results.
	''' </summary>
	Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, condition As String, selectedProperties() As String) As NetworkProtocolCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim objectSearch As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_NetworkProtocol", condition, selectedProperties))
		Dim enumOptions As EnumerationOptions = New EnumerationOptions
		' Unlike the options overload, callers cannot supply their own EnumerationOptions here;
		' locatable results are always requested.
		enumOptions.EnsureLocatable = True
		objectSearch.Options = enumOptions
		Return New NetworkProtocolCollection(objectSearch.Get)
	End Function
	
	''' <summary>
	''' Spawns a new, unsaved instance in memory from the class definition, using StaticScope if
	''' set; nothing reaches WMI until CommitObject calls Put.
	''' </summary>
	<BrowsableAttribute(true)>  _
	Public Shared Function CreateInstance() As NetworkProtocol
		Dim mgmtScope As System.Management.ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
		Dim mgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
		' CreateInstance returns a ManagementObject, so the ManagementObject constructor wraps it
		' and its __CLASS passes the class check.
		Return New NetworkProtocol(mgmtClass.CreateInstance)
	End Function
	
	<BrowsableAttribute(true)>  _
	Public Sub Delete() 
		' Relies on the ManagementObject binding, which exists only for wrappers not built from a
		' bare ManagementBaseObject.
		PrivateLateBoundObject.Delete
	End Sub
	
	''' <summary>
	''' Wraps ManagementObjectCollection results lazily; each element becomes a NetworkProtocol only
	''' when it is enumerated or copied out.
	''' </summary>
	Public Class NetworkProtocolCollection
		Implements ICollection
		
		Private ObjectCollection As ManagementObjectCollection
		
		Public Sub New(objCollection As ManagementObjectCollection)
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
				' Returns this wrapper rather than the inner collection's sync root, so locking on
				' it does not coordinate with code that locks the raw collection.
				Return Me
			End Get
		End Property
		
		''' <summary>
		''' Copies the raw objects first and then replaces each slot in place with a wrapper. The
		''' target array must accept both types, for example an Object array; with index 2 and a
		''' count of 3, slots 2, 3 and 4 are rewritten.
		''' </summary>
		Public Sub CopyTo(array As System.Array, index As Integer) Implements ICollection.CopyTo
			ObjectCollection.CopyTo(array, index)
			Dim i As Integer = index
			Do While (i < (index + ObjectCollection.Count))
				array.SetValue(New NetworkProtocol(CType(array.GetValue(i),ManagementObject)), i)
				i = (i + 1)
			Loop 
		End Sub
		
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			' Every item handed out is wrapped by the enumerator, so foreach over the collection
			' yields NetworkProtocol objects.
			Return New NetworkProtocolEnumerator(ObjectCollection.GetEnumerator)
		End Function
		
		Public Class NetworkProtocolEnumerator
			Implements System.Collections.IEnumerator
			
			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New
				ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
				Get
					' Builds a fresh wrapper on each read, so two reads of Current return
					' different NetworkProtocol objects over the same ManagementObject.
					Return New NetworkProtocol(CType(ObjectEnumerator.Current,ManagementObject))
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
	''' Delegates every operation to the default converter for the property's own type, and differs
	''' only in ConvertTo, where null WMI values display as empty text.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		Private baseConverter As TypeConverter
		
		''' <summary>
		''' TypeDescriptor passes the property's type when it creates a converter whose constructor
		''' takes a Type, which is how baseConverter ends up matching Boolean, UInt32 or Date.
		''' </summary>
		Public Sub New(baseType As System.Type)
			MyBase.New
			baseConverter = TypeDescriptor.GetConverter(baseType)
		End Sub
		
		Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, srcType As System.Type) As Boolean
			Return baseConverter.CanConvertFrom(context, srcType)
		End Function
		
		Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As System.Type) As Boolean
			Return baseConverter.CanConvertTo(context, destinationType)
		End Function
		
		Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
			Return baseConverter.ConvertFrom(context, culture, value)
		End Function
		
		Public Overrides Function CreateInstance(context As ITypeDescriptorContext, dictionary As System.Collections.IDictionary) As Object
			Return baseConverter.CreateInstance(context, dictionary)
		End Function
		
		Public Overrides Function GetCreateInstanceSupported(context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetCreateInstanceSupported(context)
		End Function
		
		Public Overrides Function GetProperties(context As ITypeDescriptorContext, value As Object, attributeVar() As System.Attribute) As PropertyDescriptorCollection
			Return baseConverter.GetProperties(context, value, attributeVar)
		End Function
		
		Public Overrides Function GetPropertiesSupported(context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetPropertiesSupported(context)
		End Function
		
		Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
			Return baseConverter.GetStandardValues(context)
		End Function
		
		Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesExclusive(context)
		End Function
		
		Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
			Return baseConverter.GetStandardValuesSupported(context)
		End Function
		
		Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As System.Type) As Object
			' The descriptor's ShouldSerializeValue finds the owning class's ShouldSerialize...
			' function, which returns False for a null WMI value; returning empty text then keeps
			' a grid from showing the False or 0 that the getter substitutes.
			If ((Not (context) Is Nothing)  _
						AndAlso Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance)) Then
				Return ""
			End If
			Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
		
	End Class
	
	''' <summary>
	''' Exposes the double-underscore system properties of one WMI object; ExpandableObjectConverter
	''' lets designers expand it as a nested node.
	''' </summary>
	<TypeConverter(GetType(ExpandableObjectConverter))>  _
	Public Class ManagementSystemProperties
		
		Private PrivateLateBoundObject As System.Management.ManagementBaseObject
		
		Public Sub New(ManagedObject As System.Management.ManagementBaseObject)
			MyBase.New
			PrivateLateBoundObject = ManagedObject
		End Sub
		
		<BrowsableAttribute(true)>  _
		Public ReadOnly Property GENUS() As Integer
			Get
				' A null __GENUS becomes 0, since CType of Nothing to Integer yields 0.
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
				' The ancestor class names, as stored in __DERIVATION, the same list
				' CheckIfProperClass searches.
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
				' The full object path, which is filled in for results fetched with
				' EnsureLocatable.
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
End Class
