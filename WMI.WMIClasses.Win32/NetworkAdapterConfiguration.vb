Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management

''' <summary>
''' Derives from Component so it can sit on a designer surface. The Browsable and
''' DesignerSerializationVisibility attributes on its members decide what a property grid lists and
''' what the designer leaves out of generated code.
''' </summary>
Public Class NetworkAdapterConfiguration
    Inherits System.ComponentModel.Component

    'Private variable to hold the embedded WMI object
    Private PrivateLateBoundObject As System.Management.ManagementObject

    'The member variable that will hold the automatic commit behavior
    Private AutoCommitProp As Boolean = True

    'Private variable to hold a reference to the embedded WMI object's system properties
    Private PrivateSystemProperties As ManagementSystemProperties

    'The Namespace the object belongs to.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    'The Classname the object represents
    Private Shared CreatedClassName As String = "Win32_NetworkAdapterConfiguration"

    'Private member variable to hold the WMI namespace to use for all objects created.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    'Private variables for any possibly-embedded objects.
    Private embeddedObj As ManagementBaseObject
    ''' <summary>
    ''' The object every typed property getter reads from: the bound ManagementObject or the
    ''' embedded base object, whichever constructor ran. ManagementClassName also reads it, and
    ''' while it is still Nothing during construction that property falls back to the fixed class
    ''' name.
    ''' </summary>
    Private curObj As ManagementBaseObject
    ''' <summary>
    ''' Set to True only by the ManagementBaseObject constructor. It makes Scope and Path return
    ''' Nothing, turns CommitObject into a no-op, and makes the instance WMI methods return 0
    ''' without calling WMI.
    ''' </summary>
    Private isEmbedded As Boolean = False

    'Different ways to initialize the object when creating it.
    Public Sub New()
        ' Creates a wrapper with no path: the class check is skipped and a blank ManagementObject
        ' is created, which can be pointed at an instance later through the Path setter.
        Me.New(Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The key value is turned into a full instance path by ConstructPath. Because that path names
    ''' this class, CheckIfProperClass succeeds on the class name alone and does not have to fetch
    ''' anything from WMI to decide.
    ''' </summary>
    Public Sub New(ByVal keyIndex As UInt32)
        Me.New(Nothing, New System.Management.ManagementPath(ConstructPath(keyIndex)), _
                   Nothing)
    End Sub

    ''' <summary>
    ''' Same path building as the Index-only constructor, but the ManagementObject resolves in the
    ''' given scope; a Nothing scope is passed on unchanged.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, _
                   ByVal keyIndex As UInt32)
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyIndex)), _
                   Nothing)
    End Sub

    ''' <summary>
    ''' Delegates with no scope; the get options reach both the class check and the
    ''' ManagementObject.
    ''' </summary>
    Public Sub New(ByVal path As System.Management.ManagementPath, _
                   ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub

    ''' <summary>
    ''' Delegates with default get options; the scope is also used if the class check has to fetch
    ''' the object to read its derivation.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, _
                   ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub

    ''' <summary>
    ''' Delegates with neither scope nor get options, so both the check and the object use the
    ''' library defaults.
    ''' </summary>
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub

    ''' <summary>
    ''' Every path-based constructor ends here. The class check runs before curObj is assigned, so
    ''' ManagementClassName still returns the fixed class name and the path is compared against
    ''' Win32_NetworkAdapterConfiguration. A Nothing path skips the check and yields an unbound
    ''' object.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, _
                   ByVal path As System.Management.ManagementPath, _
                   ByVal getOptions As System.Management.ObjectGetOptions)

        If Not (path Is Nothing) Then
            ' When the class name in the path differs, CheckIfProperClass fetches the object and
            ' also accepts it if the class appears in its derivation list, so paths to instances
            ' of derived classes pass.
            If CheckIfProperClass(mgmtScope, path, getOptions) = False Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        ' This ManagementObject is created after the check, so it is a separate object from any
        ' one the check fetched while reading the derivation list.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        ' The system properties view keeps a reference to this same object, so it and curObj read
        ' the same data.
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Wraps an already retrieved ManagementObject, such as one from GetInstances, the collection
    ''' or CreateInstance. VB chooses an overload by the argument's declared type, so anything typed
    ''' as ManagementObject arrives here and not at the embedded constructor.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)

        ' The object's own __CLASS and __DERIVATION values decide, so an instance of a derived
        ' class is accepted as well.
        If CheckIfProperClass(theObject) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Chosen when the argument is typed only as ManagementBaseObject. PrivateLateBoundObject stays
    ''' Nothing, and isEmbedded tells the members that use it to fall back to Nothing, a no-op or 0.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)

        If CheckIfProperClass(theObject) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Fixed text: it does not look at the scope or path this wrapper was actually bound with.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property

    ''' <summary>
    ''' Prefers the live object's __CLASS, which differs from the fixed name for instances of
    ''' derived classes. It falls back to Win32_NetworkAdapterConfiguration when there is no object,
    ''' no class path, or a Nothing or empty class value. Both CheckIfProperClass overloads compare
    ''' against this value.
    ''' </summary>
    <Browsable(True), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            ' curObj is Nothing only while a constructor is still running its class check, which
            ' is when the fallback name is what the check needs.
            If (curObj Is Nothing) = False Then
                If (curObj.ClassPath Is Nothing) = False Then
                    strRet = CType(curObj("__CLASS"), String)
                    If (strRet Is Nothing) _
                        OrElse (strRet = String.Empty) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Built by each constructor around the same object that curObj holds; it is Nothing only if
    ''' construction failed.
    ''' </summary>
    <Browsable(True), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    ''' <summary>
    ''' Hidden from the property grid. It gives callers the raw object, bound or embedded, for WMI
    ''' properties this class exposes no typed member for.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property

    ''' <summary>
    ''' An embedded object has no scope reachable from here, so the getter returns Nothing and the
    ''' setter drops the value without an error.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property Scope() As System.Management.ManagementScope
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            ' Changing the scope of the bound object affects later reads, Put, Delete and instance
            ' method calls made through it.
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Scope = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only this property reads or writes AutoCommitProp; changes are written to WMI through
    ''' CommitObject.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            AutoCommitProp = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting a path re-targets the bound object. The new path is checked against
    ''' ManagementClassName, which at this point reads the current object's __CLASS. Embedded
    ''' wrappers ignore the setter and return Nothing from the getter.
    ''' </summary>
    <Browsable(True)> Public Property Path() As System.Management.ManagementPath
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.Management.ManagementPath)
            If (isEmbedded = False) Then
                ' The check passes no scope or options, so when the class name in Value differs,
                ' the object fetched to read its derivation is looked up without this wrapper's
                ' scope.
                If (CheckIfProperClass(Nothing, Value, Nothing) = False) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shared by every wrapper of this class. GetInstances and CreateInstance use it when no scope
    ''' is given, and every shared WMI method wrapper passes it straight to ManagementClass, even
    ''' when it is Nothing.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            statMgmtScope = Value
        End Set
    End Property

    ''' <summary>
    ''' The typed getter turns a null into False, so this is the only way to tell a missing value
    ''' from a stored False. ShouldSerializeArpAlwaysSourceRoute is built on it.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsArpAlwaysSourceRouteNull() As Boolean
        Get
            If (curObj("ArpAlwaysSourceRoute") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null WMI value reads as False through Convert.ToBoolean(0); otherwise the stored value is
    ''' cast to Boolean. WMIValueTypeConverter makes a property grid show a null as empty text
    ''' instead of False.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("The ArpAlwaysSourceRoute property indicates whether the Address Resolution Protoc" & _
    "ol (ARP) must always use source routing. If this property is TRUE, TCP/IP will t" & _
    "ransmit ARP queries with source routing enabled on Token Ring networks. By defau" & _
    "lt, ARP first queries without source routing, and retries with source routing en" & _
    "abled if no reply was received. Source routing allows the routing of network pac" & _
    "kets across different types of networks. Default: FALSE.")> Public ReadOnly Property ArpAlwaysSourceRoute() As Boolean
        Get
            If (curObj("ArpAlwaysSourceRoute") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("ArpAlwaysSourceRoute"), Boolean)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Tells a missing ArpUseEtherSNAP from False; ShouldSerializeArpUseEtherSNAP and, through it,
    ''' the converter depend on this.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsArpUseEtherSNAPNull() As Boolean
        Get
            If (curObj("ArpUseEtherSNAP") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same null-to-False pattern as ArpAlwaysSourceRoute, so check IsArpUseEtherSNAPNull before
    ''' acting on a False. The shared SetArpUseEtherSNAP changes the value.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The ArpUseEtherSNAP property indicates whether Ethernet packets follow the IEE" & _
    "E 802.3 Sub-Network Access Protocol (SNAP) encoding. Setting this parameter to 1" & _
    " will force TCP/IP to transmit Ethernet packets using 802.3 SNAP encoding. By de" & _
    "fault, the stack transmits packets in DIX Ethernet format. Windows NT/Windows 20" & _
    "00 systems are able to receive both formats. Default: FALSE."), _
     TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property ArpUseEtherSNAP() As Boolean
        Get
            If (curObj("ArpUseEtherSNAP") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("ArpUseEtherSNAP"), Boolean)
            End If
        End Get
    End Property

    ''' <summary>
    ''' String properties have no null companion: a null WMI value comes back from the cast as
    ''' Nothing, so callers must handle Nothing themselves.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("A short textual description (one-line string) of the CIM_Setting object.")> _
    Public ReadOnly Property Caption() As String
        Get
            Return CType(curObj("Caption"), String)
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when WMI holds no value. The property has no setter; the shared
    ''' SetDatabasePath changes the value.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The DatabasePath property indicates a valid Windows file path to standard Inter" & _
    "net database files (HOSTS, LMHOSTS, NETWORKS, PROTOCOLS).  The file path is used" & _
    " by the Windows Sockets interface. This property is only available on Windows NT" & _
    "/Windows 2000 systems.")> Public ReadOnly Property DatabasePath() As String
        Get
            Return CType(curObj("DatabasePath"), String)
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeDeadGWDetectEnabled to keep a missing value out of designer output
    ''' and display.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsDeadGWDetectEnabledNull() As Boolean
        Get
            If (curObj("DeadGWDetectEnabled") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as False even though the attribute text gives TRUE as the default, so only
    ''' IsDeadGWDetectEnabledNull shows whether WMI had a value. SetDeadGWDetect changes it for the
    ''' class.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The DeadGWDetectEnabled property indicates whether dead gateway detection occur" & _
    "s. Setting this parameter to TRUE causes TCP to perform Dead Gateway Detection. " & _
    "With this feature enabled, TCP will ask IP to change to a backup gateway if it r" & _
    "etransmits a segment several times without receiving a response. Default: TRUE."), _
     TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property DeadGWDetectEnabled() As Boolean
        Get
            If (curObj("DeadGWDetectEnabled") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("DeadGWDetectEnabled"), Boolean)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Array properties pass the WMI array through the cast and have no null companion; a null
    ''' value gives Nothing rather than an empty array. Entries pair by position with
    ''' GatewayCostMetric, and SetGateways writes both arrays together.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The DefaultIPGateway property contains a list of IP addresses of default gatewa" & _
    "ys used by the computer system." & ChrW(10) & "Example: 194.161.12.1" & ChrW(32) & "194.162.46.1")> Public ReadOnly Property DefaultIPGateway() As String()
        Get
            Return CType(curObj("DefaultIPGateway"), String())
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsDefaultTOSNull() As Boolean
        Get
            If (curObj("DefaultTOS") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null becomes byte 0, which is also a legal stored value, so only IsDefaultTOSNull shows
    ''' whether WMI had one. SetDefaultTOS takes the same Byte type.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The DefaultTOS property indicates the default Type Of Service (TOS) value set i" & _
    "n the header of outgoing IP packets. RFC 791 defines the values. Default: 0, Vali" & _
    "d Range: 0 - 255."), _
     TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property DefaultTOS() As Byte
        Get
            If (curObj("DefaultTOS") Is Nothing) Then
                Return Convert.ToByte(0)
            Else
                Return CType(curObj("DefaultTOS"), Byte)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeDefaultTTL, so a missing TTL shows as blank instead of 0.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsDefaultTTLNull() As Boolean
        Get
            If (curObj("DefaultTTL") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as 0, below the 1 to 255 range in the attribute text, so IsDefaultTTLNull is
    ''' the reliable test for a missing value.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The DefaultTTL property indicates the default Time To Live (TTL) value set in t" & _
    "he header of outgoing IP packets. The TTL specifies the number of routers an IP " & _
    "packet may pass through to reach its destination before being discarded. Each ro" & _
    "uter decrements the TTL count of a packet by one as it passes through and discar" & _
    "ds the packets if the TTL is 0. Default: 32, Valid Range: 1 - 255."), _
     TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property DefaultTTL() As Byte
        Get
            If (curObj("DefaultTTL") Is Nothing) Then
                Return Convert.ToByte(0)
            Else
                Return CType(curObj("DefaultTTL"), Byte)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when WMI holds no value; there is no null companion for strings.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("A textual description of the CIM_Setting object.")> Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property

    ''' <summary>
    ''' Separates a missing DHCPEnabled from a stored False; ShouldSerializeDHCPEnabled uses it.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsDHCPEnabledNull() As Boolean
        Get
            If (curObj("DHCPEnabled") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as False. EnableDHCP and EnableStatic are the instance methods that change this
    ''' setting on the adapter.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("The DHCPEnabled property indicates whether the dynamic host configuration proto" & _
    "col  (DHCP) server automatically assigns an IP address to the computer system wh" & _
    "en establishing a network connection." & ChrW(10) & "Values: TRUE or FALSE. If TRUE, DHCP is enabled.")> Public ReadOnly Property DHCPEnabled() As Boolean
        Get
            If (curObj("DHCPEnabled") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("DHCPEnabled"), Boolean)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Checked before parsing, because ToDateTime throws on a Nothing string.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsDHCPLeaseExpiresNull() As Boolean
        Get
            If (curObj("DHCPLeaseExpires") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A non-null value is a DMTF string parsed by ToDateTime and shifted into local time. A null
    ''' returns CType(Nothing, DateTime), which is DateTime.MinValue. A malformed string makes
    ''' ToDateTime throw ArgumentOutOfRangeException, so reading this property can throw.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The DHCPLeaseExpires property indicates the expiration date and time for a leas" & _
    "ed IP address that was assigned to the computer by the dynamic host configuratio" & _
    "n protocol (DHCP) server." & ChrW(10) & "Example: 20521201000230.000000000"), _
     TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property DHCPLeaseExpires() As DateTime
        Get
            ' The null test comes first, so ToDateTime only ever receives a non-null string from
            ' here.
            If (curObj("DHCPLeaseExpires") Is Nothing) = False Then
                Return ToDateTime(CType(curObj("DHCPLeaseExpires"), String))
            Else
                Return CType(Nothing, DateTime)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Lets callers and ShouldSerializeDHCPLeaseObtained tell a missing lease date from
    ''' DateTime.MinValue.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsDHCPLeaseObtainedNull() As Boolean
        Get
            If (curObj("DHCPLeaseObtained") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same parsing and null handling as DHCPLeaseExpires: DMTF text through ToDateTime, or
    ''' DateTime.MinValue for null.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("The DHCPLeaseObtained property indicates the date and time the lease was obtain" & _
    "ed for the IP address assigned to the computer by the dynamic host configuration" & _
    " protocol (DHCP) server. " & ChrW(10) & "Example: 19521201000230.000000000")> Public ReadOnly Property DHCPLeaseObtained() As DateTime
        Get
            If (curObj("DHCPLeaseObtained") Is Nothing) = False Then
                Return ToDateTime(CType(curObj("DHCPLeaseObtained"), String))
            Else
                Return CType(Nothing, DateTime)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nothing when WMI holds no server value; no parsing is done.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The DHCPServer property indicates the IP address of the dynamic host configurat" & _
    "ion protocol (DHCP) server." & ChrW(10) & "Example: 154.55.34")> Public ReadOnly Property DHCPServer() As String
        Get
            Return CType(curObj("DHCPServer"), String)
        End Get
    End Property

    ''' <summary>
    ''' Read-only here; SetDNSDomain changes it on the bound instance.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The DNSDomain property indicates an organization name followed by a period and " & _
    "an extension that indicates the type of organization, such as microsoft.com. The" & _
    " name can be any combination of the letters A through Z, the numerals 0 through " & _
    "9, and the hyphen (-), plus the period (.) character used as a separator." & ChrW(10) & "Example: microsoft.com")> Public ReadOnly Property DNSDomain() As String
        Get
            Return CType(curObj("DNSDomain"), String)
        End Get
    End Property

    ''' <summary>
    ''' Changed through the shared SetDNSSuffixSearchOrder or EnableDNS, which act on the class
    ''' rather than on this instance.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The DNSDomainSuffixSearchOrder property specifies the DNS domain suffixes to be " & _
    "appended to the end of host names during name resolution. When attempting to reso" & _
    "lve a fully qualified domain name (FQDN) from a host only name, the system will " & _
    "first append the local domain name. If this is not successful, the system will u" & _
    "se the domain suffix list to create additional FQDNs in the order listed and que" & _
    "ry DNS servers for each." & ChrW(10) & "Example: samples.microsoft.com" & ChrW(32) & "example" & ChrW(46) & "microsoft" & ChrW(46) & "com")> Public ReadOnly Property DNSDomainSuffixSearchOrder() As String()
        Get
            Return CType(curObj("DNSDomainSuffixSearchOrder"), String())
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeDNSEnabledForWINSResolution; the typed getter cannot show a null.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsDNSEnabledForWINSResolutionNull() As Boolean
        Get
            If (curObj("DNSEnabledForWINSResolution") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as False. The shared EnableWINS sets this flag together with the WINS lookup
    ''' settings.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The DNSEnabledForWINSResolution property indicates whether the Domain Name Syst" & _
    "em (DNS) is enabled for name resolution over Windows Internet Naming Service (WI" & _
    "NS) resolution. If the name cannot be resolved using DNS, the name request is fo" & _
    "rwarded to WINS for resolution."), _
     TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property DNSEnabledForWINSResolution() As Boolean
        Get
            If (curObj("DNSEnabledForWINSResolution") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("DNSEnabledForWINSResolution"), Boolean)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when WMI holds no value; EnableDNS takes a host name among its arguments.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The DNSHostName property indicates the host name used to identify the local com" & _
    "puter for authentication by some utilities. Other TCP/IP-based utilities can use " & _
    "this value to acquire the name of the local computer. Host names are stored on D" & _
    "NS servers in a table that maps names to IP addresses for use by DNS. The name c" & _
    "an be any combination of the letters A through Z, the numerals 0 through 9, and " & _
    "the hyphen (-), plus the period (.) character used as a separator. By default, t" & _
    "his value is the Microsoft networking computer name, but the network administrat" & _
    "or can assign another host name without affecting the computer name." & ChrW(10) & "Example: corpdns")> Public ReadOnly Property DNSHostName() As String
        Get
            Return CType(curObj("DNSHostName"), String)
        End Get
    End Property

    ''' <summary>
    ''' The array keeps the order WMI returned. SetDNSServerSearchOrder replaces the whole list on
    ''' this instance.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The DNSServerSearchOrder property indicates an ordered list of server IP addres" & _
    "ses to be used in querying for DNS Servers.")> Public ReadOnly Property DNSServerSearchOrder() As String()
        Get
            Return CType(curObj("DNSServerSearchOrder"), String())
        End Get
    End Property

    ''' <summary>
    ''' Lets designer display and serialization skip a missing value.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsDomainDNSRegistrationEnabledNull() As Boolean
        Get
            If (curObj("DomainDNSRegistrationEnabled") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as False. SetDynamicDNSRegistration sets this together with
    ''' FullDNSRegistrationEnabled in one call.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The DomainDNSRegistrationEnabled property specifies whether the IP addresses fo" & _
    "r this connection are registered in DNS under the domain name of this connection" & _
    ", in addition to registering under the computer's full DNS name. The domain name" & _
    " of this connection is either set via the method SetDNSDomain() or assigned by D" & _
    "HCP. The registered name is the host name of the computer with the domain name a" & _
    "ppended. Windows 2000 only."), _
     TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property DomainDNSRegistrationEnabled() As Boolean
        Get
            If (curObj("DomainDNSRegistrationEnabled") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("DomainDNSRegistrationEnabled"), Boolean)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Needed because the typed getter maps null to 0.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsForwardBufferMemoryNull() As Boolean
        Get
            If (curObj("ForwardBufferMemory") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' UInt32 property whose null reads as 0. The attribute text ties the value to 256-byte
    ''' buffers; for example 74240 is 290 buffers of 256 bytes. The getter does no such check.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The ForwardBufferMemory property indicates how much memory IP allocates to stor" & _
    "e packet data in the router packet queue. When this buffer space is filled, the " & _
    "router begins discarding packets at random from its queue. Packet queue data buf" & _
    "fers are 256 bytes in length, so the value of this parameter should be a multipl" & _
    "e of 256. Multiple buffers are chained together for larger packets. The IP heade" & _
    "r for a packet is stored separately. This parameter is ignored and no buffers ar" & _
    "e allocated if the IP router is not enabled. The buffer size can range from the " & _
    "network MTU to the a value smaller than 0xFFFFFFFF. Default: 74240 (fifty 1480-b" & _
    "yte packets, rounded to a multiple of 256)."), _
     TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property ForwardBufferMemory() As UInt32
        Get
            If (curObj("ForwardBufferMemory") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType(curObj("ForwardBufferMemory"), UInt32)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeFullDNSRegistrationEnabled.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsFullDNSRegistrationEnabledNull() As Boolean
        Get
            If (curObj("FullDNSRegistrationEnabled") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as False; SetDynamicDNSRegistration is the method that writes it.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The FullDNSRegistrationEnabled property specifies whether the IP addresses for " & _
    "this connection are registered in DNS under the computer's full DNS name. The fu" & _
    "ll DNS name of the computer is displayed on the Network Identification tab of th" & _
    "e System Control Panel. Windows 2000 only."), _
     TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property FullDNSRegistrationEnabled() As Boolean
        Get
            If (curObj("FullDNSRegistrationEnabled") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("FullDNSRegistrationEnabled"), Boolean)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Positions match DefaultIPGateway, so element 0 is the metric of the first gateway;
    ''' SetGateways takes both arrays together.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The GatewayCostMetric reflects an integer cost metric (ranging from 1 to 9999) " & _
    "to be used in calculating the fastest, most reliable, and/or least expensive rou" & _
    "tes. This argument has a one to one correspondence with the DefaultIPGateway. Wi" & _
    "ndows 2000 only.")> Public ReadOnly Property GatewayCostMetric() As UInt16()
        Get
            Return CType(curObj("GatewayCostMetric"), UInt16())
        End Get
    End Property

    ''' <summary>
    ''' Needed because a null and level 0 both read as No_Multicast.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsIGMPLevelNull() As Boolean
        Get
            If (curObj("IGMPLevel") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' The WMI value goes through Convert.ToInt32 before the enum cast, so a number outside 0 to 2
    ''' comes back as an unnamed IGMPLevelValues value rather than failing.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("The IGMPLevel property indicates the extent to which the system supports IP mul" & _
    "ticast and participates in the Internet Group Management Protocol. At level 0, t" & _
    "he system provides no multicast support. At level 1, the system may only send IP" & _
    " multicast packets. At level 2, the system may send IP multicast packets and ful" & _
    "ly participate in IGMP to receive multicast packets. Default: 2")> Public ReadOnly Property IGMPLevel() As IGMPLevelValues
        Get
            If (curObj("IGMPLevel") Is Nothing) Then
                Return CType(Convert.ToInt32(0), IGMPLevelValues)
            Else
                ' Convert.ToInt32 accepts the boxed unsigned or byte value WMI returns, which a
                ' direct enum cast of the boxed object could not.
                Return (CType(Convert.ToInt32(curObj("IGMPLevel")), IGMPLevelValues))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Needed because a null Index and a stored 0 read the same.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsIndexNull() As Boolean
        Get
            If (curObj("Index") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Index is the key that ConstructPath puts into instance paths, so a wrapper built from
    ''' keyIndex 5 reads 5 here once bound. A null reads as 0.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("The Index property specifies the index number of the Win32 network adapter conf" & _
    "iguration. The index number is used when there is more than one configuration av" & _
    "ailable.")> Public ReadOnly Property Index() As UInt32
        Get
            If (curObj("Index") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType(curObj("Index"), UInt32)
            End If
        End Get
    End Property

    ''' <summary>
    ''' One string per address, paired by position with IPSubnet; EnableStatic sets both lists at
    ''' once.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The IPAddress property contains a list of all of the IP addresses associated wi" & _
    "th the current network adapter." & ChrW(10) & "Example: 155.34.22.0")> Public ReadOnly Property IPAddress() As String()
        Get
            Return CType(curObj("IPAddress"), String())
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeIPConnectionMetric so a missing metric is shown blank.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsIPConnectionMetricNull() As Boolean
        Get
            If (curObj("IPConnectionMetric") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as 0; SetIPConnectionMetric changes the value on this instance.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("The IPConnectionMetric indicates the cost of using the configured routes for th" & _
    "is IP bound adapter and is the weighted value for those routes in the IP routing" & _
    " table. If there are multiple routes to a destination in the IP routing table, t" & _
    "he route with the lowest metric is used. The default value is 1.Windows 2000 onl" & _
    "y.")> Public ReadOnly Property IPConnectionMetric() As UInt32
        Get
            If (curObj("IPConnectionMetric") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType(curObj("IPConnectionMetric"), UInt32)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Tells a missing IPEnabled from False.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsIPEnabledNull() As Boolean
        Get
            If (curObj("IPEnabled") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as False, so IsIPEnabledNull is needed before treating the adapter as having no
    ''' IP binding.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The IPEnabled property indicates whether TCP/IP is bound and enabled on this ne" & _
    "twork adapt."), _
     TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property IPEnabled() As Boolean
        Get
            If (curObj("IPEnabled") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("IPEnabled"), Boolean)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeIPFilterSecurityEnabled.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsIPFilterSecurityEnabledNull() As Boolean
        Get
            If (curObj("IPFilterSecurityEnabled") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as False. The shared EnableIPFilterSec changes it through the class rather than
    ''' through this instance.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("The IPFilterSecurityEnabled property indicates whether IP port security is enab" & _
    "led globally across all IP-bound network adapters. This property is used in conj" & _
    "unction with IPSecPermitTCPPorts, IPSecPermitUDPPorts, and IPSecPermitIPProtocol" & _
    "s. A value of TRUE indicates that IP port security is enabled and that the secur" & _
    "ity values associated with individual network adapters are in effect. A value of" & _
    " FALSE indicates IP filter security is disabled across all network adapters and " & _
    "allows all port and protocol traffic to flow unfiltered.")> Public ReadOnly Property IPFilterSecurityEnabled() As Boolean
        Get
            If (curObj("IPFilterSecurityEnabled") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("IPFilterSecurityEnabled"), Boolean)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeIPPortSecurityEnabled.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsIPPortSecurityEnabledNull() As Boolean
        Get
            If (curObj("IPPortSecurityEnabled") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same null-to-False pattern; there is no matching setter method in this class.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("The IPPortSecurityEnabled property indicates whether IP port security is enable" & _
    "d globally across all IP-bound network adapters. This property has been depreca" & _
    "ted in favor of IPFilterSecurityEnabled.")> Public ReadOnly Property IPPortSecurityEnabled() As Boolean
        Get
            If (curObj("IPPortSecurityEnabled") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("IPPortSecurityEnabled"), Boolean)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Protocol numbers arrive as strings. EnableIPSec writes this list together with the TCP and
    ''' UDP port lists.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The IPSecPermitIPProtocols property lists the protocols permitted to run over t" & _
    "he IP. The list of protocols is defined using the EnableIPSec method. The list w" & _
    "ill either be empty or contain numeric values. A numeric value of zero indicates" & _
    " access permission is granted for all protocols. An empty string indicates that " & _
    "no protocols are permitted to run when IPFilterSecurityEnabled is TRUE.")> Public ReadOnly Property IPSecPermitIPProtocols() As String()
        Get
            Return CType(curObj("IPSecPermitIPProtocols"), String())
        End Get
    End Property

    ''' <summary>
    ''' Port numbers arrive as strings; EnableIPSec replaces this list along with the other two.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The IPSecPermitTCPPorts property lists the ports that will be granted access pe" & _
    "rmission for TCP. The list of protocols is defined using the EnableIPSec method." & _
    " The list will either be empty or contain numeric values. A numeric value of zer" & _
    "o indicates access permission is granted for all ports. An empty string indicate" & _
    "s that no ports are granted access permission when IPFilterSecurityEnabled is TR" & _
    "UE.")> Public ReadOnly Property IPSecPermitTCPPorts() As String()
        Get
            Return CType(curObj("IPSecPermitTCPPorts"), String())
        End Get
    End Property

    ''' <summary>
    ''' Port numbers arrive as strings; written only through EnableIPSec with the other two lists.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The IPSecPermitUDPPorts property lists the ports that will be granted User Datag" & _
    "ram Protocol (UDP) access permission. The list of protocols is defined using the" & _
    " EnableIPSec method. The list will either be empty or contain numeric values. A " & _
    "numeric value of zero indicates access permission is granted for all ports. An e" & _
    "mpty string indicates that no ports are granted access permission when IPFilterS" & _
    "ecurityEnabled is TRUE.")> Public ReadOnly Property IPSecPermitUDPPorts() As String()
        Get
            Return CType(curObj("IPSecPermitUDPPorts"), String())
        End Get
    End Property

    ''' <summary>
    ''' One mask per entry of IPAddress, paired by position.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The IPSubnet property contains a list of all the subnet masks associated with t" & _
    "he current network adapter." & ChrW(10) & "Example: 255.255.0")> Public ReadOnly Property IPSubnet() As String()
        Get
            Return CType(curObj("IPSubnet"), String())
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeIPUseZeroBroadcast.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsIPUseZeroBroadcastNull() As Boolean
        Get
            If (curObj("IPUseZeroBroadcast") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as False; the shared SetIPUseZeroBroadcast changes it.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The IPUseZeroBroadcast property indicates whether IP zeros-broadcasts are used." & _
    " If this parameter is set TRUE, then IP uses zeros-broadcasts (0.0.0.0), and the " & _
    "system uses ones-broadcasts (255.255.255.255). Computer systems generally use on" & _
    "es-broadcasts, but those derived from BSD implementations use zeros-broadcasts. " & _
    "Systems that do not use that same broadcasts will not interoperate on the same n" & _
    "etwork. Default: FALSE."), _
     TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property IPUseZeroBroadcast() As Boolean
        Get
            If (curObj("IPUseZeroBroadcast") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("IPUseZeroBroadcast"), Boolean)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when WMI holds no value.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The IPXAddress property indicates the Internetworking Packet Exchange (IPX) addr" & _
    "ess of the network adapter. The IPX address identifies a computer system on a ne" & _
    "twork using the IPX protocol.")> Public ReadOnly Property IPXAddress() As String
        Get
            Return CType(curObj("IPXAddress"), String)
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeIPXEnabled.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsIPXEnabledNull() As Boolean
        Get
            If (curObj("IPXEnabled") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as False; no setter method for this value exists in this class.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The IPXEnabled property determines whether the or Internetwork Packet Exchange " & _
    "(IPX) protocol is bound and enabled for this adapter."), _
     TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property IPXEnabled() As Boolean
        Get
            If (curObj("IPXEnabled") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("IPXEnabled"), Boolean)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Built element by element because WMI hands back an untyped array. Each value goes through
    ''' Int64 to match the Long-based IPXFrameTypeValues, so 255 maps to AUTO. A null gives Nothing
    ''' and an empty WMI array gives a zero-length result.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The IPXFrameType property represents an integer array of frame type identifiers" & _
    ". The values in this array correspond to the elements in the IPXNetworkNumber.")> Public ReadOnly Property IPXFrameType() As IPXFrameTypeValues()
        Get
            Dim array As System.Array = CType(curObj("IPXFrameType"), System.Array)
            ' The cast to System.Array yields Nothing for a null WMI value, and returning early
            ' keeps the ReDim below from reading Length on Nothing.
            If (array Is Nothing) Then
                Return Nothing
            End If
            Dim arrCounter As Int32
            Dim arrEnumVals() As IPXFrameTypeValues
            ' The upper bound is Length - 1, so the result has exactly as many elements; for a
            ' length of 0 the bound is -1 and the array is empty.
            ReDim arrEnumVals(array.Length - 1)
            arrCounter = 0
            ' System.Array gives no typed access here, so each element is read with GetValue and
            ' converted on its own.
            Do While (arrCounter < array.Length)
                arrEnumVals(arrCounter) = _
                    CType(Convert.ToInt64(array.GetValue(arrCounter)), IPXFrameTypeValues)
                arrCounter = arrCounter + 1
            Loop
            Return arrEnumVals
        End Get
    End Property

    ''' <summary>
    ''' Needed because a null and INVALID_ENUM_VALUE both read as 0.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsIPXMediaTypeNull() As Boolean
        Get
            If (curObj("IPXMediaType") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as 0, which IPXMediaTypeValues names INVALID_ENUM_VALUE; a stored 8 maps to
    ''' ARCNET.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("The IPXMediaType property represents an Internetworking Packet Exchange (IPX) m" & _
    "edia type identifier.")> Public ReadOnly Property IPXMediaType() As IPXMediaTypeValues
        Get
            If (curObj("IPXMediaType") Is Nothing) Then
                Return CType(Convert.ToInt64(0), IPXMediaTypeValues)
            Else
                Return (CType(Convert.ToInt64(curObj("IPXMediaType")), IPXMediaTypeValues))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Paired by position with IPXFrameType; SetIPXFrameTypeNetworkPairs writes both arrays.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The IPXNetworkNumber property represents an array of characters that uniquely i" & _
    "dentifies a frame/network adapter combination on the computer system. The NetWar" & _
    "e Link (NWLink) IPX/SPX-compatible transport in Windows 2000 and Windows NT 4.0 " & _
    "and greater uses two distinctly different types of network numbers. This number" & _
    " is sometimes referred to as the external network number. It must be unique for " & _
    "each network segment. The order in this string list will correspond item-for-ite" & _
    "m with the elements in the IPXFrameType property.")> Public ReadOnly Property IPXNetworkNumber() As String()
        Get
            Return CType(curObj("IPXNetworkNumber"), String())
        End Get
    End Property

    ''' <summary>
    ''' The shared SetIPXVirtualNetworkNumber is the method that changes it.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The IPXVirtualNetNumber property uniquely identifies the computer system on the" & _
    " network. It is represented in the form of an eight-character hexadecimal digit." & _
    " Windows NT/2000 uses the virtual network number (also known as an internal netw" & _
    "ork number) for internal routing.")> Public ReadOnly Property IPXVirtualNetNumber() As String
        Get
            Return CType(curObj("IPXVirtualNetNumber"), String)
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeKeepAliveInterval.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsKeepAliveIntervalNull() As Boolean
        Get
            If (curObj("KeepAliveInterval") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as 0, outside the 1 to 0xFFFFFFFF range in the attribute text;
    ''' SetKeepAliveInterval changes it.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The KeepAliveInterval property indicates the interval separating Keep Alive Retr" & _
    "ansmissions until a response is received. Once a response is received, the delay" & _
    " until the next Keep Alive Transmission is again controlled by the value of Keep" & _
    "AliveTime. The connection will be aborted after the number of retransmissions sp" & _
    "ecified by TcpMaxDataRetransmissions have gone unanswered. Default: 1000, Valid " & _
    "Range: 1 - 0xFFFFFFFF."), _
     TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property KeepAliveInterval() As UInt32
        Get
            If (curObj("KeepAliveInterval") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType(curObj("KeepAliveInterval"), UInt32)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeKeepAliveTime.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsKeepAliveTimeNull() As Boolean
        Get
            If (curObj("KeepAliveTime") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as 0. The attribute default of 7,200,000 is two hours in milliseconds:
    ''' 7,200,000 / 1000 / 3600 = 2.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The KeepAliveTime property indicates how often the TCP attempts to verify that a" & _
    "n idle connection is still intact by sending a Keep Alive Packet. A remote syste" & _
    "m that is reachable will acknowledge the keep alive transmission. Keep Alive pac" & _
    "kets are not sent by default. This feature may be enabled in a connection by an " & _
    "application. Default: 7,200,000 (two hours)"), _
     TypeConverter(GetType(WMIValueTypeConverter))> Public ReadOnly Property KeepAliveTime() As UInt32
        Get
            If (curObj("KeepAliveTime") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType(curObj("KeepAliveTime"), UInt32)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returned as the text WMI stores; nothing is parsed or reformatted.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The MACAddress property indicates the Media Access Control (MAC) address of the" & _
    " network adapter. A MAC address is assigned by the manufacturer to uniquely iden" & _
    "tify the network adapter." & ChrW(10) & "Example: 00:80:C7:8F:6C:96")> Public ReadOnly Property MACAddress() As String
        Get
            Return CType(curObj("MACAddress"), String)
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeMTU.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsMTUNull() As Boolean
        Get
            If (curObj("MTU") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as 0, below the minimum of 68 in the attribute text, so a 0 here points to a
    ''' missing value. The shared SetMTU changes it.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("The MTU property overrides the default Maximum Transmission Unit (MTU) for a net" & _
    "work interface. The MTU is the maximum packet size (including the transport head" & _
    "er) that the transport will transmit over the underlying network. The IP datagra" & _
    "m can span multiple packets. The range of this value spans the minimum packet si" & _
    "ze (68) to the MTU supported by the underlying network.")> Public ReadOnly Property MTU() As UInt32
        Get
            If (curObj("MTU") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType(curObj("MTU"), UInt32)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeNumForwardPackets.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsNumForwardPacketsNull() As Boolean
        Get
            If (curObj("NumForwardPackets") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as 0. With 74240 bytes of forward buffer, the upper bound in the attribute text
    ''' is 74240 / 256 = 290 headers; the getter applies no limit.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("The NumForwardPackets property indicates the number of IP packet headers alloca" & _
    "ted for the router packet queue. When all headers are in use, the router will be" & _
    "gin to discard packets from the queue at random. This value should be at least a" & _
    "s large as the ForwardBufferMemory value divided by the maximum IP data size of " & _
    "the networks connected to the router. It should be no larger than the ForwardBuf" & _
    "ferMemory value divided by 256, since at least 256 bytes of forward buffer memor" & _
    "y are used for each packet. The optimal number of forward packets for a given Fo" & _
    "rwardBufferMemory size depends on the type of traffic carried on the network. It" & _
    " will lie somewhere between these two values. If the router is not enabled, this" & _
    " parameter is ignored and no headers are allocated. Default: 50, Valid Range: 1 " & _
    "- 0xFFFFFFFE.")> Public ReadOnly Property NumForwardPackets() As UInt32
        Get
            If (curObj("NumForwardPackets") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType(curObj("NumForwardPackets"), UInt32)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializePMTUBHDetectEnabled.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsPMTUBHDetectEnabledNull() As Boolean
        Get
            If (curObj("PMTUBHDetectEnabled") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as False; the shared SetPMTUBHDetect changes it.
    ''' </summary>
    <Browsable(True), _
       DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
       TypeConverter(GetType(WMIValueTypeConverter)), _
       Description("The PMTUBHDetectEnabled property indicates whether detection of black hole rou" & _
      "ters occurs. Setting this parameter to TRUE causes TCP to try to detect black ho" & _
      "le routers while discovering the path of the Maximum Transmission Unit. A black " & _
      "hole router does not return ICMP Destination Unreachable messages when it needs " & _
      "to fragment an IP datagram with the Don't Fragment bit set. TCP depends on recei" & _
      "ving these messages to perform Path MTU Discovery. With this feature enabled, TC" & _
      "P will try to send segments without the Don't Fragment bit set if several retran" & _
      "smissions of a segment go unacknowledged. If the segment is acknowledged as a re" & _
      "sult, the MSS will be decreased and the Don't Fragment bit will be set in future" & _
      " packets on the connection. Enabling black hole detection increases the maximum " & _
      "number of retransmissions performed for a given segment. The default value of th" & _
      "is property is FALSE.")> Public ReadOnly Property PMTUBHDetectEnabled() As Boolean
        Get
            If (curObj("PMTUBHDetectEnabled") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("PMTUBHDetectEnabled"), Boolean)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializePMTUDiscoveryEnabled.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsPMTUDiscoveryEnabledNull() As Boolean
        Get
            If (curObj("PMTUDiscoveryEnabled") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as False even though the attribute text gives TRUE as the default; the shared
    ''' SetPMTUDiscovery changes it.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("The PMTUDiscoveryEnabled property indicates whether the Maximum Transmission Un" & _
    "it (MTU) path is discovered. Setting this parameter to TRUE causes TCP to attemp" & _
    "t to discover the MTU (the largest packet size) over the path to a remote host. " & _
    "By discovering the MTU path and limiting TCP segments to this size, TCP can elim" & _
    "inate fragmentation at routers along the path that connect networks with differe" & _
    "nt MTUs. Fragmentation adversely affects TCP throughput and network congestion. " & _
    "Setting this parameter to FALSE causes an MTU of 576 bytes to be used for all co" & _
    "nnections that are not to machines on the local subnet. Default: TRUE.")> Public ReadOnly Property PMTUDiscoveryEnabled() As Boolean
        Get
            If (curObj("PMTUDiscoveryEnabled") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("PMTUDiscoveryEnabled"), Boolean)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when WMI holds no value.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The ServiceName property indicates the service name of the network adapter. Thi" & _
    "s name is usually shorter than the full product name. " & ChrW(10) & "Example: Elnkii.")> Public ReadOnly Property ServiceName() As String
        Get
            Return CType(curObj("ServiceName"), String)
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when WMI holds no value; no parsing is done.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The identifier by which the CIM_Setting object is known.")> Public ReadOnly Property SettingID() As String
        Get
            Return CType(curObj("SettingID"), String)
        End Get
    End Property

    ''' <summary>
    ''' Needed because a null and EnableNetbiosViaDhcp both read as 0.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsTcpipNetbiosOptionsNull() As Boolean
        Get
            If (curObj("TcpipNetbiosOptions") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Converted through Int32 into the enum, so values outside 0 to 2 come back unnamed.
    ''' SetTcpipNetbios takes a raw UInt32, so pass CUInt of an enum member.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("The TcpipNetbiosOptions property specifies a bitmap of the possible settings re" & _
    "lated to NetBIOS over TCP/IP. Windows 2000 only.")> Public ReadOnly Property TcpipNetbiosOptions() As TcpipNetbiosOptionsValues
        Get
            If (curObj("TcpipNetbiosOptions") Is Nothing) Then
                Return CType(Convert.ToInt32(0), TcpipNetbiosOptionsValues)
            Else
                Return (CType(Convert.ToInt32(curObj("TcpipNetbiosOptions")), TcpipNetbiosOptionsValues))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeTcpMaxConnectRetransmissions.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsTcpMaxConnectRetransmissionsNull() As Boolean
        Get
            If (curObj("TcpMaxConnectRetransmissions") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as 0, which is also inside the valid range, so
    ''' IsTcpMaxConnectRetransmissionsNull is the only way to tell.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("The TcpMaxConnectRetransmissions property indicates the number of times TCP wil" & _
    "l attempt to retransmit a Connect Request before terminating the connection. The" & _
    " initial retransmission timeout is 3 seconds. The retransmission timeout doubles" & _
    " for each attempt. Default: 3, Valid Range: 0 - 0xFFFFFFFF.")> Public ReadOnly Property TcpMaxConnectRetransmissions() As UInt32
        Get
            If (curObj("TcpMaxConnectRetransmissions") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType(curObj("TcpMaxConnectRetransmissions"), UInt32)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeTcpMaxDataRetransmissions.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsTcpMaxDataRetransmissionsNull() As Boolean
        Get
            If (curObj("TcpMaxDataRetransmissions") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as 0, also a legal stored value; the shared SetTcpMaxDataRetransmissions
    ''' changes it.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("The TcpMaxDataRetransmissions property indicates the number of times TCP will re" & _
    "transmit an individual data segment (non-connect segment) before terminating the" & _
    " connection. The retransmission timeout doubles with each successive retransmiss" & _
    "ion on a connection. Default: 5, Valid Range: 0 - 0xFFFFFFFF.")> Public ReadOnly Property TcpMaxDataRetransmissions() As UInt32
        Get
            If (curObj("TcpMaxDataRetransmissions") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType(curObj("TcpMaxDataRetransmissions"), UInt32)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeTcpNumConnections.
    ''' </summary>
    <Browsable(False), _
       DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsTcpNumConnectionsNull() As Boolean
        Get
            If (curObj("TcpNumConnections") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as 0; the shared SetTcpNumConnections changes it.
    ''' </summary>
    <Browsable(True), _
       DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
       TypeConverter(GetType(WMIValueTypeConverter)), _
       Description("The TcpNumConnections property indicates the maximum number of connections that" & _
      " TCP can have open simultaneously. Default: 0xFFFFFE, Valid Range: 0 - 0xFFFFFE." & _
      "")> Public ReadOnly Property TcpNumConnections() As UInt32
        Get
            If (curObj("TcpNumConnections") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType(curObj("TcpNumConnections"), UInt32)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeTcpUseRFC1122UrgentPointer.
    ''' </summary>
    <Browsable(False), _
       DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsTcpUseRFC1122UrgentPointerNull() As Boolean
        Get
            If (curObj("TcpUseRFC1122UrgentPointer") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as False, the same value as the default in the attribute text, so only the null
    ''' check tells them apart.
    ''' </summary>
    <Browsable(True), _
       DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
       TypeConverter(GetType(WMIValueTypeConverter)), _
       Description("The TcpUseRFC1122UrgentPointer property indicates whether TCP uses the RFC 1122" & _
      " specification or the mode used by Berkeley Software Design (BSD) derived system" & _
      "s, for urgent data. The two mechanisms interpret the urgent pointer differently " & _
      "and are not interoperable. Windows 2000 and Windows NT version 3.51 and higher d" & _
      "efaults to BSD mode. If TRUE, urgent data is sent in RFC 1122 mode. Default: FAL" & _
      "SE.")> Public ReadOnly Property TcpUseRFC1122UrgentPointer() As Boolean
        Get
            If (curObj("TcpUseRFC1122UrgentPointer") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("TcpUseRFC1122UrgentPointer"), Boolean)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeTcpWindowSize.
    ''' </summary>
    <Browsable(False), _
       DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsTcpWindowSizeNull() As Boolean
        Get
            If (curObj("TcpWindowSize") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Cast to UInt16, matching the 0 to 65535 range and the UInt16 parameter of SetTcpWindowSize.
    ''' A null reads as 0.
    ''' </summary>
    <Browsable(True), _
       DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
       TypeConverter(GetType(WMIValueTypeConverter)), _
   Description("The TcpWindowSize property contains the maximum TCP Receive  Window size offere" & _
    "d by the system. The Receive Window specifies the number of bytes a sender may " & _
    "transmit without receiving an acknowledgment. In general, larger receiving windo" & _
    "ws will improve performance over high delay and high bandwidth networks. For effic" & _
    "iency, the receiving window should be an even multiple of the TCP Maximum Segmen" & _
    "t Size (MSS). Default: Four times the maximum TCP data size or an even multiple " & _
    "of TCP data size rounded up to the nearest multiple of 8192. Ethernet networks d" & _
    "efault to 8760. Valid Range: 0 - 65535.")> Public ReadOnly Property TcpWindowSize() As UInt16
        Get
            If (curObj("TcpWindowSize") Is Nothing) Then
                Return Convert.ToUInt16(0)
            Else
                ' The cast assumes the stored value fits UInt16; a wider stored number would make
                ' the conversion throw.
                Return CType(curObj("TcpWindowSize"), UInt16)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Used by ShouldSerializeWINSEnableLMHostsLookup.
    ''' </summary>
    <Browsable(False), _
       DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsWINSEnableLMHostsLookupNull() As Boolean
        Get
            If (curObj("WINSEnableLMHostsLookup") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null reads as False; the shared EnableWINS writes this flag.
    ''' </summary>
    <Browsable(True), _
       DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
       TypeConverter(GetType(WMIValueTypeConverter)), _
       Description("The WINSEnableLMHostsLookup property indicates whether local lookup files are u" & _
      "sed. Lookup files will contain a map of IP addresses to host names. If they exis" & _
      "t on the local system, they will be found in %SystemRoot%\system32\drivers\etc.")> Public ReadOnly Property WINSEnableLMHostsLookup() As Boolean
        Get
            If (curObj("WINSEnableLMHostsLookup") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("WINSEnableLMHostsLookup"), Boolean)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when WMI holds no value; EnableWINS is where a lookup file path is supplied.
    ''' </summary>
    <Browsable(True), _
       DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
       Description("The WINSHostLookupFile property contains a path to a WINS lookup file on the lo" & _
      "cal system. This file will contain a map of IP addresses to host names. If the f" & _
      "ile specified in this property is found, it will be copied to the %SystemRoot%\s" & _
      "ystem32\drivers\etc folder of the local system. Valid only if the WINSEnableLMHo" & _
      "stsLookup property is TRUE.")> Public ReadOnly Property WINSHostLookupFile() As String
        Get
            Return CType(curObj("WINSHostLookupFile"), String)
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when WMI holds no value; SetWINSServer sets it together with the secondary
    ''' server.
    ''' </summary>
    <Browsable(True), _
       DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
       Description("The WINSPrimaryServer property indicates the IP address for the primary WINS se" & _
      "rver. ")> Public ReadOnly Property WINSPrimaryServer() As String
        Get
            Return CType(curObj("WINSPrimaryServer"), String)
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when WMI holds no value; EnableWINS takes the scope ID as an argument.
    ''' </summary>
    <Browsable(True), _
       DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
       Description("The WINSScopeID property provides a way to isolate a group of computer systems " & _
      "that communicate with each other only. The Scope ID is a character string value " & _
      "that is appended to the end of the NetBIOS name. It is used for all NetBIOS tran" & _
      "sactions  over TCP/IP communications from that computer system. Computers configu" & _
      "red with identical Scope IDs are able to communicate with this computer. TCP/IP " & _
      "clients with different Scope IDs disregard packets from computers with this Scop" & _
      "e ID. Valid only when the EnableWINS method executes successfully.")> Public ReadOnly Property WINSScopeID() As String
        Get
            Return CType(curObj("WINSScopeID"), String)
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when WMI holds no value; written only through SetWINSServer.
    ''' </summary>
    <Browsable(True), _
       DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
       Description("The WINSSecondaryServer property indicates the IP address for the secondary WI" & _
       "NS server. ")> Public ReadOnly Property WINSSecondaryServer() As String
        Get
            Return CType(curObj("WINSSecondaryServer"), String)
        End Get
    End Property

    'Helper methods that check whether a path or an object refers to this WMI class
    ' or to a class derived from it.
    Private Function CheckIfProperClass( _
                        ByVal mgmtScope As System.Management.ManagementScope, _
                        ByVal path As System.Management.ManagementPath, _
                        ByVal OptionsParam As System.Management.ObjectGetOptions) _
                     As Boolean

        ' Fast path: the path's class name is compared case-insensitively with the invariant
        ' culture, so a lower-case class name in the path matches without any round trip to WMI.
        If (Not (path Is Nothing)) _
            AndAlso (String.Compare(path.ClassName, ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            ' Otherwise a ManagementObject is built from the same arguments and the object
            ' overload reads its __CLASS and __DERIVATION, which makes the library fetch the
            ' instance; a path to an instance that cannot be found can throw here instead of
            ' returning False.
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ''' <summary>
    ''' Accepts the object when its __CLASS equals ManagementClassName or when that name appears
    ''' anywhere in its __DERIVATION list of ancestor classes, with every comparison
    ''' case-insensitive and culture-invariant.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If (Not (theObj) Is Nothing) _
            AndAlso (String.Compare(CType(theObj("__CLASS"), String), ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            ' For an instance of a class derived from Win32_NetworkAdapterConfiguration, __CLASS
            ' names the subclass and the match is found in this list instead.
            Dim propArray As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (Not (propArray) Is Nothing) Then
                Dim iter As Integer = 0
                Do While (iter < propArray.Length)
                    If (String.Compare(CType(propArray.GetValue(iter), String), ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                    iter = iter + 1
                Loop
            End If
        End If
        ' Reached when neither the class nor any ancestor matches, or when the object has no
        ' derivation list at all.
        Return False
    End Function

    ''' <summary>
    ''' The component model finds ShouldSerialize methods by name through reflection. Returning
    ''' False for a null value keeps the property out of designer output and makes
    ''' WMIValueTypeConverter show it as empty text.
    ''' </summary>
    Private Function ShouldSerializeArpAlwaysSourceRoute() As Boolean
        If (Me.IsArpAlwaysSourceRouteNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeArpUseEtherSNAP() As Boolean
        If (Me.IsArpUseEtherSNAPNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeDeadGWDetectEnabled() As Boolean
        If (Me.IsDeadGWDetectEnabledNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeDefaultTOS() As Boolean
        If (Me.IsDefaultTOSNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeDefaultTTL() As Boolean
        If (Me.IsDefaultTTLNull) = False Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Lets a grid show a missing DHCPEnabled as blank rather than the False the getter returns.
    ''' </summary>
    Private Function ShouldSerializeDHCPEnabled() As Boolean
        If (Me.IsDHCPEnabledNull) = False Then
            Return True
        End If
        Return False
    End Function

    'Converts a DMTF datetime string to a DateTime in local time.
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' Every date field starts from DateTime.MinValue, so a field written as asterisks keeps
        ' year 1, month 1, day 1 or a zero time part.
        Dim initializer As DateTime = DateTime.MinValue
        Dim year As Int32 = initializer.Year
        Dim month As Int32 = initializer.Month
        Dim day As Int32 = initializer.Day
        Dim hour As Int32 = initializer.Hour
        Dim minute As Int32 = initializer.Minute
        Dim second As Int32 = initializer.Second
        Dim millisec As Int64 = 0
        Dim dmtf As String = dmtfDate
        Dim dateResult As DateTime = DateTime.MinValue
        Dim tempString As String = String.Empty
        ' Nothing, an empty string and any length other than 25 all throw
        ' ArgumentOutOfRangeException before any parsing starts.
        If dmtf Is Nothing Then
            Throw New ArgumentOutOfRangeException()
        End If
        If dmtf.Length = 0 Then
            Throw New ArgumentOutOfRangeException()
        End If
        ' The 25 characters are four year digits, two each of month, day, hour, minute and second,
        ' a dot, six microsecond digits, a sign and three digits of offset minutes.
        If dmtf.Length <> 25 Then
            Throw New ArgumentOutOfRangeException()
        End If
        ' Any parse failure in this block, including non-digit text, is turned into
        ' ArgumentOutOfRangeException, so callers deal with one exception type.
        Try
            ' A field made only of asterisks is a wildcard and is left at its starting value;
            ' anything else must parse as a number.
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

            ' Characters 15 to 20 hold microseconds, and the dot at 14 is never checked.
            ' Multiplying by 10 gives ticks: 123456 becomes 1,234,560 ticks, added after the
            ' DateTime is built.
            tempString = dmtf.Substring(15, 6)
            If ("******" <> tempString) Then
                millisec = Int64.Parse(tempString) * CDbl(10)
            End If

            ' Negative fields can only come from a minus sign inside a field, such as -1 in the
            ' month digits; they are rejected here before the DateTime constructor sees them.
            If year < 0 _
                OrElse month < 0 _
                OrElse day < 0 _
                OrElse hour < 0 _
                OrElse minute < 0 _
                OrElse minute < 0 _
                OrElse second < 0 _
                OrElse millisec < 0 Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch e As Exception
            Throw New ArgumentOutOfRangeException
        End Try
        ' A month of 13 or a day of 32 passes the checks above, but this constructor then throws
        ' ArgumentOutOfRangeException, outside the Try block.
        dateResult = New DateTime(year, month, day, hour, minute, second, 0)
        dateResult = dateResult.AddTicks(millisec)
        ' The local UTC offset is taken at the parsed moment, so the daylight saving state of that
        ' moment counts, not that of the call.
        Dim tempTimeSpan As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dateResult)

        Dim tempOffset As Int32 = 0
        Dim OffsetToBeAdjusted As Int64 = 0
        ' Dividing ticks by ticks per minute gives minutes: a one-hour offset is 36,000,000,000 /
        ' 600,000,000 = 60.
        Dim tzOffset As Int64 = tempTimeSpan.Ticks / CDbl(TimeSpan.TicksPerMinute)
        ' Only the three offset digits are tested for asterisks; if they are wildcards the result
        ' is left as though the string were already in local time.
        tempString = dmtf.Substring(22, 3)
        If tempString <> "***" Then
            ' The sign at character 21 is parsed together with the digits, so "-300" parses as
            ' minus 300.
            tempString = dmtf.Substring(21, 4)
            Try
                tempOffset = Int32.Parse(tempString)
            Catch e As Exception
                Throw New ArgumentOutOfRangeException
            End Try
            ' The result is moved from the string's offset to the local one. With a local offset
            ' of +60 and a string offset of -300, the adjustment is 60 - (-300) = 360 minutes, so
            ' six hours are added.
            OffsetToBeAdjusted = tzOffset - tempOffset
            dateResult = dateResult.AddMinutes(CDbl(OffsetToBeAdjusted))
        End If
        ' The Kind stays Unspecified; the value is local time only by the adjustment above.
        Return dateResult
    End Function

    'Converts a DateTime to a DMTF datetime string.
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim dmtf As String
        Dim tempDateTime As DateTime
        Dim utcString As String = String.Empty
        ' The offset of the local zone at the given moment, so the text carries the offset that
        ' applies to that date rather than to now.
        Dim tempTimeSpan As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim tzOffset As Int64 = tempTimeSpan.Ticks / CDbl(TimeSpan.TicksPerMinute)
        ' The DMTF offset field holds three digits, so an offset beyond 999 minutes cannot be
        ' written; the time is converted to UTC instead and written with +000.
        If Math.Abs(tzOffset) > 999 Then
            [date] = [date].ToUniversalTime()
            utcString = "+000"
        Else
            If (tempTimeSpan.Ticks >= 0) Then
                ' A positive offset is padded to three digits after the plus sign: 330 minutes
                ' becomes +330 and 60 becomes +060.
                utcString = String.Concat("+", (tempTimeSpan.Ticks / CDbl(TimeSpan.TicksPerMinute)).ToString.PadLeft(3, "0"c))
            Else
                Dim offsetString As String
                offsetString = tzOffset.ToString
                ' For a negative offset the minus sign is cut off the text, the digits are padded,
                ' and the sign is put back: -60 becomes -060.
                utcString = String.Concat("-", offsetString.Substring(1, offsetString.Length - 1).PadLeft(3, "0"c))
            End If
        End If
        ' The fixed-width fields add up to 4+2+2+2+2+2+1+6+4 = 25 characters, the exact length
        ' ToDateTime requires, so the two methods can round-trip.
        dmtf = [date].Year.ToString.PadLeft(4, "0"c)
        dmtf = String.Concat(dmtf, [date].Month.ToString.PadLeft(2, "0"c))
        dmtf = String.Concat(dmtf, [date].Day.ToString.PadLeft(2, "0"c))
        dmtf = String.Concat(dmtf, [date].Hour.ToString.PadLeft(2, "0"c))
        dmtf = String.Concat(dmtf, [date].Minute.ToString.PadLeft(2, "0"c))
        dmtf = String.Concat(dmtf, [date].Second.ToString.PadLeft(2, "0"c))
        dmtf = String.Concat(dmtf, ".")
        ' A copy of the date cut down to whole seconds; its tick difference from the date is the
        ' fraction of a second.
        tempDateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Ticks times 1000 over 10,000 is ticks over 10, which is microseconds. For example,
        ' 1,234,567 ticks gives 123456, as the integer division drops the rest.
        Dim microsec As Int64 = ((([date].Ticks - tempDateTime.Ticks) * 1000) _
                        \ TimeSpan.TicksPerMillisecond)
        Dim tempString As String
        tempString = microsec.ToString
        ' Keeps the microsecond field at no more than six digits before padding, so the total
        ' length stays 25.
        If tempString.Length > 6 Then
            tempString = tempString.Substring(0, 6)
        End If
        dmtf = String.Concat(dmtf, tempString.PadLeft(6, "0"c))
        ' The offset string from the start of the method goes last, after the microseconds.
        dmtf = String.Concat(dmtf, utcString)
        Return dmtf
    End Function

    ''' <summary>
    ''' Also decides what the converter shows for DHCPLeaseExpires: a null lease date appears blank
    ''' rather than as DateTime.MinValue.
    ''' </summary>
    Private Function ShouldSerializeDHCPLeaseExpires() As Boolean
        If (Me.IsDHCPLeaseExpiresNull) = False Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Lets a null DHCPLeaseObtained appear blank rather than as DateTime.MinValue.
    ''' </summary>
    Private Function ShouldSerializeDHCPLeaseObtained() As Boolean
        If (Me.IsDHCPLeaseObtainedNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeDNSEnabledForWINSResolution() As Boolean
        If (Me.IsDNSEnabledForWINSResolutionNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeDomainDNSRegistrationEnabled() As Boolean
        If (Me.IsDomainDNSRegistrationEnabledNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeForwardBufferMemory() As Boolean
        If (Me.IsForwardBufferMemoryNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeFullDNSRegistrationEnabled() As Boolean
        If (Me.IsFullDNSRegistrationEnabledNull) = False Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Lets a null IGMPLevel appear blank rather than as No_Multicast.
    ''' </summary>
    Private Function ShouldSerializeIGMPLevel() As Boolean
        If (Me.IsIGMPLevelNull) = False Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Lets a null Index appear blank rather than as 0.
    ''' </summary>
    Private Function ShouldSerializeIndex() As Boolean
        If (Me.IsIndexNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeIPConnectionMetric() As Boolean
        If (Me.IsIPConnectionMetricNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeIPEnabled() As Boolean
        If (Me.IsIPEnabledNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeIPFilterSecurityEnabled() As Boolean
        If (Me.IsIPFilterSecurityEnabledNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeIPPortSecurityEnabled() As Boolean
        If (Me.IsIPPortSecurityEnabledNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeIPUseZeroBroadcast() As Boolean
        If (Me.IsIPUseZeroBroadcastNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeIPXEnabled() As Boolean
        If (Me.IsIPXEnabledNull) = False Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Lets a null IPXMediaType appear blank rather than as INVALID_ENUM_VALUE.
    ''' </summary>
    Private Function ShouldSerializeIPXMediaType() As Boolean
        If (Me.IsIPXMediaTypeNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeKeepAliveInterval() As Boolean
        If (Me.IsKeepAliveIntervalNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeKeepAliveTime() As Boolean
        If (Me.IsKeepAliveTimeNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeMTU() As Boolean
        If (Me.IsMTUNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeNumForwardPackets() As Boolean
        If (Me.IsNumForwardPacketsNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializePMTUBHDetectEnabled() As Boolean
        If (Me.IsPMTUBHDetectEnabledNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializePMTUDiscoveryEnabled() As Boolean
        If (Me.IsPMTUDiscoveryEnabledNull) = False Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Lets a null TcpipNetbiosOptions appear blank rather than as EnableNetbiosViaDhcp.
    ''' </summary>
    Private Function ShouldSerializeTcpipNetbiosOptions() As Boolean
        If (Me.IsTcpipNetbiosOptionsNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeTcpMaxConnectRetransmissions() As Boolean
        If (Me.IsTcpMaxConnectRetransmissionsNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeTcpMaxDataRetransmissions() As Boolean
        If (Me.IsTcpMaxDataRetransmissionsNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeTcpNumConnections() As Boolean
        If (Me.IsTcpNumConnectionsNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeTcpUseRFC1122UrgentPointer() As Boolean
        If (Me.IsTcpUseRFC1122UrgentPointerNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeTcpWindowSize() As Boolean
        If (Me.IsTcpWindowSizeNull) = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeWINSEnableLMHostsLookup() As Boolean
        If (Me.IsWINSEnableLMHostsLookupNull) = False Then
            Return True
        End If
        Return False
    End Function

    'Writes the changes of the object back to WMI.
    <Browsable(True)> Public Sub CommitObject()
        ' Put writes the bound object's current state back to WMI; an embedded wrapper has no
        ' bound object and is skipped.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    'Static method to build the WMI path of an instance from its key.
    Private Shared Function ConstructPath(ByVal keyIndex As UInt32) As String
        ' Index is the key in the relative path; keyIndex 12 gives
        ' root\CimV2:Win32_NetworkAdapterConfiguration.Index=12.
        Dim strPath As String = "root\CimV2:Win32_NetworkAdapterConfiguration"

        strPath = (strPath + ("." _
                        + ("Index=" + keyIndex.ToString)))
        Return strPath
    End Function

    'Static methods to return the instances of this class in the WMI repository.
    ' There are two different types of GetInstances() calls.  One that takes
    ' an options object, and one that takes a string as input.
    Public Shared Function GetInstances() As NetworkAdapterConfigurationCollection
        ' The typed Nothing values select the scope-and-options overload; a bare Nothing would
        ' match several overloads.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    Public Shared Function GetInstances(ByVal condition As String) As NetworkAdapterConfigurationCollection
        ' Routes through the searcher overload with no scope and all properties.
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal selectedProperties() As String) As NetworkAdapterConfigurationCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As NetworkAdapterConfigurationCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    ''' <summary>
    ''' Enumerates through ManagementClass.GetInstances, so every instance of the class is returned
    ''' without filtering. Options passed by the caller are used unchanged.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As NetworkAdapterConfigurationCollection
        ' Scope order: the argument, then StaticScope, then a new scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath()
        mgmtPath.ClassName = "Win32_NetworkAdapterConfiguration"
        mgmtPath.NamespacePath = "root\CimV2"
        Dim ClassObj As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' Only default options get EnsureLocatable, which gives the returned objects paths that
        ' Path, CommitObject and the instance methods can work from.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions()
            enumOptions.EnsureLocatable = True
        End If
        ' No wrappers are built here; the collection creates each one when it is enumerated or
        ' copied.
        Return New NetworkAdapterConfigurationCollection(ClassObj.GetInstances(enumOptions))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As NetworkAdapterConfigurationCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As NetworkAdapterConfigurationCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    ''' <summary>
    ''' Builds a SelectQuery from condition and selectedProperties. A Nothing condition means no
    ''' WHERE clause, and Nothing properties means all of them.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As NetworkAdapterConfigurationCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' The condition string becomes the WHERE text as given, so it must be valid WQL for this
        ' class, for example IPEnabled = True.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_NetworkAdapterConfiguration", condition, selectedProperties))
        ' Unlike the options overload, callers cannot pass EnumerationOptions here;
        ' EnsureLocatable is always set.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions()
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New NetworkAdapterConfigurationCollection(ObjectSearcher.Get)
    End Function

    'Creates a new, not yet committed instance of the WMI class.
    <Browsable(True)> Public Shared Function CreateInstance() As NetworkAdapterConfiguration
        ' Unlike the shared WMI method wrappers, this fills in root\CimV2 from CreatedWmiNamespace
        ' when StaticScope is Nothing.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' A path with only the class name; the namespace comes from the scope chosen above.
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim ClassObj As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The new instance exists only in memory until CommitObject calls Put.
        ' ManagementClass.CreateInstance returns a ManagementObject, so the bound constructor is
        ' used.
        Return New NetworkAdapterConfiguration(ClassObj.CreateInstance)
    End Function

    'Delete the current instance
    <Browsable(True)> Public Sub Delete()
        ' Deletes, in WMI, the instance named by the bound object's path.
        PrivateLateBoundObject.Delete()
    End Sub

    '******************************************************************************
    '*  Methods
    '******************************************************************************

    'Disables IP port-based filtering so that all traffic is permitted.
    Public Function DisableIPSec() As UInt32
        ' Instance methods share this shape: invoke the WMI method on the bound object, then
        ' convert the out-parameter ReturnValue to UInt32. For an embedded wrapper WMI is not
        ' called and 0 is returned.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing

            ' With no input parameters inParams stays Nothing; InvokeMethod still returns an
            ' out-parameter object holding ReturnValue.
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("DisableIPSec", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Enables the Dynamic Host Configuration Protocol (DHCP) on the network adapter.
    Public Function EnableDHCP() As UInt32
        ' Same no-argument shape as DisableIPSec; the WMI status code is returned unchanged.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing

            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("EnableDHCP", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Enables the domain name system (DNS) on the computer system.
    Public Shared Function EnableDNS(ByVal DNSDomain As String, _
                                     ByVal DNSDomainSuffixSearchOrder() As String, _
                                     ByVal DNSHostName As String, _
                                     ByVal DNSServerSearchOrder() As String) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' The path carries only the class name, so the namespace comes from StaticScope, or
            ' from the library's default scope when StaticScope is Nothing.
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            ' Shared wrappers call the WMI method on the class object, not on an instance, so no
            ' wrapper instance is needed.
            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            ' GetMethodParameters returns the method's input template; each Item name below has to
            ' match a parameter the WMI method declares.
            inParams = CType(classObj, ManagementObject).GetMethodParameters("EnableDNS")
            ' Arrays and strings are assigned as given; a Nothing argument is sent to WMI as a
            ' null parameter.
            inParams.Item("DNSDomain") = DNSDomain
            inParams.Item("DNSDomainSuffixSearchOrder") = DNSDomainSuffixSearchOrder
            inParams.Item("DNSHostName") = DNSHostName
            inParams.Item("DNSServerSearchOrder") = DNSServerSearchOrder


            ' ManagementClass derives from ManagementObject, so this widening cast only selects
            ' the inherited InvokeMethod.
            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("EnableDNS", inParams, Nothing)
            ' ReturnValue is the WMI method's status code, passed back unchanged apart from the
            ' UInt32 conversion.
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Enables or disables IP filter security globally on all network adapters.
    Public Shared Function EnableIPFilterSec(ByVal IPFilterSecurityEnabled As Boolean) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("EnableIPFilterSec")
            ' The Boolean is stored as is; WMI receives it as a boolean parameter.
            inParams.Item("IPFilterSecurityEnabled") = IPFilterSecurityEnabled


            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("EnableIPFilterSec", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Enables IP port-based filtering using the supplied protocol and port lists.
    Public Function EnableIPSec(ByVal IPSecPermitIPProtocols() As String, _
                                ByVal IPSecPermitTCPPorts() As String, _
                                ByVal IPSecPermitUDPPorts() As String) As UInt32
        ' The three lists go in one call, so a list passed as Nothing is sent as a null parameter
        ' rather than left at its current value.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' The template comes from the bound object, whose path decides which adapter is
            ' configured.
            inParams = PrivateLateBoundObject.GetMethodParameters("EnableIPSec")
            inParams.Item("IPSecPermitIPProtocols") = IPSecPermitIPProtocols
            inParams.Item("IPSecPermitTCPPorts") = IPSecPermitTCPPorts
            inParams.Item("IPSecPermitUDPPorts") = IPSecPermitUDPPorts

            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("EnableIPSec", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Configures static IP addresses and subnet masks on the network adapter.
    Public Function EnableStatic(ByVal IPAddress() As String, ByVal SubnetMask() As String) As UInt32
        ' IPAddress and SubnetMask pair by position, as the IPAddress and IPSubnet properties do;
        ' the arrays should have equal lengths.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("EnableStatic")
            inParams.Item("IPAddress") = IPAddress
            inParams.Item("SubnetMask") = SubnetMask

            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("EnableStatic", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Enables the use of Windows Internet Naming Service (WINS) on the computer system.
    Public Shared Function EnableWINS(ByVal DNSEnabledForWINSResolution As Boolean, _
                                      ByVal WINSEnableLMHostsLookup As Boolean, _
                                      ByVal WINSHostLookupFile As String, _
                                      ByVal WINSScopeID As String) As UInt32

        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' Built in StaticScope like the other shared wrappers; a per-instance scope set
            ' through Scope has no effect here.
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("EnableWINS")
            ' Both Booleans and both strings are sent together, so every WINS setting this method
            ' covers is written in one call.
            inParams.Item("DNSEnabledForWINSResolution") = DNSEnabledForWINSResolution
            inParams.Item("WINSEnableLMHostsLookup") = WINSEnableLMHostsLookup
            inParams.Item("WINSHostLookupFile") = WINSHostLookupFile
            inParams.Item("WINSScopeID") = WINSScopeID

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("EnableWINS", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Releases the DHCP lease of the IP address of this network adapter.
    Public Function ReleaseDHCPLease() As UInt32
        ' Acts on the bound adapter only; ReleaseDHCPLeaseAll is the class-wide form.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing

            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("ReleaseDHCPLease", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Releases the DHCP leases of all network adapters of the computer system.
    Public Shared Function ReleaseDHCPLeaseAll() As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' No input parameters, so inParams stays Nothing and the call covers the whole class
            ' rather than one adapter.
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)


            ' Invoked on the class, so the result is one status code for the whole operation.
            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("ReleaseDHCPLeaseAll", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Renews the DHCP lease of the IP address of this network adapter.
    Public Function RenewDHCPLease() As UInt32
        ' Acts on the bound adapter only; RenewDHCPLeaseAll is the class-wide form.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing

            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("RenewDHCPLease", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Renews the DHCP leases of all network adapters of the computer system.
    Public Shared Function RenewDHCPLeaseAll() As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)


            ' Like ReleaseDHCPLeaseAll, takes no inputs and returns one status code.
            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("RenewDHCPLeaseAll", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets whether ARP always uses source routing.
    Public Shared Function SetArpAlwaysSourceRoute(ByVal ArpAlwaysSourceRoute As Boolean) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            ' The Boolean argument becomes the method's only input parameter; ArpAlwaysSourceRoute
            ' reads the result back.
            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetArpAlwaysSourceRoute")
            inParams.Item("ArpAlwaysSourceRoute") = ArpAlwaysSourceRoute

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetArpAlwaysSourceRoute", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets whether Ethernet packets use 802.3 SNAP encoding.
    Public Shared Function SetArpUseEtherSNAP(ByVal ArpUseEtherSNAP As Boolean) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            ' Only one parameter is filled; ArpUseEtherSNAP reads back the stored value.
            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetArpUseEtherSNAP")
            inParams.Item("ArpUseEtherSNAP") = ArpUseEtherSNAP

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetArpUseEtherSNAP", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the path of the standard Internet database files (HOSTS, LMHOSTS, NETWORKS, PROTOCOLS).
    Public Shared Function SetDatabasePath(ByVal DatabasePath As String) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetDatabasePath")
            ' The path string is sent unchecked; DatabasePath reads back what WMI stored.
            inParams.Item("DatabasePath") = DatabasePath

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetDatabasePath", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets whether dead gateway detection is enabled.
    Public Shared Function SetDeadGWDetect(ByVal DeadGWDetectEnabled As Boolean) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetDeadGWDetect")
            ' Only the flag is sent; DeadGWDetectEnabled reads it back, with a null shown as
            ' False.
            inParams.Item("DeadGWDetectEnabled") = DeadGWDetectEnabled

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetDeadGWDetect", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the default Type Of Service (TOS) of outgoing IP packets.
    Public Shared Function SetDefaultTOS(ByVal DefaultTOS As Byte) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetDefaultTOS")
            ' Assigned as a Byte, the same type the DefaultTOS property returns.
            inParams.Item("DefaultTOS") = DefaultTOS

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetDefaultTOS", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the default Time To Live (TTL) of outgoing IP packets.
    Public Shared Function SetDefaultTTL(ByVal DefaultTTL As Byte) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetDefaultTTL")
            ' Assigned as a Byte, so values are limited to 0 to 255 by the parameter type; 0 is
            ' below the range in the attribute text.
            inParams.Item("DefaultTTL") = DefaultTTL

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetDefaultTTL", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the DNS domain of this network adapter.
    Public Function SetDNSDomain(ByVal DNSDomain As String) As UInt32
        ' Sets the domain on the bound adapter, unlike the class-wide EnableDNS.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("SetDNSDomain")
            inParams.Item("DNSDomain") = DNSDomain

            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetDNSDomain", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the ordered list of DNS server IP addresses of this network adapter.
    Public Function SetDNSServerSearchOrder(ByVal DNSServerSearchOrder() As String) As UInt32
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("SetDNSServerSearchOrder")
            ' The array replaces the server list as a whole, in the order given.
            inParams.Item("DNSServerSearchOrder") = DNSServerSearchOrder

            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetDNSServerSearchOrder", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the DNS domain suffixes appended to host names during name resolution.
    Public Shared Function SetDNSSuffixSearchOrder(ByVal DNSDomainSuffixSearchOrder() As String) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetDNSSuffixSearchOrder")
            ' Class-wide call; the array order is the order suffixes are tried in.
            inParams.Item("DNSDomainSuffixSearchOrder") = DNSDomainSuffixSearchOrder

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetDNSSuffixSearchOrder", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets how the IP addresses of this connection are registered in DNS.
    Public Function SetDynamicDNSRegistration(ByVal DomainDNSRegistrationEnabled As Boolean, _
                                              ByVal FullDNSRegistrationEnabled As Boolean) As UInt32
        ' Both flags are required in every call, so changing one means passing the current value
        ' of the other.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("SetDynamicDNSRegistration")
            inParams.Item("DomainDNSRegistrationEnabled") = DomainDNSRegistrationEnabled
            inParams.Item("FullDNSRegistrationEnabled") = FullDNSRegistrationEnabled

            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetDynamicDNSRegistration", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the memory allocated to the router's forward buffer.
    Public Shared Function SetForwardBufferMemory(ByVal ForwardBufferMemory As UInt32) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetForwardBufferMemory")
            ' Sent as UInt32; a multiple of 256 matches the buffer size in the attribute text,
            ' such as 74240 = 290 x 256.
            inParams.Item("ForwardBufferMemory") = ForwardBufferMemory

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetForwardBufferMemory", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the default IP gateways and their cost metrics.
    Public Function SetGateways(ByVal DefaultIPGateway() As String, _
                                ByVal GatewayCostMetric() As UInt16) As UInt32
        ' The two arrays pair by position, so element 0 of GatewayCostMetric applies to element 0
        ' of DefaultIPGateway.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("SetGateways")
            inParams.Item("DefaultIPGateway") = DefaultIPGateway
            inParams.Item("GatewayCostMetric") = GatewayCostMetric

            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetGateways", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the Internet Group Management Protocol (IGMP) level.
    Public Shared Function SetIGMPLevel(ByVal IGMPLevel As Byte) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetIGMPLevel")
            ' Takes a Byte rather than IGMPLevelValues, so pass
            ' CByte(IGMPLevelValues.IP_IGMP_multicast) to request level 2.
            inParams.Item("IGMPLevel") = IGMPLevel

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetIGMPLevel", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the IP connection metric of this network adapter.
    Public Function SetIPConnectionMetric(ByVal IPConnectionMetric As UInt32) As UInt32
        ' Acts on the bound adapter; IPConnectionMetric reads the value back.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("SetIPConnectionMetric")
            inParams.Item("IPConnectionMetric") = IPConnectionMetric

            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetIPConnectionMetric", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets whether zero-value broadcast addresses are used.
    Public Shared Function SetIPUseZeroBroadcast(ByVal IPUseZeroBroadcast As Boolean) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetIPUseZeroBroadcast")
            ' Only the flag is sent; IPUseZeroBroadcast reads it back.
            inParams.Item("IPUseZeroBroadcast") = IPUseZeroBroadcast

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetIPUseZeroBroadcast", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the paired IPXFrameType and IPXNetworkNumber values.
    Public Function SetIPXFrameTypeNetworkPairs(ByVal IPXFrameType() As UInt32, _
                                                ByVal IPXNetworkNumber() As String) As UInt32
        ' Takes UInt32 frame types while IPXFrameType reads back IPXFrameTypeValues, so convert
        ' with CUInt; AUTO becomes 255. The two arrays pair by position.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("SetIPXFrameTypeNetworkPairs")
            inParams.Item("IPXFrameType") = IPXFrameType
            inParams.Item("IPXNetworkNumber") = IPXNetworkNumber

            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetIPXFrameTypeNetworkPairs", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the IPX virtual network number of the computer system.
    Public Shared Function SetIPXVirtualNetworkNumber(ByVal IPXVirtualNetNumber As String) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetIPXVirtualNetworkNumber")
            ' Sent as the string given; no hexadecimal check is done here.
            inParams.Item("IPXVirtualNetNumber") = IPXVirtualNetNumber

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetIPXVirtualNetworkNumber", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the interval between TCP keep-alive retransmissions.
    Public Shared Function SetKeepAliveInterval(ByVal KeepAliveInterval As UInt32) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetKeepAliveInterval")
            ' Sent as UInt32; KeepAliveInterval reads it back.
            inParams.Item("KeepAliveInterval") = KeepAliveInterval

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetKeepAliveInterval", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the TCP keep-alive time.
    Public Shared Function SetKeepAliveTime(ByVal KeepAliveTime As UInt32) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetKeepAliveTime")
            ' Sent as UInt32; two hours is 7,200,000 in the unit of the attribute text.
            inParams.Item("KeepAliveTime") = KeepAliveTime

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetKeepAliveTime", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the Maximum Transmission Unit (MTU).
    Public Shared Function SetMTU(ByVal MTU As UInt32) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetMTU")
            ' Sent as UInt32; the attribute text puts the minimum at 68.
            inParams.Item("MTU") = MTU

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetMTU", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the number of packets the router can keep in its packet queue.
    Public Shared Function SetNumForwardPackets(ByVal NumForwardPackets As UInt32) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetNumForwardPackets")
            ' Sent as UInt32; no relation to ForwardBufferMemory is enforced here.
            inParams.Item("NumForwardPackets") = NumForwardPackets

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetNumForwardPackets", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets whether black hole router detection is enabled.
    Public Shared Function SetPMTUBHDetect(ByVal PMTUBHDetectEnabled As Boolean) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetPMTUBHDetect")
            ' Only the flag is sent; PMTUBHDetectEnabled reads it back.
            inParams.Item("PMTUBHDetectEnabled") = PMTUBHDetectEnabled

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetPMTUBHDetect", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets whether path MTU discovery is enabled.
    Public Shared Function SetPMTUDiscovery(ByVal PMTUDiscoveryEnabled As Boolean) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetPMTUDiscovery")
            ' Only the flag is sent; PMTUDiscoveryEnabled reads it back.
            inParams.Item("PMTUDiscoveryEnabled") = PMTUDiscoveryEnabled

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetPMTUDiscovery", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the NetBIOS over TCP/IP options of this network adapter.
    Public Function SetTcpipNetbios(ByVal TcpipNetbiosOptions As UInt32) As UInt32
        ' Takes a raw UInt32, so pass CUInt(TcpipNetbiosOptionsValues.DisableNetbios), which is 2,
        ' to turn NetBIOS off.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("SetTcpipNetbios")
            inParams.Item("TcpipNetbiosOptions") = TcpipNetbiosOptions

            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetTcpipNetbios", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the number of times TCP retransmits a connect request.
    Public Shared Function SetTcpMaxConnectRetransmissions(ByVal TcpMaxConnectRetransmissions As UInt32) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetTcpMaxConnectRetransmissions")
            ' Sent as UInt32; TcpMaxConnectRetransmissions reads it back.
            inParams.Item("TcpMaxConnectRetransmissions") = TcpMaxConnectRetransmissions

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetTcpMaxConnectRetransmissions", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the number of times TCP retransmits an unacknowledged data segment.
    Public Shared Function SetTcpMaxDataRetransmissions(ByVal TcpMaxDataRetransmissions As UInt32) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetTcpMaxDataRetransmissions")
            ' Sent as UInt32; TcpMaxDataRetransmissions reads it back.
            inParams.Item("TcpMaxDataRetransmissions") = TcpMaxDataRetransmissions

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetTcpMaxDataRetransmissions", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the maximum number of simultaneous TCP connections.
    Public Shared Function SetTcpNumConnections(ByVal TcpNumConnections As UInt32) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetTcpNumConnections")
            ' Sent as UInt32; TcpNumConnections reads it back.
            inParams.Item("TcpNumConnections") = TcpNumConnections

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetTcpNumConnections", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets whether TCP uses the RFC 1122 urgent pointer interpretation.
    Public Shared Function SetTcpUseRFC1122UrgentPointer(ByVal TcpUseRFC1122UrgentPointer As Boolean) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetTcpUseRFC1122UrgentPointer")
            ' Only the flag is sent; TcpUseRFC1122UrgentPointer reads it back.
            inParams.Item("TcpUseRFC1122UrgentPointer") = TcpUseRFC1122UrgentPointer

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetTcpUseRFC1122UrgentPointer", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the default TCP receive window size.
    Public Shared Function SetTcpWindowSize(ByVal TcpWindowSize As UInt16) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim classObj As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim path As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)

            classObj = New System.Management.ManagementClass(statMgmtScope, path, Nothing)

            inParams = CType(classObj, ManagementObject).GetMethodParameters("SetTcpWindowSize")
            ' Assigned as UInt16, the same type TcpWindowSize returns.
            inParams.Item("TcpWindowSize") = TcpWindowSize

            Dim outParams As System.Management.ManagementBaseObject = CType(classObj, ManagementObject).InvokeMethod("SetTcpWindowSize", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'Sets the primary and secondary WINS servers of this network adapter.
    Public Function SetWINSServer(ByVal WINSPrimaryServer As String, _
                                  ByVal WINSSecondaryServer As String) As UInt32
        ' Both servers are sent in one call, so keeping one unchanged means passing its current
        ' value.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("SetWINSServer")
            inParams.Item("WINSPrimaryServer") = WINSPrimaryServer
            inParams.Item("WINSSecondaryServer") = WINSSecondaryServer

            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetWINSServer", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    'System properties of the embedded WMI object
    <TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter))> Public Class ManagementSystemProperties
        ''' <summary>
        ''' Holds the wrapped object, bound or embedded; every property reads one double-underscore
        ''' WMI system property from it on each call, with no caching.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> Public ReadOnly Property [GENUS]() As Int32
            Get
                ' Cast to Int32; __GENUS tells a class object from an instance object.
                Return (CType(PrivateLateBoundObject("__GENUS"), Int32))
            End Get
        End Property


        <Browsable(True)> Public ReadOnly Property [CLASS]() As String
            Get
                Return (CType(PrivateLateBoundObject("__CLASS"), String))
            End Get
        End Property


        <Browsable(True)> Public ReadOnly Property [SUPERCLASS]() As String
            Get
                Return (CType(PrivateLateBoundObject("__SUPERCLASS"), String))
            End Get
        End Property


        <Browsable(True)> Public ReadOnly Property [DYNASTY]() As String
            Get
                Return (CType(PrivateLateBoundObject("__DYNASTY"), String))
            End Get
        End Property


        ''' <summary>
        ''' The relative path, which for an instance names the class and its key, as ConstructPath
        ''' does without the namespace prefix.
        ''' </summary>
        <Browsable(True)> Public ReadOnly Property [RELPATH]() As String
            Get
                Return (CType(PrivateLateBoundObject("__RELPATH"), String))
            End Get
        End Property


        <Browsable(True)> Public ReadOnly Property [PROPERTY_COUNT]() As Int32
            Get
                ' Cast to Int32 from the stored count of properties.
                Return (CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Int32))
            End Get
        End Property


        ''' <summary>
        ''' The same ancestor list that CheckIfProperClass searches for the expected class name.
        ''' </summary>
        <Browsable(True)> Public ReadOnly Property [DERIVATION]() As String()
            Get
                Return (CType(PrivateLateBoundObject("__DERIVATION"), String()))
            End Get
        End Property


        <Browsable(True)> Public ReadOnly Property [SERVER]() As String
            Get
                ' The machine the object came from, as WMI reports it.
                Return (CType(PrivateLateBoundObject("__SERVER"), String))
            End Get
        End Property


        <Browsable(True)> Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return (CType(PrivateLateBoundObject("__NAMESPACE"), String))
            End Get
        End Property


        <Browsable(True)> Public ReadOnly Property [PATH]() As String
            Get
                Return (CType(PrivateLateBoundObject("__PATH"), String))
            End Get
        End Property

    End Class

    'Enumerator implementation to enable easy collection enumeration
    Public Class NetworkAdapterConfigurationCollection
        Implements ICollection
        ''' <summary>
        ''' The collection owns no wrappers; each NetworkAdapterConfiguration is created from the
        ''' underlying collection when needed.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New()
            ObjectCollection = objCollection
        End Sub

        ''' <summary>
        ''' Delegates to the inner collection; no wrappers are built to count.
        ''' </summary>
        Public ReadOnly Property Count() As Int32 Implements ICollection.Count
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
        ''' Returns this wrapper rather than the inner collection's SyncRoot, so a lock on it does
        ''' not coordinate with code that locks the inner collection.
        ''' </summary>
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' Two passes over the same slots: the inner collection first writes raw ManagementObjects,
        ''' then each is replaced by a wrapper. The array must accept both kinds, so an Object array
        ''' works; for index 2 and three items, slots 2, 3 and 4 are rewritten.
        ''' </summary>
        Public Sub CopyTo(ByVal [array] As System.Array, ByVal index As Int32) Implements System.Collections.ICollection.CopyTo
            ObjectCollection.CopyTo([array], index)
            Dim i As Int32 = index
            Do While (i < index + ObjectCollection.Count)
                ' The cast to ManagementObject sends each item to the bound constructor, which
                ' checks the class again.
                [array].SetValue(New NetworkAdapterConfiguration(CType([array].GetValue(i), ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub

        ''' <summary>
        ''' Each call wraps a fresh inner enumerator, so separate loops do not share a position.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New NetworkAdapterConfigurationEnumerator(ObjectCollection.GetEnumerator)
        End Function

        ''' <summary>
        ''' Adapts the inner enumerator so that foreach loops receive wrappers instead of raw
        ''' ManagementObjects.
        ''' </summary>
        Public Class NetworkAdapterConfigurationEnumerator
            Implements System.Collections.IEnumerator
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New()
                ObjectEnumerator = objEnum
            End Sub

            ''' <summary>
            ''' A new wrapper is built on every read, so reading Current twice gives two distinct
            ''' objects over the same ManagementObject; keep the first reference if identity
            ''' matters.
            ''' </summary>
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    Return New NetworkAdapterConfiguration(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            ''' <summary>
            ''' Moves the inner enumerator only; no wrapper is built until Current is read.
            ''' </summary>
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function

            ''' <summary>
            ''' Delegates to the inner enumerator, so rewinding follows its rules.
            ''' </summary>
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub

        End Class


    End Class

    'TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        ''' <summary>
        ''' The converter for the property's own type, obtained through TypeDescriptor; every
        ''' override except ConvertTo just forwards to it.
        ''' </summary>
        Private baseConverter As TypeConverter

        ''' <summary>
        ''' The component model passes the property's type to a converter that has a Type
        ''' constructor, so one class serves the Boolean, Byte, UInt16, UInt32, DateTime and enum
        ''' properties alike.
        ''' </summary>
        Public Sub New(ByVal baseType As Type)
            MyBase.New()
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean

            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean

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

        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As PropertyDescriptorCollection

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

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object

            If (Not (context) Is Nothing) AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False) Then
                Return ""
            End If
            ' Non-null values, and any call without a context, go to the underlying converter
            ' unchanged.
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    'Enum definitions
    Public Enum IGMPLevelValues
        ''' <summary>
        ''' Values are the numbers WMI stores; the IGMPLevel getter maps a null to No_Multicast (0).
        ''' </summary>
        No_Multicast = 0
        IP_Multicast = 1
        IP_IGMP_multicast = 2
    End Enum

    ''' <summary>
    ''' Long-based to match the Int64 conversion in the IPXFrameType getter; AUTO is 255, not the
    ''' next number in sequence.
    ''' </summary>
    Public Enum IPXFrameTypeValues As Long
        Ethernet_II = 0
        Ethernet_802_3 = 1
        Ethernet_802_2 = 2
        Ethernet_SNAP = 3
        AUTO = 255
    End Enum

    ''' <summary>
    ''' The numbers SetTcpipNetbios expects as a UInt32; EnableNetbiosViaDhcp is 0, the value a null
    ''' also reads as.
    ''' </summary>
    Public Enum TcpipNetbiosOptionsValues
        EnableNetbiosViaDhcp = 0
        EnableNetbios = 1
        DisableNetbios = 2
    End Enum

    ''' <summary>
    ''' Long-based to match the Int64 conversion in IPXMediaType. INVALID_ENUM_VALUE is 0, the value
    ''' a null reads as, and ARCNET is 8.
    ''' </summary>
    Public Enum IPXMediaTypeValues As Long
        Ethernet = 1
        Token_ring = 2
        FDDI = 3
        ARCNET = 8
        INVALID_ENUM_VALUE = 0
    End Enum


End Class
