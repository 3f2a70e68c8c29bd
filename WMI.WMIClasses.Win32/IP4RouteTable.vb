' Wraps one Win32_IP4RouteTable instance from the root\CimV2 WMI namespace in a designer-friendly
' component with typed properties. Every property reads and writes through curObj, which points
' either at a bound ManagementObject or at an embedded ManagementBaseObject, and isEmbedded
' decides whether a change can be written back with Put. Writable properties commit at once while
' AutoCommit is True; otherwise changes stay in memory until CommitObject is called. The shared
' GetInstances overloads and CreateInstance pick a scope in a fixed order: the argument, then the
' shared StaticScope, then a new scope on root\CimV2. The shared DMTF conversion helpers translate
' between WMI datetime strings and DateTime.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.ComponentModel.Design
Imports System.Globalization

''' <summary>
''' Deriving from Component lets the class sit on a designer surface; the
''' DesignerSerializationVisibility.Hidden attributes keep its live WMI values out of
''' designer-generated code.
''' </summary>
Public Class IP4RouteTable
    Inherits System.ComponentModel.Component

#Region "Private variables for properties"

    ''' <summary>
    ''' Built over the same object that curObj points at in every constructor, so system properties
    ''' and typed properties always describe one object.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' Set only by the path-based and ManagementObject constructors and stays Nothing for embedded
    ''' wrappers, which is why Scope, Path, the setters and CommitObject test isEmbedded before
    ''' using it.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    ''' <summary>
    ''' Starts True, so by default each setter and each Reset method calls Put right after changing
    ''' a value.
    ''' </summary>
    Private AutoCommitProp As Boolean = True
    Private embeddedObj As ManagementBaseObject
    ''' <summary>
    ''' The single object every typed getter and setter indexes by property name; it is the same
    ''' reference as PrivateLateBoundObject or embeddedObj.
    ''' </summary>
    Private curObj As ManagementBaseObject
    ''' <summary>
    ''' Becomes True only in the ManagementBaseObject constructor; when True, writes change the
    ''' in-memory object and are never sent to WMI.
    ''' </summary>
    Private isEmbedded As Boolean = False
    ''' <summary>
    ''' Used by CreateInstance for the namespace of the scope it builds when StaticScope is Nothing.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    ''' <summary>
    ''' Fallback class name for ManagementClassName and the class CreateInstance instantiates.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_IP4RouteTable"
    ''' <summary>
    ''' Shared by every instance and thread; Nothing makes each static call build its own default
    ''' scope.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing

#End Region

#Region "Constructors"

    ''' <summary>
    ''' With a Nothing path the class check is skipped, so this yields a ManagementObject that
    ''' points at no instance until Path is set.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal keyDestination As String, ByVal keyNextHop As String)
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyDestination, keyNextHop)), CType(Nothing, ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' The given scope goes straight to the ManagementObject; constructors do not fall back to
    ''' StaticScope the way the shared methods do.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyDestination As String, ByVal keyNextHop As String)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyDestination, keyNextHop)), CType(Nothing, ObjectGetOptions))
    End Sub
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub

    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' The class check runs before the wrapped object is created, so a path to another class throws
    ''' ArgumentException and leaves no half-built wrapper.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()

        ' A Nothing path skips the check entirely; otherwise CheckIfProperClass runs while curObj
        ' is still Nothing, so ManagementClassName answers "Win32_IP4RouteTable".
        If ((Not (path) Is Nothing) _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Accepts an object whose __CLASS matches the class name or whose __DERIVATION lists it, so
    ''' instances of derived classes are accepted too.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()

        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Wraps an object that has no path of its own; Scope and Path then return Nothing, their
    ''' setters do nothing, and setters never call Put.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()

        If (CheckIfProperClass(theObject) = True) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

#End Region

#Region "Properties"

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A fixed string; it does not change with the scope actually used.
            Return "root\CimV2"
        End Get
    End Property

    ''' <summary>
    ''' Compared against by both CheckIfProperClass overloads, so during construction it yields the
    ''' created class name and later the wrapped object's real class.
    ''' </summary>
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to the created class name when curObj is Nothing, has no ClassPath, or
            ' reports a Nothing or empty __CLASS.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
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

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    ''' <summary>
    ''' Exposes the raw object for properties this class has no typed accessor for; for embedded
    ''' wrappers it is the base object, not a ManagementObject.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded wrappers have no scope, so Nothing is returned and a set is ignored.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementScope)
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Scope = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' When set to False, setters and Reset methods only change curObj, and CommitObject must be
    ''' called to write the changes.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            AutoCommitProp = Value
        End Set
    End Property

    <Browsable(True)> _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementPath)
            ' Embedded wrappers ignore the new path silently instead of throwing.
            If (isEmbedded = False) Then
                ' Checked with a Nothing scope and options, so if the path's class name differs
                ' the check fetches the object from the default scope to read its derivation.
                If CheckIfProperClass(Nothing, Value, Nothing) = True Then
                    PrivateLateBoundObject.Path = Value
                Else
                    Throw New ArgumentException("Class name does not match.")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shared across all instances; GetInstances and CreateInstance use it when no scope is passed,
    ''' but the constructors do not.
    ''' </summary>
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set(ByVal Value As ManagementScope)
            statMgmtScope = Value
        End Set
    End Property

    ''' <summary>
    ''' The typed getters turn a missing value into 0, so this flag is the only way to tell "no
    ''' value" from a real 0; ShouldSerializeAge also relies on it.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsAgeNull() As Boolean
        Get
            If curObj("Age") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <DescriptionAttribute("The Age property contains the number of seconds since this rout" & _
        "e was last updated or otherwise determined to be correct. No semantics of 'too o" & _
        "ld' can be implied except through knowledge of the routing protocol by which the" & _
        " route was learned.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Age() As UInteger
        Get
            If curObj("Age") Is Nothing Then
                Return CType(0, UInteger)
            Else
                ' DirectCast needs the boxed value to be a UInteger exactly; any other numeric
                ' type throws InvalidCastException.
                Return DirectCast(curObj("Age"), UInteger)
            End If
        End Get
    End Property

    <DescriptionAttribute("The Caption property is a short textual description (one-line string) of t" & _
        "he object.")> _
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Caption() As String
        Get
            ' Returns Nothing when the property has no value; string properties have no matching
            ' null flag.
            Return CType(curObj("Caption"), String)
        End Get
    End Property

    <DescriptionAttribute("The Description property provides a textual description of the object. ")> _
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property

    <DescriptionAttribute("The Destination property contains the destination IP address for this route.")> _
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Destination() As String
        Get
            Return CType(curObj("Destination"), String)
        End Get
    End Property

    <DescriptionAttribute("The Information property contains a reference to MIB definitions specific " & _
        "to the particular routing protocol that is responsible for this route, as determ" & _
        "ined by the value specified in the route's ipRouteProto value. If this informati" & _
        "on is not present, its value should be set to the OBJECT IDENTIFIER {0 0}, which" & _
        " is a syntactically valid object identifier, and any conformant implementation o" & _
        "f ASN.1 and BER must be able to generate and recognize this value.")> _
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Information() As String
        Get
            Return CType(curObj("Information"), String)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If curObj("InstallDate") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <DescriptionAttribute("The InstallDate property is datetime value indicating when the object was " & _
        "installed. A lack of a value does not indicate that the object is not installed." & _
        "")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property InstallDate() As DateTime
        Get
            ' A missing value is tested before parsing because ToDateTime throws on Nothing.
            If Not (curObj("InstallDate") Is Nothing) Then
                Return ToDateTime(CType(curObj("InstallDate"), String))
            Else
                ' Nothing converts to the DateTime default, DateTime.MinValue, so callers need
                ' IsInstallDateNull to tell a missing date apart.
                Return Nothing
            End If
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInterfaceIndexNull() As Boolean
        Get
            If curObj("InterfaceIndex") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <DescriptionAttribute("The InterfaceIndex property contains the index value that uniquely identif" & _
        "ies the local interface through which the next hop of this route should be reach" & _
        "ed.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property InterfaceIndex() As Integer
        Get
            ' A missing index reads as 0; check IsInterfaceIndexNull before trusting that value.
            If curObj("InterfaceIndex") Is Nothing Then
                Return 0
            Else
                Return CType(curObj("InterfaceIndex"), Integer)
            End If
        End Get
        Set(ByVal Value As Integer)
            curObj("InterfaceIndex") = Value
            If (isEmbedded = False) Then
                If (AutoCommitProp = True) Then
                    PrivateLateBoundObject.Put()
                End If
            End If
        End Set
    End Property

    <DescriptionAttribute("The Mask property contains the mask used in this entry. Masks should be lo" & _
        "gical-ANDed with the destination address before being compared to the value in t" & _
        "he ipRouteDest field.")> _
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Mask() As String
        Get
            ' Returns Nothing when unset; ResetMask clears it and commits under the same rules as
            ' this setter.
            Return CType(curObj("Mask"), String)
        End Get
        Set(ByVal Value As String)
            curObj("Mask") = Value
            If (isEmbedded = False) Then
                If (AutoCommitProp = True) Then
                    PrivateLateBoundObject.Put()
                End If
            End If
        End Set
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMetric1Null() As Boolean
        Get
            If curObj("Metric1") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <DescriptionAttribute("The Metric1 property contains the primary routing metric for this route. " & _
        "The semantics of this metric are determined by the routing protocol specified in" & _
        " the route's ipRouteProto value. If this metric is not used, its value should be" & _
        " set to -1.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Metric1() As Integer
        Get
            ' A missing metric reads as 0, so IsMetric1Null is needed to tell it from a stored 0.
            If curObj("Metric1") Is Nothing Then
                Return 0
            Else
                Return CType(curObj("Metric1"), Integer)
            End If
        End Get
        Set(ByVal Value As Integer)
            curObj("Metric1") = Value
            If (isEmbedded = False) Then
                If (AutoCommitProp = True) Then
                    PrivateLateBoundObject.Put()
                End If
            End If
        End Set
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMetric2Null() As Boolean
        Get
            If curObj("Metric2") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <DescriptionAttribute("The Metric2 property contains an alternate routing metric for this route. " & _
        "The semantics of this metric are determined by the routing protocol specified in" & _
        " the route's ipRouteProto value. If this metric is not used, its value should be" & _
        " set to -1.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Metric2() As Integer
        Get
            ' Same missing-as-0 read and commit-on-write behavior as Metric1.
            If curObj("Metric2") Is Nothing Then
                Return 0
            Else
                Return CType(curObj("Metric2"), Integer)
            End If
        End Get
        Set(ByVal Value As Integer)
            curObj("Metric2") = Value
            If (isEmbedded = False) Then
                If (AutoCommitProp = True) Then
                    PrivateLateBoundObject.Put()
                End If
            End If
        End Set
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMetric3Null() As Boolean
        Get
            If curObj("Metric3") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <DescriptionAttribute("The Metric3 property contains an alternate routing metric for this route. " & _
        "The semantics of this metric are determined by the routing protocol specified in" & _
        " the route's ipRouteProto value. If this metric is not used, its value should be" & _
        " set to -1.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Metric3() As Integer
        Get
            ' Same missing-as-0 read and commit-on-write behavior as Metric1.
            If curObj("Metric3") Is Nothing Then
                Return 0
            Else
                Return CType(curObj("Metric3"), Integer)
            End If
        End Get
        Set(ByVal Value As Integer)
            curObj("Metric3") = Value
            If (isEmbedded = False) Then
                If (AutoCommitProp = True) Then
                    PrivateLateBoundObject.Put()
                End If
            End If
        End Set
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMetric4Null() As Boolean
        Get
            If curObj("Metric4") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <DescriptionAttribute("The Metric4 property contains an alternate routing metric for this route. " & _
        "The semantics of this metric are determined by the routing protocol specified in" & _
        " the route's ipRouteProto value. If this metric is not used, its value should be" & _
        " set to -1.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Metric4() As Integer
        Get
            ' Same missing-as-0 read and commit-on-write behavior as Metric1.
            If curObj("Metric4") Is Nothing Then
                Return 0
            Else
                Return CType(curObj("Metric4"), Integer)
            End If
        End Get
        Set(ByVal Value As Integer)
            curObj("Metric4") = Value
            If (isEmbedded = False) Then
                If (AutoCommitProp = True) Then
                    PrivateLateBoundObject.Put()
                End If
            End If
        End Set
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMetric5Null() As Boolean
        Get
            If curObj("Metric5") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <DescriptionAttribute("The Metric5 property contains an alternate routing metric for this route. " & _
        "The semantics of this metric are determined by the routing protocol specified in" & _
        " the route's ipRouteProto value. If this metric is not used, its value should be" & _
        " set to -1.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Metric5() As Integer
        Get
            ' Same missing-as-0 read and commit-on-write behavior as Metric1.
            If curObj("Metric5") Is Nothing Then
                Return 0
            Else
                Return CType(curObj("Metric5"), Integer)
            End If
        End Get
        Set(ByVal Value As Integer)
            curObj("Metric5") = Value
            If (isEmbedded = False) Then
                If (AutoCommitProp = True) Then
                    PrivateLateBoundObject.Put()
                End If
            End If
        End Set
    End Property

    <DescriptionAttribute("The Name property defines the label by which the object is known. When sub" & _
        "classed, the Name property can be overridden to be a Key property.")> _
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"), String)
        End Get
    End Property

    <DescriptionAttribute("The NextHop property contains the IP address of the next hop of this rout" & _
        "e. (In the case of a route bound to an interface that is realized via a broadcas" & _
        "t media, the value of this field is the agent's IP address on that interface.)." & _
        "")> _
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property NextHop() As String
        Get
            ' Together with Destination this forms the key that ConstructPath builds paths from.
            Return CType(curObj("NextHop"), String)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsProtocolNull() As Boolean
        Get
            If curObj("Protocol") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <DescriptionAttribute("The Protocol property reveals the routing mechanism via which this route " & _
        "was learned. Inclusion of values for gateway routing protocols is not intended t" & _
        "o imply that hosts must support those protocols.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Protocol() As ProtocolValues
        Get
            ' A missing value gives 0, which is INVALID_ENUM_VALUE in ProtocolValues.
            If curObj("Protocol") Is Nothing Then
                Return CType(0, ProtocolValues)
            Else
                ' Convert.ToInt64 widens whatever numeric type WMI returns before the enum cast; a
                ' number with no named member comes through as a plain numeric enum value rather
                ' than throwing.
                Return CType(Convert.ToInt64(curObj("Protocol")), ProtocolValues)
            End If
        End Get
    End Property

    <DescriptionAttribute("The Status property is a string indicating the current status of the obje" & _
        "ct. Various operational and non-operational statuses can be defined. Operationa" & _
        "l statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an" & _
        " element may be functioning properly but predicting a failure in the near future" & _
        ". An example is a SMART-enabled hard drive. Non-operational statuses can also be" & _
        " specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""S" & _
        "ervice"", could apply during mirror-resilvering of a disk, reload of a user permi" & _
        "ssions list, or other administrative work. Not all such work is on-line, yet the" & _
        " managed element is neither ""OK"" nor in one of the other states.")> _
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"), String)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTypeNull() As Boolean
        Get
            If curObj("Type") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <DescriptionAttribute("The Type property reveals the type of route. The values direct(3) and indi" & _
        "rect(4) refer to the notion of direct and indirect routing in the IP architectur" & _
        "e. Setting this object to the value invalid(2) has the effect of invalidating th" & _
        "e corresponding entry in the RouteTable object. That is, it effectively disassoc" & _
        "iates the destination identified with said entry from the route identified with " & _
        "said entry. It is an implementation-specific matter as to whether the agent remo" & _
        "ves an invalidated entry from the table. Accordingly, management stations must b" & _
        "e prepared to receive tabular information from agents that corresponds to entrie" & _
        "s not currently in use. Proper interpretation of such entries requires examinati" & _
        "on of the relevant ipRouteType object.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Type() As TypeValues
        Get
            ' A missing value gives 0, which is INVALID_ENUM_VALUE in TypeValues.
            If curObj("Type") Is Nothing Then
                Return CType(0, TypeValues)
            Else
                Return CType(Convert.ToInt64(curObj("Type")), TypeValues)
            End If
        End Get
        Set(ByVal Value As TypeValues)
            ' The enum is stored as given and committed under the same AutoCommit and isEmbedded
            ' rules as the other setters.
            curObj("Type") = Value
            If (isEmbedded = False) Then
                If (AutoCommitProp = True) Then
                    PrivateLateBoundObject.Put()
                End If
            End If
        End Set
    End Property

#End Region

#Region "Internals"

    ''' <summary>
    ''' Answers from the path text alone when its class name matches case-insensitively; only on a
    ''' mismatch does it build a ManagementObject and inspect the real object, which requires a WMI
    ''' round trip. For example, a path "Win32_IP4RouteTable.Destination=..." has ClassName
    ''' "Win32_IP4RouteTable" and returns True at once.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Return Me.CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ''' <summary>
    ''' Checks the object's own __CLASS first, then each name in its __DERIVATION array, all
    ''' compared without case and with the invariant culture.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' __DERIVATION holds the names of the class's ancestors, so a match here accepts an
            ' instance of a subclass.
            Dim parentArray As Array = theObj("__DERIVATION")
            If (Not (parentArray) Is Nothing) Then
                Dim ii As Integer = 0
                For ii = 0 To parentArray.Length - 1
                    If (String.Compare(CType(parentArray.GetValue(ii), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                Next ii
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Found by the designer through the ShouldSerialize&lt;Property&gt; naming convention; it
    ''' returns True only when Age has a value.
    ''' </summary>
    Private Function ShouldSerializeAge() As Boolean
        If (Me.IsAgeNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Parses a 25-character DMTF datetime of the form yyyymmddHHMMSS.mmmmmmsUUU and converts it to
    ''' local time. Any field written as asterisks keeps the matching part of DateTime.MinValue
    ''' (year 1, month 1, day 1, 00:00:00). Nothing, empty or wrong-length input, parse failures and
    ''' impossible values all end in ArgumentOutOfRangeException.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        Dim initializer As DateTime = DateTime.MinValue
        Dim year As Integer = initializer.Year
        Dim month As Integer = initializer.Month
        Dim day As Integer = initializer.Day
        Dim hour As Integer = initializer.Hour
        Dim minute As Integer = initializer.Minute
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim result As DateTime = DateTime.MinValue
        Dim tempString As String = String.Empty
        If dmtf Is Nothing Then
            Throw New ArgumentOutOfRangeException()
        End If
        If (dmtf.Length = 0) Then
            Throw New ArgumentOutOfRangeException()
        End If
        ' The length test comes before any Substring, so the fixed offsets below always stay in
        ' range.
        If (Not (dmtf.Length = 25)) Then
            Throw New ArgumentOutOfRangeException()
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
            ' Positions 15-20 hold microseconds, and one microsecond is 10 ticks; for example
            ' "123456" becomes 1,234,560 ticks.
            tempString = dmtf.Substring(15, 6)
            If ("******" <> tempString) Then
                ticks = (Long.Parse(tempString) * 10)
            End If
            If (((((((year < 0) _
                        OrElse (month < 0)) _
                        OrElse (day < 0)) _
                        OrElse (hour < 0)) _
                        OrElse (minute < 0)) _
                        OrElse (minute < 0)) _
                        OrElse (second < 0)) _
                        OrElse (ticks < 0) Then
                Throw New ArgumentOutOfRangeException()
            End If
        Catch e As Exception
            Throw New ArgumentOutOfRangeException()
        End Try
        ' Outside the Try, so an impossible date such as month 00 or 13 throws
        ' ArgumentOutOfRangeException from the DateTime constructor itself; the result has Kind
        ' Unspecified.
        result = New DateTime(year, month, day, hour, minute, second, 0)
        result = result.AddTicks(ticks)
        ' The local offset is taken for the parsed moment, so a daylight-saving change at that
        ' date is applied.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(result)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Int64 = 0
        Dim OffsetMins As Int64 = (tickOffset.Ticks / TimeSpan.TicksPerMinute)
        ' Only the three offset digits are tested for asterisks, but the parse at position 21
        ' includes the sign, so "+060" parses to 60 and "-300" to -300.
        tempString = dmtf.Substring(22, 3)
        If (tempString <> "***") Then
            tempString = dmtf.Substring(21, 4)
            Try
                UTCOffset = Int32.Parse(tempString)
            Catch e As Exception
                Throw New ArgumentOutOfRangeException()
            End Try
            ' Shifts from the string's offset to the local one; with local offset -300 and string
            ' offset +060 the result moves by -300 - 60 = -360 minutes.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            result = result.AddMinutes(CType(OffsetToBeAdjusted, Double))
        End If
        Return result
    End Function

    ''' <summary>
    ''' Formats a DateTime as a 25-character DMTF string using the local zone's offset for that
    ''' moment, whatever the value's Kind. For example, an offset of -300 minutes gives "-300" and
    ''' +60 gives "+060".
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim dmtfDateTime As String = String.Empty
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim utcOffset As Int64 = (tickOffset.Ticks / TimeSpan.TicksPerMinute)
        Dim strUtcOffset As String = String.Empty
        ' Three digits hold at most 999 minutes; a larger offset is dropped by converting the
        ' value to UTC and writing "+000".
        If (System.Math.Abs(utcOffset) > 999) Then
            [date] = [date].ToUniversalTime
            strUtcOffset = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                strUtcOffset = String.Concat("+", (tickOffset.Ticks / TimeSpan.TicksPerMinute).ToString.PadLeft(3, CType("0", Char)))
            Else
                Dim strTemp As String = utcOffset.ToString
                ' Drops the minus sign from the number's text before padding, so -45 becomes
                ' "-045".
                strUtcOffset = String.Concat("-", strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, CType("0", Char)))
            End If
        End If
        dmtfDateTime = [date].Year.ToString.PadLeft(4, CType("0", Char))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Month.ToString.PadLeft(2, CType("0", Char)))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Day.ToString.PadLeft(2, CType("0", Char)))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Hour.ToString.PadLeft(2, CType("0", Char)))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Minute.ToString.PadLeft(2, CType("0", Char)))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Second.ToString.PadLeft(2, CType("0", Char)))
        dmtfDateTime = (dmtfDateTime & ".")
        ' The ticks past the whole second, times 1000, divided by ticks per millisecond, give
        ' microseconds; 1,234,567 ticks give 123,456, with the last tick digit dropped.
        Dim microsec As UInt32 = (([date].Ticks - New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0).Ticks) _
                    * CType(1000, Int64)) _
                    \ TimeSpan.TicksPerMillisecond
        Dim strMicrosec As String = microsec.ToString
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        dmtfDateTime = (dmtfDateTime & strMicrosec.PadLeft(6, CType("0", Char)))
        dmtfDateTime = (dmtfDateTime & strUtcOffset)
        Return dmtfDateTime
    End Function

    ''' <summary>
    ''' Keeps InstallDate out of designer serialization when it has no value.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (Me.IsInstallDateNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Serialize InterfaceIndex only when it holds a value.
    ''' </summary>
    Private Function ShouldSerializeInterfaceIndex() As Boolean
        If (Me.IsInterfaceIndexNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Found through the Reset&lt;Property&gt; naming convention; it clears the value to Nothing
    ''' and commits under the same rules as the setter.
    ''' </summary>
    Private Sub ResetInterfaceIndex()
        curObj("InterfaceIndex") = Nothing
        If (isEmbedded = False) Then
            If (AutoCommitProp = True) Then
                PrivateLateBoundObject.Put()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears Mask to Nothing and commits like the Mask setter.
    ''' </summary>
    Private Sub ResetMask()
        curObj("Mask") = Nothing
        If (isEmbedded = False) Then
            If (AutoCommitProp = True) Then
                PrivateLateBoundObject.Put()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Serialize Metric1 only when it holds a value, so a stored 0 is kept but a missing one is
    ''' not.
    ''' </summary>
    Private Function ShouldSerializeMetric1() As Boolean
        If (Me.IsMetric1Null = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Clears Metric1 so it reads back as missing, and commits like the setter.
    ''' </summary>
    Private Sub ResetMetric1()
        curObj("Metric1") = Nothing
        If (isEmbedded = False) Then
            If (AutoCommitProp = True) Then
                PrivateLateBoundObject.Put()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as ShouldSerializeMetric1, for Metric2.
    ''' </summary>
    Private Function ShouldSerializeMetric2() As Boolean
        If (Me.IsMetric2Null = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Clears Metric2 and commits like its setter.
    ''' </summary>
    Private Sub ResetMetric2()
        curObj("Metric2") = Nothing
        If (isEmbedded = False) Then
            If (AutoCommitProp = True) Then
                PrivateLateBoundObject.Put()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as ShouldSerializeMetric1, for Metric3.
    ''' </summary>
    Private Function ShouldSerializeMetric3() As Boolean
        If (Me.IsMetric3Null = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Clears Metric3 and commits like its setter.
    ''' </summary>
    Private Sub ResetMetric3()
        curObj("Metric3") = Nothing
        If (isEmbedded = False) Then
            If (AutoCommitProp = True) Then
                PrivateLateBoundObject.Put()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as ShouldSerializeMetric1, for Metric4.
    ''' </summary>
    Private Function ShouldSerializeMetric4() As Boolean
        If (Me.IsMetric4Null = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Clears Metric4 and commits like its setter.
    ''' </summary>
    Private Sub ResetMetric4()
        curObj("Metric4") = Nothing
        If (isEmbedded = False) Then
            If (AutoCommitProp = True) Then
                PrivateLateBoundObject.Put()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as ShouldSerializeMetric1, for Metric5.
    ''' </summary>
    Private Function ShouldSerializeMetric5() As Boolean
        If (Me.IsMetric5Null = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Clears Metric5 and commits like its setter.
    ''' </summary>
    Private Sub ResetMetric5()
        curObj("Metric5") = Nothing
        If (isEmbedded = False) Then
            If (AutoCommitProp = True) Then
                PrivateLateBoundObject.Put()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Protocol is read-only, so it has a ShouldSerialize method but no Reset method.
    ''' </summary>
    Private Function ShouldSerializeProtocol() As Boolean
        If (Me.IsProtocolNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeType() As Boolean
        If (Me.IsTypeNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Clears Type so it reads back as INVALID_ENUM_VALUE, and commits like its setter.
    ''' </summary>
    Private Sub ResetType()
        curObj("Type") = Nothing
        If (isEmbedded = False) Then
            If (AutoCommitProp = True) Then
                PrivateLateBoundObject.Put()
            End If
        End If
    End Sub

#End Region

#Region "Methods"

    <Browsable(True)> _
    Public Sub CommitObject()
        ' Writes every pending change in one Put; embedded objects have nowhere to be written, so
        ' this does nothing for them.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' Values are inserted between quotes, with backslashes and quotes escaped.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyDestination As String, ByVal keyNextHop As String) As String
        ' Each value is escaped and then quoted; for example a"b becomes "a\"b" and a\b becomes
        ' "a\\b", so a value can't end the quoted string early. The namespace is fixed, so the
        ' path ignores any scope given to the constructor.
        Dim strPath As String = "root\CimV2:Win32_IP4RouteTable"
        strPath = (strPath & ".Destination=" & """" & keyDestination.Replace("\", "\\").Replace("""", "\""") & """")
        strPath = (strPath & ",NextHop=" & """" & keyNextHop.Replace("\", "\\").Replace("""", "\""") & """")
        Return strPath
    End Function

    ''' <summary>
    ''' Every overload ends in one of the two full GetInstances overloads, which resolve the scope
    ''' and run the query.
    ''' </summary>
    Public Shared Function GetInstances() As IP4RouteTableCollection
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    Public Shared Function GetInstances(ByVal condition As String) As IP4RouteTableCollection
        Return GetInstances(CType(Nothing, ManagementScope), condition, CType(Nothing, String()))
    End Function

    Public Shared Function GetInstances(ByVal selectedProperties() As String) As IP4RouteTableCollection
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, String), selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As IP4RouteTableCollection
        Return GetInstances(CType(Nothing, ManagementScope), condition, selectedProperties)
    End Function

    ''' <summary>
    ''' Scope order: argument, then StaticScope, then a new scope on root\CimV2.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As IP4RouteTableCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim clsObject As ManagementClass
        Dim pathObj As ManagementPath = New ManagementPath()
        pathObj.ClassName = "Win32_IP4RouteTable"
        pathObj.NamespacePath = "root\CimV2"
        clsObject = New ManagementClass(mgmtScope, pathObj, CType(Nothing, ObjectGetOptions))
        ' EnsureLocatable makes each returned object carry the path information that Put and
        ' Delete need later; a caller's own options are used as given.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions()
            enumOptions.EnsureLocatable = True
        End If
        ' The result is wrapped as it stands; each element becomes an IP4RouteTable only as the
        ' collection is enumerated or copied.
        Return New IP4RouteTableCollection(clsObject.GetInstances(enumOptions))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As IP4RouteTableCollection
        Return GetInstances(mgmtScope, condition, CType(Nothing, String()))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As IP4RouteTableCollection
        Return GetInstances(mgmtScope, CType(Nothing, String), selectedProperties)
    End Function

    ''' <summary>
    ''' A Nothing condition selects every instance and Nothing selectedProperties selects all
    ''' properties; properties left out of the list read as Nothing, so their getters return 0 or
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As IP4RouteTableCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim enumOptions As EnumerationOptions
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_IP4RouteTable", condition, selectedProperties))
        enumOptions = New EnumerationOptions()
        ' Unlike the EnumerationOptions overload, this one always sets EnsureLocatable and never
        ' takes options from the caller.
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New IP4RouteTableCollection(ObjectSearcher.Get())
    End Function

    ''' <summary>
    ''' Builds a new, unsaved instance of the class; nothing reaches WMI until Put runs through a
    ''' setter with AutoCommit on or through CommitObject.
    ''' </summary>
    <Browsable(True)> _
    Public Shared Function CreateInstance() As IP4RouteTable
        Dim mgmtPath As ManagementPath
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        mgmtPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, CType(Nothing, ObjectGetOptions))
        ' ManagementClass.CreateInstance returns a ManagementObject, so the bound-object
        ' constructor is chosen and the wrapper is not embedded.
        Return New IP4RouteTable(tmpMgmtClass.CreateInstance())
    End Function

    <Browsable(True)> _
    Public Sub Delete()
        ' Removes the WMI instance the bound object points at.
        PrivateLateBoundObject.Delete()
    End Sub

#End Region

#Region "ManagedSystemProperties"
    ''' <summary>
    ''' Represents System Properties in a WMI object
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        ''' <summary>
        ''' Holds the object the outer wrapper uses, and each property reads its value from that
        ''' object on every call.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)

            PrivateLateBoundObject = ManagedObject

        End Sub

        <Browsable(True)> _
        Public ReadOnly Property [GENUS]() As Integer
            Get

                Return CType(PrivateLateBoundObject("__GENUS"), Integer)

            End Get

        End Property

        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get

                ' The raw __CLASS value, without the fallback that ManagementClassName applies.
                Return CType(PrivateLateBoundObject("__CLASS"), String)

            End Get

        End Property

        <Browsable(True)> _
        Public ReadOnly Property [SUPERCLASS]() As String
            Get

                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)

            End Get

        End Property

        <Browsable(True)> _
        Public ReadOnly Property [DYNASTY]() As String
            Get

                Return CType(PrivateLateBoundObject("__DYNASTY"), String)

            End Get

        End Property

        <Browsable(True)> _
        Public ReadOnly Property [RELPATH]() As String
            Get

                Return CType(PrivateLateBoundObject("__RELPATH"), String)

            End Get

        End Property

        <Browsable(True)> _
        Public ReadOnly Property [PROPERTY_COUNT]() As Integer
            Get

                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)

            End Get

        End Property

        <Browsable(True)> _
        Public ReadOnly Property [DERIVATION]() As String()
            Get

                ' The ancestor class names that CheckIfProperClass searches.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())

            End Get

        End Property

        <Browsable(True)> _
        Public ReadOnly Property [SERVER]() As String
            Get

                Return CType(PrivateLateBoundObject("__SERVER"), String)

            End Get

        End Property

        <Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get

                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)

            End Get

        End Property

        <Browsable(True)> _
        Public ReadOnly Property [PATH]() As String
            Get

                Return CType(PrivateLateBoundObject("__PATH"), String)

            End Get

        End Property

    End Class

#End Region

#Region "ENUM for Protocol"
    ''' <summary>
    ''' Declared As Long to match the Convert.ToInt64 in the Protocol getter; 0 is what that getter
    ''' returns when no value is present.
    ''' </summary>
    Public Enum ProtocolValues As Long
        other = 1
        local = 2
        netmgmt = 3
        icmp = 4
        egp = 5
        ggp = 6
        hello = 7
        rip = 8
        is_is = 9
        es_is = 10
        ciscoIgrp = 11
        bbnSpfIgp = 12
        ospf = 13
        bgp = 14
        INVALID_ENUM_VALUE = 0
    End Enum
#End Region

#Region "ENUM for Type"
    ''' <summary>
    ''' 0 is what the Type getter returns when no value is present; the other members are the four
    ''' route types.
    ''' </summary>
    Public Enum TypeValues As Long
        other = 1
        invalid = 2
        direct = 3
        indirect = 4
        INVALID_ENUM_VALUE = 0
    End Enum
#End Region

End Class
