Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization


' The PingStatus class is derived from the Component class (System.ComponentModel). 
' This allows it to be added to a  container. 
Public Class PingStatus
	Inherits Component
	
	Private PrivateSystemProperties As ManagementSystemProperties
	
	' Private property to hold the WMI namespace in which the class resides.
       Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	' Private property to hold the name of WMI class which created this class.
	Private Shared CreatedClassName As String = "Win32_PingStatus"
	
	' Private member variable to hold the ManagementObject which is wrapped
	' by this instance.
	Private PrivateLateBoundObject As ManagementObject
	
	' The current WMI object used
	Private curObj As ManagementBaseObject
	
	' Flag to indicate if the instance is an embedded object.
	Private isEmbedded As Boolean
	
	' Below are different overloads of constructors to initialize an instance 
	' of the class with a WMI object.
       Public Sub New()
           MyClass.New(Nothing, Nothing, Nothing)
       End Sub

       Public Sub New(ByVal keyAddress As String, ByVal keyBufferSize As UInt32, ByVal keyNoFragmentation As Boolean, ByVal keyRecordRoute As UInt32, ByVal keyResolveAddressNames As Boolean, ByVal keySourceRoute As String, ByVal keySourceRouteType As UInt32, ByVal keyTimeout As UInt32, ByVal keyTimestampRoute As UInt32, ByVal keyTimeToLive As UInt32, ByVal keyTypeofService As UInt32)
           ' The key path names the class directly, so validation passes without a round trip to
           ' the service.
           MyClass.New(Nothing, New ManagementPath((ConstructPath(keyAddress, keyBufferSize, keyNoFragmentation, keyRecordRoute, keyResolveAddressNames, keySourceRoute, keySourceRouteType, keyTimeout, keyTimestampRoute, keyTimeToLive, keyTypeofService))), Nothing)
       End Sub

       Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyAddress As String, ByVal keyBufferSize As UInt32, ByVal keyNoFragmentation As Boolean, ByVal keyRecordRoute As UInt32, ByVal keyResolveAddressNames As Boolean, ByVal keySourceRoute As String, ByVal keySourceRouteType As UInt32, ByVal keyTimeout As UInt32, ByVal keyTimestampRoute As UInt32, ByVal keyTimeToLive As UInt32, ByVal keyTypeofService As UInt32)
           MyClass.New(mgmtScope, New ManagementPath((ConstructPath(keyAddress, keyBufferSize, keyNoFragmentation, keyRecordRoute, keyResolveAddressNames, keySourceRoute, keySourceRouteType, keyTimeout, keyTimestampRoute, keyTimeToLive, keyTypeofService))), Nothing)
       End Sub

       Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
           MyClass.New(Nothing, path, getOptions)
       End Sub

       Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
           MyClass.New(mgmtScope, path, Nothing)
       End Sub

       Public Sub New(ByVal path As ManagementPath)
           MyClass.New(Nothing, path, Nothing)
       End Sub

       ''' <summary>
       ''' When path is Nothing, the class check is skipped and the object is left without a path.
       ''' When a path is given, it is validated before PrivateLateBoundObject is assigned. A
       ''' mismatch throws ArgumentException and leaves no bound object behind.
       ''' </summary>
       Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
           isEmbedded = False
           If (Not path Is Nothing) Then
               If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                   Throw New ArgumentException("Class name does not match.")
               End If
           End If
           ' Every getter reads curObj, so curObj must be assigned in every constructor. Here it
           ' points at the same object that Scope, Path, CommitObject and Delete act on.
           PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
           PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
           curObj = PrivateLateBoundObject
       End Sub

       ''' <summary>
       ''' The object is checked before it is stored. A wrong class throws ArgumentException and
       ''' the instance is never bound.
       ''' </summary>
       Public Sub New(ByVal theObject As ManagementObject)
           isEmbedded = False
           If (CheckIfProperClass(theObject) = True) Then
               PrivateLateBoundObject = theObject
               PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
               curObj = PrivateLateBoundObject
           Else
               Throw New ArgumentException("Class name does not match.")
           End If
       End Sub

       ''' <summary>
       ''' Embedded mode: only embeddedObj and curObj are set, and isEmbedded is switched on last.
       ''' Scope and Path then return Nothing, their setters are ignored, and CommitObject does
       ''' nothing.
       ''' </summary>
       Public Sub New(ByVal theObject As ManagementBaseObject)
           isEmbedded = False
           If (CheckIfProperClass(theObject) = True) Then
               embeddedObj = theObject
               PrivateSystemProperties = New ManagementSystemProperties(theObject)
               curObj = embeddedObj
               isEmbedded = True
           Else
               Throw New ArgumentException("Class name does not match.")
           End If
       End Sub

       ' Property returns the namespace of the WMI class.
       <Browsable(True), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
         ReadOnly Property OriginatingNamespace() As String
           Get
               ' This is a constant. It does not follow Scope or the namespace of the wrapped
               ' object.
               Return "root\CimV2"
           End Get
       End Property

	' Property returns the name of WMI class.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	ReadOnly Property ManagementClassName() As String
		Get
			' Falls back to the fixed class name when there is no object, no class path, or an
			' empty __CLASS. This keeps the class checks working before curObj is set.
			Dim strRet As String = CreatedClassName
			If (Not curObj Is Nothing) Then
				If (Not curObj.ClassPath Is Nothing) Then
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
	
	' Property pointing to an embedded object to get System properties of the
	' WMI object.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property
	
	
	' Property returning the underlying lateBound object.
	<Browsable(False), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	ReadOnly Property LateBoundObject() As ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property
	
	' Property to expose the users own ManagementScope (namespace).
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property Scope() As ManagementScope
		Get
			' For an embedded object there is no scope. The getter returns Nothing and the
			' setter ignores the value without raising an error.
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
	
	' Property to expose the users own ManagementPath.
	<Browsable(True)> _
	Property Path() As ManagementPath
		Get
			If (isEmbedded = False) Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			' The new path is validated against the current class before it replaces the old
			' one. An invalid value throws and leaves the previous path in place.
			If (isEmbedded = False) Then
				If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
					Throw New ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	 
	Private AutoCommitProp As Boolean = True
	' Public static scope property which is used by the various methods.
	Private Shared statMgmtScope As ManagementScope = Nothing
	<Browsable(False), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set
			AutoCommitProp = value
		End Set
	End Property
	
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Shared Property StaticScope() As ManagementScope
		Get
			Return statMgmtScope
		End Get
		Set
			statMgmtScope = value
		End Set
	End Property
	
	Private embeddedObj As ManagementBaseObject
	
	' The Address property holds the value of the address requested.  This can be either hostname ('wxyz1234') or IP address ('193.128.177.124').
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The Address property holds the value of the address requested.  This can be either hostname ('wxyz1234') or IP address ('193.128.177.124').")> _
		Public ReadOnly Property Address() As String
		Get
			' String and array properties have no IsXNull pair. They simply return Nothing
			' when the WMI value is null, so callers must test for Nothing before use.
			Return CType(curObj("Address"), String)
		End Get
	End Property
	
	' The IsBufferSizeNull property returns the Null state of the underlying property.
	<Browsable(False), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property IsBufferSizeNull() As Boolean
		Get
			If (curObj("BufferSize") Is Nothing) Then
				Return True 'Return value if  the property is Null.
			Else
				Return False 'Return false if property is not Null.
			End If
		End Get
	End Property
	
	' The BufferSize property indicates the buffer size sent with the ping command.  The default value is 32.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The BufferSize property indicates the buffer size sent with the ping command.  The default value is 32."), _
		TypeConverter(GetType(WMIValueTypeConverter))> _
		Public ReadOnly Property BufferSize() As UInt32
		Get
			' A null WMI value is returned as the type's default (0 for UInt32, False for
			' Boolean). A real 0 or False can only be told apart from a missing value through
			' the paired IsXNull property. The same pattern holds for every value-typed getter
			' below.
			If (curObj("BufferSize") Is Nothing) Then
				Return CType(Nothing, UInt32)
			Else
				Return CType((curObj("BufferSize")), UInt32)
			End If
		End Get
	End Property
	
	' The IsNoFragmentationNull property returns the Null state of the underlying property.
	<Browsable(False), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property IsNoFragmentationNull() As Boolean
		Get
			If (curObj("NoFragmentation") Is Nothing) Then
				Return True 'Return value if  the property is Null.
			Else
				Return False 'Return false if property is not Null.
			End If
		End Get
	End Property
	
	' The NoFragmentation property sets a 'Don't Fragment' on packets sent.  The default is False, not fragmented.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The NoFragmentation property sets a 'Don't Fragment' on packets sent.  The default is False, not fragmented."), _
		TypeConverter(GetType(WMIValueTypeConverter))> _
		Public ReadOnly Property NoFragmentation() As Boolean
		Get
			If (curObj("NoFragmentation") Is Nothing) Then
				Return CType(Nothing, Boolean)
			Else
				Return CType((curObj("NoFragmentation")), Boolean)
			End If
		End Get
	End Property
	
	' The IsPrimaryAddressResolutionStatusNull property returns the Null state of the underlying property.
	<Browsable(False), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property IsPrimaryAddressResolutionStatusNull() As Boolean
		Get
			If (curObj("PrimaryAddressResolutionStatus") Is Nothing) Then
				Return True 'Return value if  the property is Null.
			Else
				Return False 'Return false if property is not Null.
			End If
		End Get
	End Property
	
	' The PrimaryAddressResolutionStatus property holds status information resulting from the gethostbyname call.  This property reports the status of the resolution of the address value (ie value of the address property) given in the query. It is not related to any other resolution performed. 
	'The property can take the following values:  
	'0 - Success. 
	'Other - For integer values other than those listed above, refer to WinSock error code documentation.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The PrimaryAddressResolutionStatus property holds status information resulting from the gethostbyname call.  This property reports the status of the resolution of the address value (ie value of the address property) given in the query. It is not related to any other resolution performed. " & Microsoft.VisualBasic.ChrW(10) & "The property can take the following values:  " & Microsoft.VisualBasic.ChrW(10) & "0 - Success. " & Microsoft.VisualBasic.ChrW(10) & "Other - For integer values other than those listed above, refer to WinSock error code documentation."), _
		TypeConverter(GetType(WMIValueTypeConverter))> _
		Public ReadOnly Property PrimaryAddressResolutionStatus() As UInt32
		Get
			If (curObj("PrimaryAddressResolutionStatus") Is Nothing) Then
				Return CType(Nothing, UInt32)
			Else
				Return CType((curObj("PrimaryAddressResolutionStatus")), UInt32)
			End If
		End Get
	End Property
	
	' The ProtocolAddress property contains the address that the destination used to reply.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The ProtocolAddress property contains the address that the destination used to reply.")> _
		Public ReadOnly Property ProtocolAddress() As String
		Get
			Return CType(curObj("ProtocolAddress"), String)
		End Get
	End Property
	
	' The ProtocolAddressResolved property contains the resolved address corresponding to the ProtocolAddress property
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The ProtocolAddressResolved property contains the resolved address corresponding to the ProtocolAddress property")> _
		Public ReadOnly Property ProtocolAddressResolved() As String
		Get
			Return CType(curObj("ProtocolAddressResolved"), String)
		End Get
	End Property
	
	' The IsRecordRouteNull property returns the Null state of the underlying property.
	<Browsable(False), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property IsRecordRouteNull() As Boolean
		Get
			If (curObj("RecordRoute") Is Nothing) Then
				Return True 'Return value if  the property is Null.
			Else
				Return False 'Return false if property is not Null.
			End If
		End Get
	End Property
	
	' The RecordRoute property indicates how many hops should be recorded while the packet is enroute. The default is zero.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The RecordRoute property indicates how many hops should be recorded while the packet is enroute. The default is zero."), _
		TypeConverter(GetType(WMIValueTypeConverter))> _
		Public ReadOnly Property RecordRoute() As UInt32
		Get
			If (curObj("RecordRoute") Is Nothing) Then
				Return CType(Nothing, UInt32)
			Else
				Return CType((curObj("RecordRoute")), UInt32)
			End If
		End Get
	End Property
	
	' The IsReplyInconsistencyNull property returns the Null state of the underlying property.
	<Browsable(False), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property IsReplyInconsistencyNull() As Boolean
		Get
			If (curObj("ReplyInconsistency") Is Nothing) Then
				Return True 'Return value if  the property is Null.
			Else
				Return False 'Return false if property is not Null.
			End If
		End Get
	End Property
	
	' The ReplyInconsistency property reports inconsistent reply data.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The ReplyInconsistency property reports inconsistent reply data."), _
		TypeConverter(GetType(WMIValueTypeConverter))> _
		Public ReadOnly Property ReplyInconsistency() As Boolean
		Get
			If (curObj("ReplyInconsistency") Is Nothing) Then
				Return CType(Nothing, Boolean)
			Else
				Return CType((curObj("ReplyInconsistency")), Boolean)
			End If
		End Get
	End Property
	
	' The IsReplySizeNull property returns the Null state of the underlying property.
	<Browsable(False), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property IsReplySizeNull() As Boolean
		Get
			If (curObj("ReplySize") Is Nothing) Then
				Return True 'Return value if  the property is Null.
			Else
				Return False 'Return false if property is not Null.
			End If
		End Get
	End Property
	
	' The ReplySize property indicates the size of the buffer returned.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The ReplySize property indicates the size of the buffer returned."), _
		TypeConverter(GetType(WMIValueTypeConverter))> _
		Public ReadOnly Property ReplySize() As UInt32
		Get
			If (curObj("ReplySize") Is Nothing) Then
				Return CType(Nothing, UInt32)
			Else
				Return CType((curObj("ReplySize")), UInt32)
			End If
		End Get
	End Property
	
	' The IsResolveAddressNamesNull property returns the Null state of the underlying property.
	<Browsable(False), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property IsResolveAddressNamesNull() As Boolean
		Get
			If (curObj("ResolveAddressNames") Is Nothing) Then
				Return True 'Return value if  the property is Null.
			Else
				Return False 'Return false if property is not Null.
			End If
		End Get
	End Property
	
	' The ResolveAddressesNames indicates whether or not the command will resolve address names of output address values.  The default is False - no resolution.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The ResolveAddressesNames indicates whether or not the command will resolve address names of output address values.  The default is False - no resolution."), _
		TypeConverter(GetType(WMIValueTypeConverter))> _
		Public ReadOnly Property ResolveAddressNames() As Boolean
		Get
			If (curObj("ResolveAddressNames") Is Nothing) Then
				Return CType(Nothing, Boolean)
			Else
				Return CType((curObj("ResolveAddressNames")), Boolean)
			End If
		End Get
	End Property
	
	' The IsResponseTimeNull property returns the Null state of the underlying property.
	<Browsable(False), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property IsResponseTimeNull() As Boolean
		Get
			If (curObj("ResponseTime") Is Nothing) Then
				Return True 'Return value if  the property is Null.
			Else
				Return False 'Return false if property is not Null.
			End If
		End Get
	End Property
	
	' The ResponseTime property indicates the time elapsed to handle the request.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The ResponseTime property indicates the time elapsed to handle the request."), _
		TypeConverter(GetType(WMIValueTypeConverter))> _
		Public ReadOnly Property ResponseTime() As UInt32
		Get
			If (curObj("ResponseTime") Is Nothing) Then
				Return CType(Nothing, UInt32)
			Else
				Return CType((curObj("ResponseTime")), UInt32)
			End If
		End Get
	End Property
	
	' The IsResponseTimeToLiveNull property returns the Null state of the underlying property.
	<Browsable(False), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property IsResponseTimeToLiveNull() As Boolean
		Get
			If (curObj("ResponseTimeToLive") Is Nothing) Then
				Return True 'Return value if  the property is Null.
			Else
				Return False 'Return false if property is not Null.
			End If
		End Get
	End Property
	
	' The ResponseTimeToLive property indicates the time to live from moment the request is received.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The ResponseTimeToLive property indicates the time to live from moment the request is received."), _
		TypeConverter(GetType(WMIValueTypeConverter))> _
		Public ReadOnly Property ResponseTimeToLive() As UInt32
		Get
			If (curObj("ResponseTimeToLive") Is Nothing) Then
				Return CType(Nothing, UInt32)
			Else
				Return CType((curObj("ResponseTimeToLive")), UInt32)
			End If
		End Get
	End Property

	' The RouteRecord property holds a record of intermediate hops.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The RouteRecord property holds a record of intermediate hops.")> _
		Public ReadOnly Property RouteRecord() As String()
		Get
			Return CType(curObj("RouteRecord"), String())
		End Get
	End Property
	
	' The RouteRecordResolved property holds the resolved address corresponding to the RouteRecord entry.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The RouteRecordResolved property holds the resolved address corresponding to the RouteRecord entry.")> _
		Public ReadOnly Property RouteRecordResolved() As String()
		Get
			Return CType(curObj("RouteRecordResolved"), String())
		End Get
	End Property
	
	' The SourceRoute property contais a comma separated list of valid Source Routes.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The SourceRoute property contais a comma separated list of valid Source Routes.")> _
		Public ReadOnly Property SourceRoute() As String
		Get
			Return CType(curObj("SourceRoute"), String)
		End Get
	End Property
	
	' The IsSourceRouteTypeNull property returns the Null state of the underlying property.
	<Browsable(False), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property IsSourceRouteTypeNull() As Boolean
		Get
			If (curObj("SourceRouteType") Is Nothing) Then
				Return True 'Return value if  the property is Null.
			Else
				Return False 'Return false if property is not Null.
			End If
		End Get
	End Property
	
	' The SourceRouteType property indicates the type of source route option to be used on host list specified in the SourceRoute property. If a value outside of the ValueMap is specified 0 is assumed. The default  is zero.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The SourceRouteType property indicates the type of source route option to be used on host list specified in the SourceRoute property. If a value outside of the ValueMap is specified 0 is assumed. The default  is zero."), _
		TypeConverter(GetType(WMIValueTypeConverter))> _
		Public ReadOnly Property SourceRouteType() As UInt32
		Get
			If (curObj("SourceRouteType") Is Nothing) Then
				Return CType(Nothing, UInt32)
			Else
				Return CType((curObj("SourceRouteType")), UInt32)
			End If
		End Get
	End Property
	
	' The IsStatusCodeNull property returns the Null state of the underlying property.
	<Browsable(False), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property IsStatusCodeNull() As Boolean
		Get
			If (curObj("StatusCode") Is Nothing) Then
				Return True 'Return value if  the property is Null.
			Else
				Return False 'Return false if property is not Null.
			End If
		End Get
	End Property
	
	' Enumerated values for the StatusCode property.
	Enum StatusCodeValues As Long
		Success = 0
		Buffer_Too_Small = 11001
		Destination_Net_Unreachable = 11002
		Destination_Host_Unreachable = 11003
		Destination_Protocol_Unreachable = 11004
		Destination_Port_Unreachable = 11005
		No_Resources = 11006
		Bad_Option = 11007
		Hardware_Error = 11008
		Packet_Too_Big = 11009
		Request_Timed_Out = 11010
		Bad_Request = 11011
		Bad_Route = 11012
		TimeToLive_Expired_Transit = 11013
		TimeToLive_Expired_Reassembly = 11014
		Parameter_Problem = 11015
		Source_Quench = 11016
		Option_Too_Big = 11017
		Bad_Destination = 11018
		Negotiating_IPSEC = 11032
		General_Failure = 11050
	End Enum
	
	' The StatusCode property returns the ping status codes.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The StatusCode property returns the ping status codes."), _
		TypeConverter(GetType(WMIValueTypeConverter))> _
		Public ReadOnly Property StatusCode() As StatusCodeValues
		Get
			' A null StatusCode comes back as 0, which is the same number as Success. A
			' missing status and a successful ping look alike, so check IsStatusCodeNull
			' before treating 0 as a reply.
			If (curObj("StatusCode") Is Nothing) Then
				Return CType(System.Convert.ToInt64(0), StatusCodeValues)
			Else
				' The value goes through Int64 because the enum's underlying type is Long. A
				' code missing from StatusCodeValues still converts and arrives as an unnamed
				' member, so code that switches on it needs a default branch.
				Return CType(System.Convert.ToInt64(curObj("StatusCode")), StatusCodeValues)
			End If
		End Get
	End Property
	
	' The IsTimeoutNull property returns the Null state of the underlying property.
	<Browsable(False), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property IsTimeoutNull() As Boolean
		Get
			If (curObj("Timeout") Is Nothing) Then
				Return True 'Return value if  the property is Null.
			Else
				Return False 'Return false if property is not Null.
			End If
		End Get
	End Property
	
	' The Timeout property indicates the Timeout value in milliseconds. If a response is not received in this time no response  will be assumed. The default is 4000 milliseconds.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The Timeout property indicates the Timeout value in milliseconds. If a response is not received in this time no response  will be assumed. The default is 4000 milliseconds."), _
		TypeConverter(GetType(WMIValueTypeConverter))> _
		Public ReadOnly Property Timeout() As UInt32
		Get
			If (curObj("Timeout") Is Nothing) Then
				Return CType(Nothing, UInt32)
			Else
				Return CType((curObj("Timeout")), UInt32)
			End If
		End Get
	End Property

	' The TimeStampRecord property holds a record timestamps for intermediate hops.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The TimeStampRecord property holds a record timestamps for intermediate hops.")> _
		Public ReadOnly Property TimeStampRecord() As UInt32()
		Get
			Return CType(curObj("TimeStampRecord"), UInt32())
		End Get
	End Property
	
	' The TimeStampRecordAddress property holds the intermediate hop corresponding to the TimeStampRecord entry.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The TimeStampRecordAddress property holds the intermediate hop corresponding to the TimeStampRecord entry.")> _
		Public ReadOnly Property TimeStampRecordAddress() As String()
		Get
			Return CType(curObj("TimeStampRecordAddress"), String())
		End Get
	End Property
	
	' The TimeStampRecordAddressResolved property holds the resolved address corresponding to the TimeStampRecordAddress entry.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The TimeStampRecordAddressResolved property holds the resolved address corresponding to the TimeStampRecordAddress entry.")> _
		Public ReadOnly Property TimeStampRecordAddressResolved() As String()
		Get
			Return CType(curObj("TimeStampRecordAddressResolved"), String())
		End Get
	End Property
	
	' The IsTimestampRouteNull property returns the Null state of the underlying property.
	<Browsable(False), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property IsTimestampRouteNull() As Boolean
		Get
			If (curObj("TimestampRoute") Is Nothing) Then
				Return True 'Return value if  the property is Null.
			Else
				Return False 'Return false if property is not Null.
			End If
		End Get
	End Property
	
	' The TimestampRoute property indicates how many hops should be recorded with time stamp information while the packet is enroute. A Timestamp is the number of milliseconds that have passed since midnight UT. If the time is not available in milliseconds or cannot be provided with respect to midnight UT then any time may be inserted as a timestamp provided the high order bit of the timestamp field is set to one to indicate the use of a non-standard value. The default is zero.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The TimestampRoute property indicates how many hops should be recorded with time stamp information while the packet is enroute. A Timestamp is the number of milliseconds that have passed since midnight UT. If the time is not available in milliseconds or cannot be provided with respect to midnight UT then any time may be inserted as a timestamp provided the high order bit of the timestamp field is set to one to indicate the use of a non-standard value. The default is zero."), _
		TypeConverter(GetType(WMIValueTypeConverter))> _
		Public ReadOnly Property TimestampRoute() As UInt32
		Get
			If (curObj("TimestampRoute") Is Nothing) Then
				Return CType(Nothing, UInt32)
			Else
				Return CType((curObj("TimestampRoute")), UInt32)
			End If
		End Get
	End Property
	
	' The IsTimeToLiveNull property returns the Null state of the underlying property.
	<Browsable(False), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property IsTimeToLiveNull() As Boolean
		Get
			If (curObj("TimeToLive") Is Nothing) Then
				Return True 'Return value if  the property is Null.
			Else
				Return False 'Return false if property is not Null.
			End If
		End Get
	End Property
	
	' The TimeToLive property indicates the lifespan of the ping packet in seconds. This is an upper limit and not absolute as all routers MUST decrement this value by one and hops between routers rarely take this amount of time.  When this value becomes zero the packet will be dropped by the router. The default value is 80 seconds.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("The TimeToLive property indicates the lifespan of the ping packet in seconds. This is an upper limit and not absolute as all routers MUST decrement this value by one and hops between routers rarely take this amount of time.  When this value becomes zero the packet will be dropped by the router. The default value is 80 seconds."), _
		TypeConverter(GetType(WMIValueTypeConverter))> _
		Public ReadOnly Property TimeToLive() As UInt32
		Get
			If (curObj("TimeToLive") Is Nothing) Then
				Return CType(Nothing, UInt32)
			Else
				Return CType((curObj("TimeToLive")), UInt32)
			End If
		End Get
	End Property
	
	' The IsTypeofServiceNull property returns the Null state of the underlying property.
	<Browsable(False), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public ReadOnly Property IsTypeofServiceNull() As Boolean
		Get
			If (curObj("TypeofService") Is Nothing) Then
				Return True 'Return value if  the property is Null.
			Else
				Return False 'Return false if property is not Null.
			End If
		End Get
	End Property
	
	' the TypeOfService property indicates which type of service is used.  The default value is 0.
	<Browsable(True), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
		Description("the TypeOfService property indicates which type of service is used.  The default value is 0."), _
		TypeConverter(GetType(WMIValueTypeConverter))> _
		Public ReadOnly Property TypeofService() As UInt32
		Get
			If (curObj("TypeofService") Is Nothing) Then
				Return CType(Nothing, UInt32)
			Else
				Return CType((curObj("TypeofService")), UInt32)
			End If
		End Get
	End Property
	
	''' <summary>
	''' Fast path: if the path already names the class (compared case-insensitively, invariant
	''' culture), it is accepted without contacting the service. The key-based constructors
	''' always take this path, because ConstructPath writes Win32_PingStatus into it. Any other
	''' path, including one with no class name, builds a ManagementObject and reads its __CLASS,
	''' which does contact the management service.
	''' </summary>
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
		If ((Not path Is Nothing) _
					AndAlso (string.Compare(path.ClassName, ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
			Return True
		Else
			Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	' Private function to check that the class that we want to construct is 
	' actually in the WMI object passed in.
	Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
		Dim ClassesArray As Array
		Dim I As Integer
		If ((Not theObj Is Nothing) _
					AndAlso (string.Compare(CType(theObj("__CLASS"), String), ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
			Return True
		Else
			ClassesArray = CType(theObj("__DERIVATION"), Array)
			If (Not ClassesArray Is Nothing) Then
				I = 0
				I = 0
				Do While (I < ClassesArray.Length)
					If (string.Compare(CType(ClassesArray.GetValue(I), String), ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
						Return True
					End If
					I = (I + 1)
				Loop
			End If
		End If
		Return False
	End Function
	
	' This method is used only in the XML Serialization/Deserialization
	' Logic. Is is not intended to be used directly from user code.
	Private Function ShouldSerializeBufferSize() As Boolean
		' ComponentModel finds these methods by the name ShouldSerialize followed by the
		' property name. Renaming a property without renaming its pair stops null values from
		' showing as blank.
		If (IsBufferSizeNull = False) Then
			Return True
		End If
		Return False
	End Function
	
	' This method is used only in the XML Serialization/Deserialization
	' Logic. Is is not intended to be used directly from user code.
	Private Function ShouldSerializeNoFragmentation() As Boolean
		If (IsNoFragmentationNull = False) Then
			Return True
		End If
		Return False
	End Function
	
	' This method is used only in the XML Serialization/Deserialization
	' Logic. Is is not intended to be used directly from user code.
	Private Function ShouldSerializePrimaryAddressResolutionStatus() As Boolean
		If (IsPrimaryAddressResolutionStatusNull = False) Then
			Return True
		End If
		Return False
	End Function
	
	' This method is used only in the XML Serialization/Deserialization
	' Logic. Is is not intended to be used directly from user code.
	Private Function ShouldSerializeRecordRoute() As Boolean
		If (IsRecordRouteNull = False) Then
			Return True
		End If
		Return False
	End Function
	
	' This method is used only in the XML Serialization/Deserialization
	' Logic. Is is not intended to be used directly from user code.
	Private Function ShouldSerializeReplyInconsistency() As Boolean
		If (IsReplyInconsistencyNull = False) Then
			Return True
		End If
		Return False
	End Function
	
	' This method is used only in the XML Serialization/Deserialization
	' Logic. Is is not intended to be used directly from user code.
	Private Function ShouldSerializeReplySize() As Boolean
		If (IsReplySizeNull = False) Then
			Return True
		End If
		Return False
	End Function
	
	' This method is used only in the XML Serialization/Deserialization
	' Logic. Is is not intended to be used directly from user code.
	Private Function ShouldSerializeResolveAddressNames() As Boolean
		If (IsResolveAddressNamesNull = False) Then
			Return True
		End If
		Return False
	End Function
	
	' This method is used only in the XML Serialization/Deserialization
	' Logic. Is is not intended to be used directly from user code.
	Private Function ShouldSerializeResponseTime() As Boolean
		If (IsResponseTimeNull = False) Then
			Return True
		End If
		Return False
	End Function
	
	' This method is used only in the XML Serialization/Deserialization
	' Logic. Is is not intended to be used directly from user code.
	Private Function ShouldSerializeResponseTimeToLive() As Boolean
		If (IsResponseTimeToLiveNull = False) Then
			Return True
		End If
		Return False
	End Function
	
	' This method is used only in the XML Serialization/Deserialization
	' Logic. Is is not intended to be used directly from user code.
	Private Function ShouldSerializeSourceRouteType() As Boolean
		If (IsSourceRouteTypeNull = False) Then
			Return True
		End If
		Return False
	End Function
	
	' This method is used only in the XML Serialization/Deserialization
	' Logic. Is is not intended to be used directly from user code.
	Private Function ShouldSerializeStatusCode() As Boolean
		If (IsStatusCodeNull = False) Then
			Return True
		End If
		Return False
	End Function
	
	' This method is used only in the XML Serialization/Deserialization
	' Logic. Is is not intended to be used directly from user code.
	Private Function ShouldSerializeTimeout() As Boolean
		If (IsTimeoutNull = False) Then
			Return True
		End If
		Return False
	End Function
	
	' This method is used only in the XML Serialization/Deserialization
	' Logic. Is is not intended to be used directly from user code.
	Private Function ShouldSerializeTimestampRoute() As Boolean
		If (IsTimestampRouteNull = False) Then
			Return True
		End If
		Return False
	End Function
	
	' This method is used only in the XML Serialization/Deserialization
	' Logic. Is is not intended to be used directly from user code.
	Private Function ShouldSerializeTimeToLive() As Boolean
		If (IsTimeToLiveNull = False) Then
			Return True
		End If
		Return False
	End Function
	
	' This method is used only in the XML Serialization/Deserialization
	' Logic. Is is not intended to be used directly from user code.
	Private Function ShouldSerializeTypeofService() As Boolean
		If (IsTypeofServiceNull = False) Then
			Return True
		End If
		Return False
	End Function
	
	' Method to commit the changes to the system.
	<Browsable(True)> _
		Sub CommitObject()
		' Writes the bound object through Put. For an embedded object this is a silent no-op.
		If (isEmbedded = False) Then
			PrivateLateBoundObject.Put()
		End If
	End Sub
	
	' Constructr path based on key values.
	Private Shared Function ConstructPath(ByVal keyAddress As String, ByVal keyBufferSize As UInt32, ByVal keyNoFragmentation As Boolean, ByVal keyRecordRoute As UInt32, ByVal keyResolveAddressNames As Boolean, ByVal keySourceRoute As String, ByVal keySourceRouteType As UInt32, ByVal keyTimeout As UInt32, ByVal keyTimestampRoute As UInt32, ByVal keyTimeToLive As UInt32, ByVal keyTypeofService As UInt32) As String
		Dim strPath As String
		strPath = "root\CimV2:Win32_PingStatus"
		' Builds a key-based object path that lists all eleven keys in a fixed order. String
		' keys go inside double quotes with backslashes and quotes escaped, and Booleans print
		' through ToString.
		' For example, Address "host1", BufferSize 32, Timeout 4000, TimeToLive 80,
		' SourceRoute "" and every other key 0 or False gives:
		strPath = (strPath + ("." _
					+ ("Address=" _
					+ ("""" _
					+ (keyAddress.Replace("\", "\\").Replace("""", "\""") + """")))))
		strPath = (strPath + ("," _
					+ ("BufferSize=" _
					+ (keyBufferSize.ToString + ("," _
					+ ("NoFragmentation=" _
					+ (keyNoFragmentation.ToString + ("," _
					+ ("RecordRoute=" _
					+ (keyRecordRoute.ToString + ("," _
					+ ("ResolveAddressNames=" _
					+ (keyResolveAddressNames.ToString + ("," _
					+ ("SourceRoute=" _
					+ ("""" _
					+ (If(keySourceRoute, "").Replace("\", "\\").Replace("""", "\""") + ("""" _
					+ (",SourceRouteType=" _
					+ (keySourceRouteType.ToString + (",Timeout=" _
					+ (keyTimeout.ToString + (",TimestampRoute=" _
					+ (keyTimestampRoute.ToString + (",TimeToLive=" _
					+ (keyTimeToLive.ToString + (",TypeofService=" + keyTypeofService.ToString)))))))))))))))))))))))))))
		Return strPath
	End Function
	
	' Enumerator implementation for enumerating instances of the class.
	Public Shared Function GetInstances() As PingStatusCollection
		Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String) As PingStatusCollection
		Return GetInstances(CType(Nothing, ManagementScope), condition, CType(Nothing, String()))
	End Function
	
	Public Shared Function GetInstances(ByVal selectedProperties() As String) As PingStatusCollection
		Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, String), selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As PingStatusCollection
		Return GetInstances(CType(Nothing, ManagementScope), condition, selectedProperties)
	End Function
	
	''' <summary>
	''' Scope resolution order: the scope passed in, then StaticScope, then a new scope on
	''' root\CimV2.
	''' </summary>
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As PingStatusCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As ManagementPath = New ManagementPath
		pathObj.ClassName = "Win32_PingStatus"
		pathObj.NamespacePath = "root\CimV2"
		Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
		' EnsureLocatable is set only when the caller passes no options. Caller-supplied
		' options are used as they are.
		If (enumOptions Is Nothing) Then
			enumOptions = New EnumerationOptions
			enumOptions.EnsureLocatable = True
		End If
		Return New PingStatusCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As PingStatusCollection
		Return GetInstances(mgmtScope, condition, CType(Nothing, String()))
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As PingStatusCollection
		Return GetInstances(mgmtScope, CType(Nothing, String), selectedProperties)
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As PingStatusCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' A Nothing condition adds no WHERE clause, and Nothing for selectedProperties selects
		' every property. For example, condition "Address='host1'" with no properties gives:
		' select * from Win32_PingStatus where Address='host1'.
		Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_PingStatus", condition, selectedProperties))
		' Unlike the EnumerationOptions overload, this one always uses fresh options with
		' EnsureLocatable set. Callers cannot change them.
		Dim enumOptions As EnumerationOptions = New EnumerationOptions
		enumOptions.EnsureLocatable = True
		ObjectSearcher.Options = enumOptions
		Return New PingStatusCollection(ObjectSearcher.Get)
	End Function
	
	' Method to provide a strongly typed collection for the instances of the classes.
	Public Class PingStatusCollection
		Implements ICollection
		
		Private ObjectCollection As ManagementObjectCollection
		
		' The only state info that is required is the resource ID. That can be
		' used to re-bind to the appropriate WMI object.
		Public Sub New(ByVal objCollection As ManagementObjectCollection)
			MyBase.New
			Me.ObjectCollection = objCollection
		End Sub
		
		' Implementation of the ICollection interface.
		ReadOnly Property Count() As Integer Implements ICollection.Count
			Get
				Return ObjectCollection.Count
			End Get
		End Property
		
		ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
			Get
				Return ObjectCollection.IsSynchronized
			End Get
		End Property
		
		ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
			Get
				Return Me
			End Get
		End Property
		
		''' <summary>
		''' The raw objects are copied first and then replaced in place with PingStatus
		''' wrappers. The array's element type must therefore accept both ManagementObject and
		''' PingStatus, for example Object.
		''' </summary>
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
			ObjectCollection.CopyTo(array, index)
			Dim I As Integer
			For I = index To index + ObjectCollection.Count - 1
				array.SetValue(New PingStatus(CType(array.GetValue(I), ManagementObject)), I)
			Next
		End Sub
		
		' Implementation of the GetEnumerator method of IEnumerable.
		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			Return New PingStatusEnumerator(Me.ObjectCollection.GetEnumerator)
		End Function
		
		' Nested class which implements IEnumerator interface.
		Public Class PingStatusEnumerator
			Implements IEnumerator
			
			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New
				Me.ObjectEnumerator = objEnum
			End Sub
			
			ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' Each read of Current builds a new wrapper. Two reads for the same
					' position return different PingStatus instances around the same object.
					Return New PingStatus(CType(ObjectEnumerator.Current, ManagementObject))
				End Get
			End Property
			
			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				' Advancing and resetting are delegated directly, so the enumerator follows
				' the rules of the underlying ManagementObjectCollection.
				Return ObjectEnumerator.MoveNext
			End Function
			
			Public Sub Reset() Implements IEnumerator.Reset
				ObjectEnumerator.Reset
			End Sub
		End Class
	End Class
	
	' TypeConverter to handle null values for ValueType properties
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		Private baseConverter As TypeConverter
		
		Public Sub New(ByVal baseType As Type)
			MyBase.New
			Me.baseConverter = TypeDescriptor.GetConverter(baseType)
		End Sub
		
		Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
			Return Me.baseConverter.CanConvertFrom(context, srcType)
		End Function
		
		Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
			Return Me.baseConverter.CanConvertTo(context, destinationType)
		End Function
		
		Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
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
		
		' Converter, to convert null values to empty strings.
		Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
			' Null WMI values are shown as blank text here, not as 0 or False. The property
			' descriptor asks the matching ShouldSerializeX method, and those methods return
			' False exactly when the underlying WMI value is null. Values that are present go
			' through the base converter unchanged.
			If ((Not context Is Nothing) _
						AndAlso Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance)) Then
				Return ""
			End If
			Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	' Embedded class to represent WMI system Properties.
	<TypeConverter(GetType(ExpandableObjectConverter))> _
		Public Class ManagementSystemProperties
		
		Private PrivateLateBoundObject As ManagementBaseObject
		
		''' <summary>
		''' Holds the same object reference as the outer wrapper. A later change to the outer
		''' object's Path is therefore visible here as well.
		''' </summary>
		Public Sub New(ByVal ManagedObject As ManagementBaseObject)
			MyBase.New
			Me.PrivateLateBoundObject = ManagedObject
		End Sub
		
		''' <summary>
		''' Each of these properties reads the WMI system property of the same name, prefixed
		''' with two underscores.
		''' </summary>
		<Browsable(True)> _
		ReadOnly Property GENUS() As Integer
			Get
				Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property
		
		<Browsable(True)> _
		ReadOnly Property [CLASS]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property
		
		<Browsable(True)> _
		ReadOnly Property SUPERCLASS() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property
		
		<Browsable(True)> _
		ReadOnly Property DYNASTY() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property
		
		<Browsable(True)> _
		ReadOnly Property RELPATH() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property
		
		<Browsable(True)> _
		ReadOnly Property PROPERTY_COUNT() As Integer
			Get
				Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property
		
		<Browsable(True)> _
		ReadOnly Property DERIVATION() As String()
			Get
				Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property
		
		<Browsable(True)> _
		ReadOnly Property SERVER() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property
		
		<Browsable(True)> _
		ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property
		
		<Browsable(True)> _
		ReadOnly Property PATH() As String
			Get
				Return CType(Me.PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
	
	''' <summary>
	''' Builds a new, unsaved instance from the class definition. Scope resolution is
	''' StaticScope first, then a new scope on CreatedWmiNamespace. Nothing reaches the service
	''' until CommitObject is called.
	''' </summary>
	<Browsable(True)> _
		Public Shared Function CreateInstance() As PingStatus
		Dim mgmtScope As ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
		Return New PingStatus(tmpMgmtClass.CreateInstance)
	End Function
	
	' Helper method to delete an instance of the class from the WMI system.
	<Browsable(True)> _
		Public Sub Delete()
		' Removes the bound instance through the management service.
		PrivateLateBoundObject.Delete
	End Sub
End Class
