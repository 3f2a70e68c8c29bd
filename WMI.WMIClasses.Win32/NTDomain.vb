' Wraps one instance of the WMI class Win32_NTDomain in root\CimV2 as a component with typed,
' mostly read-only properties, plus shared helpers to enumerate, create and convert instances.
' Every getter reads by name from one current object, curObj: either a bound ManagementObject that
' can be saved with Put, or an embedded ManagementBaseObject that cannot. The isEmbedded flag
' makes Scope and Path return Nothing and keeps setters and commits from saving. Constructors and
' the Path setter check the class name, also accepting derived classes. Shared methods pick a
' scope from their argument, then StaticScope, then a new root\CimV2 scope.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom

'Win32_NTDomain 
'The Win32_NTDomain WMI class represents a domain hosted on a Windows Server 2003 computer system running Windows Server 2003, or hosted on a Windows XP Professional system.
Public Class NTDomain
  Inherits System.ComponentModel.Component
  ' Private property to hold the WMI namespace in which the class resides.
  Private Shared CreatedWmiNamespace As String = "root\CimV2"

  ' Private property to hold the name of WMI class which created this class.
  Private Shared CreatedClassName As String = "Win32_NTDomain"

  ' Private property to hold the underlying WMI management object.
  Private PrivateLateBoundObject As System.Management.ManagementObject

  ' Private property to hold the embedded property representing the WMI system Properties.
  Private PrivateSystemProperties As ManagementSystemProperties

  ' Flag to indicate if the instance is an embedded object.
  Private isEmbedded As Boolean

  ' Property holding the underlying WMI object when the class instance represents an embedded object.
  Private embeddedObj As System.Management.ManagementBaseObject

  ' Property holding the underlying WMI object width either a normal or embedded object.
  Private curObj As System.Management.ManagementBaseObject

  ' Flag to record Auto commit state
  Private AutoCommitProp As Boolean

  ' statMgmtScope property for the WMI class.
  Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

  ' Initialize an empty NTDomain class.
  Public Sub New()
    ' Scope, path and options are all Nothing, so the master constructor skips the class check,
    ' which runs only for a supplied path, and wraps a ManagementObject that has no path.
    Me.New(Nothing, Nothing, Nothing)
  End Sub

  ' Create a NTDomain class using the key values.
  Public Sub New(ByVal keyName As String)
    ' The path comes from ConstructPath and so names Win32_NTDomain directly; the class check in
    ' the master constructor then passes on the class name alone, without reading the object from
    ' WMI.
    Me.New(Nothing, New System.Management.ManagementPath(ConstructPath(keyName)), Nothing)
  End Sub

  ' Create a NTDomain class using the key values.
  Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyName As String)
    ' Same as the key-only form but with an explicit scope; a Nothing scope is passed on as is,
    ' and StaticScope is not consulted by any instance constructor.
    Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyName)), Nothing)
  End Sub

  ' Create a NTDomain class using the key values.
  Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
    ' Forwards to the master constructor with no scope; the class check there runs because a path
    ' is supplied.
    Me.New(Nothing, path, getOptions)
  End Sub

  ' Create a NTDomain class using the key values.
  Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
    Me.New(mgmtScope, path, Nothing)
  End Sub

  ' Create a NTDomain class using the key values.
  Public Sub New(ByVal path As System.Management.ManagementPath)
    Me.New(Nothing, path, Nothing)
  End Sub

  ' Create a NTDomain class using the key values.
  Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
    MyBase.New()
    ' AutoCommit starts True, so the Roles setter and ResetRoles save through Put at once unless
    ' the caller turns it off.
    AutoCommitProp = True
    isEmbedded = False
    ' While curObj is still Nothing, ManagementClassName yields Win32_NTDomain, so a path naming
    ' that class passes at once. A path naming another class makes CheckIfProperClass read that
    ' object and look for Win32_NTDomain among its ancestors, raising ArgumentException when it is
    ' not there.
    If ((Not (path) Is Nothing) _
          AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
      Throw New System.ArgumentException("Class name does not match.")
    End If
    ' The wrapper field, the system-property view and curObj all refer to this one object, so a
    ' later change of Path or Scope on it is seen through all three.
    PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
    PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
    curObj = PrivateLateBoundObject
  End Sub

  ' Create a NTDomain class using the WMI object.
  Public Sub New(ByVal theObject As System.Management.ManagementObject)
    MyBase.New()
    AutoCommitProp = True
    isEmbedded = False
    ' Accepts an object whose __CLASS, or any entry of whose __DERIVATION, equals Win32_NTDomain
    ' ignoring case; anything else raises ArgumentException.
    If CheckIfProperClass(theObject) = True Then
      PrivateLateBoundObject = theObject
      PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
      curObj = PrivateLateBoundObject
    Else
      Throw New System.ArgumentException("Class name does not match.")
    End If
  End Sub

  ' Create a NTDomain class using the WMI object, but the object represents an embedded object.
  Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
    MyBase.New()
    ' Serves objects held inside another WMI object; they have no path of their own, so
    ' PrivateLateBoundObject stays Nothing and only curObj and the system-property view are set.
    AutoCommitProp = true
    isEmbedded = False
    ' A ManagementObject argument resolves to the ManagementObject overload as the more specific
    ' type, so this constructor is reached by objects that are only ManagementBaseObject.
    If CheckIfProperClass(theObject) = True Then
      embeddedObj = theObject
      PrivateSystemProperties = New ManagementSystemProperties(theObject)
      curObj = embeddedObj
      isEmbedded = True
    Else
      Throw New System.ArgumentException("Class name does not match.")
    End If
  End Sub

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property OriginatingNamespace() As String
    Get
      ' Returns the fixed namespace text rather than reading it from the wrapped object, so the
      ' value is the same whatever scope or server the object came from.
      Return "root\CimV2"
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property ManagementClassName() As String
    Get
      ' Falls back to CreatedClassName when there is no object yet, the object has no class path,
      ' or its __CLASS is Nothing or empty; otherwise it returns the actual class, which for a
      ' derived instance is the subclass name. CheckIfProperClass compares against this value, so
      ' after construction the Path setter validates against the current object's class rather
      ' than a fixed name.
      Dim strRet As String = CreatedClassName
      If (Not (curObj) Is Nothing) Then
        If (Not (curObj.ClassPath) Is Nothing) Then
          strRet = CType(curObj("__CLASS"), String)
          If ((strRet Is Nothing) _
                OrElse (strRet Is System.String.Empty)) Then
            strRet = CreatedClassName
          End If
        End If
      End If
      Return strRet
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property SystemProperties() As ManagementSystemProperties
    Get
      ' Created in each constructor around the same object as curObj, so it always describes the
      ' object currently wrapped.
      Return PrivateSystemProperties
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
    Get
      ' Gives callers the raw object for properties this class does not wrap; for an embedded
      ' instance this is the embedded object, not a ManagementObject.
      Return curObj
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property Scope() As System.Management.ManagementScope
    Get
      ' An embedded object has no scope of its own, so the getter returns Nothing and the setter
      ' below drops the value without raising an error.
      If isEmbedded = False Then
        Return PrivateLateBoundObject.Scope
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.Management.ManagementScope)
      If isEmbedded = False Then
        PrivateLateBoundObject.Scope = value
      End If
    End Set
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property AutoCommit() As Boolean
    Get
      ' When True, setting Roles or calling ResetRoles writes to WMI immediately; when False,
      ' changes stay in the local object until CommitObject is called.
      Return AutoCommitProp
    End Get
    Set(ByVal value As Boolean)
      AutoCommitProp = value
    End Set
  End Property

  <Browsable(True)> _
  Public Property Path() As System.Management.ManagementPath
    Get
      If isEmbedded = False Then
        ' Returns the bound object's path; embedded objects report Nothing because they are
        ' addressed only through their container.
        Return PrivateLateBoundObject.Path
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.Management.ManagementPath)
      If isEmbedded = False Then
        ' Ignored for embedded objects. The new path is validated against ManagementClassName,
        ' which here is the class of the current object, before it replaces the bound path; a
        ' mismatch raises ArgumentException and keeps the old path.
        If CheckIfProperClass(Nothing, value, Nothing) <> True Then
          Throw New System.ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject.Path = value
      End If
    End Set
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Shared Property StaticScope() As System.Management.ManagementScope
    Get
      ' Shared by every NTDomain; read only by GetInstances and CreateInstance when they receive
      ' no scope, and set to Nothing until a caller assigns it.
      Return statMgmtScope
    End Get
    Set(ByVal value As System.Management.ManagementScope)
      statMgmtScope = value
    End Set
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The Caption property is a short textual description (one-line string) of the object.")> _
  Public ReadOnly Property Caption() As String
    Get
      ' Like the other string getters, reads the property by name from curObj, so it works the
      ' same for bound and embedded objects; a null WMI value is returned as Nothing.
      Return CType(curObj("Caption"), String)
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The ClientSiteName property indicates the name of the site where the domain controller is configured to be in. This value may be NULL if the site that the computer named by ComputerName cannot be found (for example, if the DS administrator has not associated the subnet that the computer is in with a valid site).")> _
  Public ReadOnly Property ClientSiteName() As String
    Get
      ' Nothing when WMI reports no site; callers must be ready for it.
      Return CType(curObj("ClientSiteName"), String)
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The CreationClassName property indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified.")> _
  Public ReadOnly Property CreationClassName() As String
    Get
      Return CType(curObj("CreationClassName"), String)
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The DcSiteName property indicates the name of the site where the domain controller is located. This value may be NULL if the domain controller is not in a site (for example, the domain controller is a Windows NT 4.0 domain controller).")> _
  Public ReadOnly Property DcSiteName() As String
    Get
      Return CType(curObj("DcSiteName"), String)
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The Description property provides a textual description of the object. ")> _
  Public ReadOnly Property Description() As String
    Get
      Return CType(curObj("Description"), String)
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The DnsForestName property indicates the name of the domain at the root of the DS tree. The DNS-style name (for example, microsoft.com.) will be returned if available. ")> _
  Public ReadOnly Property DnsForestName() As String
    Get
      Return CType(curObj("DnsForestName"), String)
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The DomainControllerAddress property indicates the address of the discovered domain controller.")> _
  Public ReadOnly Property DomainControllerAddress() As String
    Get
      ' Returned exactly as stored; how to read it depends on DomainControllerAddressType.
      Return CType(curObj("DomainControllerAddress"), String)
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property IsDomainControllerAddressTypeNull() As Boolean
    Get
      ' The typed getter below maps null to INVALID_ENUM_VALUE, so this flag is the only way to
      ' tell a missing value from a stored 0; ShouldSerializeDomainControllerAddressType relies on
      ' it.
      If curObj("DomainControllerAddressType") Is Nothing Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  <Description("Indicates the type of address specified in DomainControllerAddress. The following valid values are presented in order, DS_INET_ADDRESS = Address is a string IP address (for example, \\157.55.94.74) of the domain controller.  DS_NETBIOS_ADDRESS = The NetBIOS name (for example, \\phoenix) of the domain controller."), Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
  Public ReadOnly Property DomainControllerAddressType() As DomainControllerAddressTypeValues
    Get
      If curObj("DomainControllerAddressType") Is Nothing Then
        ' A null value becomes 0, INVALID_ENUM_VALUE. Otherwise the WMI number is converted to
        ' Int32 and cast with no range check, so 2 gives DS_NETBIOS_ADDRESS while an unlisted
        ' number such as 5 gives an enum value with no name.
        Return CType(System.Convert.ToInt32(0), DomainControllerAddressTypeValues)
      Else
        Return CType(System.Convert.ToInt32(curObj("DomainControllerAddressType")), DomainControllerAddressTypeValues)
      End If
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The DomainControllerName property indicates the computer name of the discovered domain controller.")> _
  Public ReadOnly Property DomainControllerName() As String
    Get
      Return CType(curObj("DomainControllerName"), String)
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The GUID of the domain. This member will be zero if the domain controller does not have a Domain GUID (for example, the domain controller is not a Windows 2000 domain controller).")> _
  Public ReadOnly Property DomainGuid() As String
    Get
      ' Returned as the text WMI holds, not parsed into a Guid.
      Return CType(curObj("DomainGuid"), String)
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The DomainName property indicates the name of the domain. The DNS-style name (for example, microsoft.com.) will be returned if available. ")> _
  Public ReadOnly Property DomainName() As String
    Get
      Return CType(curObj("DomainName"), String)
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property IsDSDirectoryServiceFlagNull() As Boolean
    Get
      ' True only when WMI holds no value; the Boolean getter below would report that case as
      ' False.
      If curObj("DSDirectoryServiceFlag") Is Nothing Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("Directory Service (DS) flag indicating that the domain controller is a directory service server for the domain."), TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
  Public ReadOnly Property DSDirectoryServiceFlag() As Boolean
    Get
      If curObj("DSDirectoryServiceFlag") Is Nothing Then
        ' Convert.ToBoolean(0) is False, so a missing flag and a flag set to False read the same
        ' here; IsDSDirectoryServiceFlagNull tells them apart.
        Return System.Convert.ToBoolean(0)
      Else
        ' Casts the boxed WMI value; in a property grid, WMIValueTypeConverter shows empty text
        ' instead when the value is null.
        Return CType(curObj("DSDirectoryServiceFlag"), Boolean)
      End If
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property IsDSDnsControllerFlagNull() As Boolean
    Get
      If curObj("DSDnsControllerFlag") Is Nothing Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("Directory Service (DS) flag indicating that the Domain Controller Name is in DNS format (for example, www.mynode.com or 135.5.33.19)."), TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
  Public ReadOnly Property DSDnsControllerFlag() As Boolean
    Get
      ' Null reads as False, as in the other DS flag getters; IsDSDnsControllerFlagNull
      ' distinguishes the cases.
      If curObj("DSDnsControllerFlag") Is Nothing Then
        Return System.Convert.ToBoolean(0)
      Else
        Return CType(curObj("DSDnsControllerFlag"), Boolean)
      End If
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property IsDSDnsDomainFlagNull() As Boolean
    Get
      If curObj("DSDnsDomainFlag") Is Nothing Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("Directory Service (DS) flag indicating that the DomainName is in DNS format(for example, www.mynode.com or 135.5.33.19)."), TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
  Public ReadOnly Property DSDnsDomainFlag() As Boolean
    Get
      ' Same null-to-False mapping; check IsDSDnsDomainFlagNull when a missing value must be told
      ' apart.
      If curObj("DSDnsDomainFlag") Is Nothing Then
        Return System.Convert.ToBoolean(0)
      Else
        Return CType(curObj("DSDnsDomainFlag"), Boolean)
      End If
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property IsDSDnsForestFlagNull() As Boolean
    Get
      If curObj("DSDnsForestFlag") Is Nothing Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("Directory Service (DS) flag indicating that the DnsForestName is in DNS format (for example, www.mynode.com or 135.5.33.19)."), TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
  Public ReadOnly Property DSDnsForestFlag() As Boolean
    Get
      ' Same null-to-False mapping; IsDSDnsForestFlagNull reports a missing value.
      If curObj("DSDnsForestFlag") Is Nothing Then
        Return System.Convert.ToBoolean(0)
      Else
        Return CType(curObj("DSDnsForestFlag"), Boolean)
      End If
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property IsDSGlobalCatalogFlagNull() As Boolean
    Get
      If curObj("DSGlobalCatalogFlag") Is Nothing Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("Directory Service (DS) flag indicating that the domain controller is a Global Catalog (GC) server for DnsForestName."), TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
  Public ReadOnly Property DSGlobalCatalogFlag() As Boolean
    Get
      ' Same null-to-False mapping; IsDSGlobalCatalogFlagNull reports a missing value.
      If curObj("DSGlobalCatalogFlag") Is Nothing Then
        Return System.Convert.ToBoolean(0)
      Else
        Return CType(curObj("DSGlobalCatalogFlag"), Boolean)
      End If
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property IsDSKerberosDistributionCenterFlagNull() As Boolean
    Get
      If curObj("DSKerberosDistributionCenterFlag") Is Nothing Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("Directory Service (DS) flag indicating that the domain controller is a Kerberos Key Distribution Center for the domain."), TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
  Public ReadOnly Property DSKerberosDistributionCenterFlag() As Boolean
    Get
      ' Same null-to-False mapping; IsDSKerberosDistributionCenterFlagNull reports a missing
      ' value.
      If curObj("DSKerberosDistributionCenterFlag") Is Nothing Then
        Return System.Convert.ToBoolean(0)
      Else
        Return CType(curObj("DSKerberosDistributionCenterFlag"), Boolean)
      End If
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property IsDSPrimaryDomainControllerFlagNull() As Boolean
    Get
      If curObj("DSPrimaryDomainControllerFlag") Is Nothing Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("Directory Service (DS) flag indicating that the domain controller is the Primary Domain Controller (PDC) of the domain."), TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
  Public ReadOnly Property DSPrimaryDomainControllerFlag() As Boolean
    Get
      ' Same null-to-False mapping; IsDSPrimaryDomainControllerFlagNull reports a missing value.
      If curObj("DSPrimaryDomainControllerFlag") Is Nothing Then
        Return System.Convert.ToBoolean(0)
      Else
        Return CType(curObj("DSPrimaryDomainControllerFlag"), Boolean)
      End If
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property IsDSTimeServiceFlagNull() As Boolean
    Get
      If curObj("DSTimeServiceFlag") Is Nothing Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("Directory Service (DS) flag indicating that the domain controller is running the Windows Time service for the domain."), TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
  Public ReadOnly Property DSTimeServiceFlag() As Boolean
    Get
      ' Same null-to-False mapping; IsDSTimeServiceFlagNull reports a missing value.
      If curObj("DSTimeServiceFlag") Is Nothing Then
        Return System.Convert.ToBoolean(0)
      Else
        Return CType(curObj("DSTimeServiceFlag"), Boolean)
      End If
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property IsDSWritableFlagNull() As Boolean
    Get
      If curObj("DSWritableFlag") Is Nothing Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("Directory Service (DS) flag indicating that the domain controller hosts a write able DS or Security Accounts Manager (SAM)."), TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
  Public ReadOnly Property DSWritableFlag() As Boolean
    Get
      ' Same null-to-False mapping; IsDSWritableFlagNull reports a missing value.
      If curObj("DSWritableFlag") Is Nothing Then
        Return System.Convert.ToBoolean(0)
      Else
        Return CType(curObj("DSWritableFlag"), Boolean)
      End If
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property IsInstallDateNull() As Boolean
    Get
      ' Lets callers avoid the InstallDate getter's MinValue result, and drives
      ' ShouldSerializeInstallDate.
      If curObj("InstallDate") Is Nothing Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed."), TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
  Public ReadOnly Property InstallDate() As DateTime
    Get
      ' A present value is DMTF text parsed by ToDateTime and shifted into local time, so a
      ' malformed string makes this getter raise ArgumentOutOfRangeException. A null value returns
      ' Nothing, which for DateTime is DateTime.MinValue.
      If (Not (curObj("InstallDate")) Is Nothing) Then
        Return ToDateTime(CType(curObj("InstallDate"), String))
      Else
        Return Nothing
      End If
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.")> _
  Public ReadOnly Property Name() As String
    Get
      ' Name is the key property that ConstructPath places in the path when an instance is built
      ' from keyName.
      Return CType(curObj("Name"), String)
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The CIM_System object and its derivatives are top level objects of CIM. They provide the scope for numerous components. Having unique system keys is required. A heuristic can be defined in individual system subclasses to attempt to always generate the same system name key. The NameFormat property identifies how the system name was generated, using the subclass' heuristic.")> _
  Public ReadOnly Property NameFormat() As String
    Get
      Return CType(curObj("NameFormat"), String)
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("A string that provides information on how the primary system owner can be reached (e.g. phone number, email address, ...).")> _
  Public ReadOnly Property PrimaryOwnerContact() As String
    Get
      Return CType(curObj("PrimaryOwnerContact"), String)
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The name of the primary system owner.")> _
  Public ReadOnly Property PrimaryOwnerName() As String
    Get
      Return CType(curObj("PrimaryOwnerName"), String)
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("An array (bag) of strings that specify the roles this System plays in the IT-environment. Subclasses of System may override this property to define explicit Roles values. Alternately, a Working Group may describe the heuristics, conventions and guidelines for specifying Roles. For example, for an instance of a networking system, the Roles property might contain the string, 'Switch' or 'Bridge'.")> _
  Public Property Roles() As String()
    Get
      ' Casts the WMI string array; Nothing when the property is null.
      Return CType(curObj("Roles"), String())
    End Get
    Set(ByVal value As String())
      ' The value is written to curObj first, so it is visible locally even for embedded objects
      ' or with AutoCommit off; only a bound object with AutoCommit on is saved here with Put.
      curObj("Roles") = value
      If isEmbedded = False Then
        If AutoCommitProp = True Then
          PrivateLateBoundObject.Put()
        End If
      End If
    End Set
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states.")> _
  Public ReadOnly Property Status() As String
    Get
      ' Returned as stored; the string is not mapped to any enumeration.
      Return CType(curObj("Status"), String)
    End Get
  End Property

  '// Helper function to map properties to management object for get
  Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
    ' A path naming the expected class, compared ignoring case under the invariant culture, is
    ' accepted without reading the object. Otherwise a ManagementObject is built from the same
    ' scope, path and options and its own class data is checked, which accepts paths to subclasses
    ' as well.
    If ((Not (path) Is Nothing) _
          AndAlso (System.String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
      Return True
    Else
      Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
    End If
  End Function

  ' Helper function to check if the WMI class/Parent class represents WMI object passed as parameter
  Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
    Dim Index As Integer
    Dim baseObj As System.Array
    ' Accepts an exact class match first; otherwise it scans __DERIVATION, the list of ancestor
    ' class names, so an object whose __CLASS is Sub_Domain and whose derivation contains
    ' Win32_NTDomain returns True at that entry.
    If ((Not (theObj) Is Nothing) _
          AndAlso (System.String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
      Return True
    Else
      baseObj = CType(theObj("__DERIVATION"), System.Array)
      ' No derivation array means no ancestors to check, so the result falls through to False.
      If (Not (baseObj) Is Nothing) Then
        Index = 0
        Do While (Index < baseObj.Length)
          If (System.String.Compare(CType(baseObj.GetValue(Index), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
          End If
          Index = (Index + 1)
        Loop
      End If
      Return False
    End If
  End Function

  ' Helper function to check if a property was set (non null value assigned), since VB6 does not have an IsNull.
  Private Function ShouldSerializeDomainControllerAddressType() As Boolean
    ' Found by name by the component model, which pairs ShouldSerializeX with property X; False
    ' marks the value as unset, and WMIValueTypeConverter.ConvertTo then shows empty text instead
    ' of INVALID_ENUM_VALUE.
    If (Me.IsDomainControllerAddressTypeNull = False) Then
      Return True
    End If
    Return False
  End Function

  ' Helper function to check if a property was set (non null value assigned), since VB6 does not have an IsNull.
  Private Function ShouldSerializeDSDirectoryServiceFlag() As Boolean
    ' Same naming convention for DSDirectoryServiceFlag: False exactly when WMI holds null, so the
    ' grid shows empty text rather than False.
    If (Me.IsDSDirectoryServiceFlagNull = False) Then
      Return True
    End If
    Return False
  End Function

  ' Helper function to check if a property was set (non null value assigned), since VB6 does not have an IsNull.
  Private Function ShouldSerializeDSDnsControllerFlag() As Boolean
    ' Same convention for DSDnsControllerFlag.
    If (Me.IsDSDnsControllerFlagNull = False) Then
      Return True
    End If
    Return False
  End Function

  ' Helper function to check if a property was set (non null value assigned), since VB6 does not have an IsNull.
  Private Function ShouldSerializeDSDnsDomainFlag() As Boolean
    If (Me.IsDSDnsDomainFlagNull = False) Then
      Return True
    End If
    Return False
  End Function

  ' Helper function to check if a property was set (non null value assigned), since VB6 does not have an IsNull.
  Private Function ShouldSerializeDSDnsForestFlag() As Boolean
    If (Me.IsDSDnsForestFlagNull = False) Then
      Return True
    End If
    Return False
  End Function

  ' Helper function to check if a property was set (non null value assigned), since VB6 does not have an IsNull.
  Private Function ShouldSerializeDSGlobalCatalogFlag() As Boolean
    ' Same convention for DSGlobalCatalogFlag.
    If (Me.IsDSGlobalCatalogFlagNull = False) Then
      Return True
    End If
    Return False
  End Function

  ' Helper function to check if a property was set (non null value assigned), since VB6 does not have an IsNull.
  Private Function ShouldSerializeDSKerberosDistributionCenterFlag() As Boolean
    If (Me.IsDSKerberosDistributionCenterFlagNull = False) Then
      Return True
    End If
    Return False
  End Function

  ' Helper function to check if a property was set (non null value assigned), since VB6 does not have an IsNull.
  Private Function ShouldSerializeDSPrimaryDomainControllerFlag() As Boolean
    If (Me.IsDSPrimaryDomainControllerFlagNull = False) Then
      Return True
    End If
    Return False
  End Function

  ' Helper function to check if a property was set (non null value assigned), since VB6 does not have an IsNull.
  Private Function ShouldSerializeDSTimeServiceFlag() As Boolean
    If (Me.IsDSTimeServiceFlagNull = False) Then
      Return True
    End If
    Return False
  End Function

  ' Helper function to check if a property was set (non null value assigned), since VB6 does not have an IsNull.
  Private Function ShouldSerializeDSWritableFlag() As Boolean
    ' Same convention for DSWritableFlag.
    If (Me.IsDSWritableFlagNull = False) Then
      Return True
    End If
    Return False
  End Function

  ' Converts a given datetime in DMTF format to System.DateTime object.
  Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
    ' Each field starts from DateTime.MinValue, so a field written as asterisks keeps its minimum:
    ' year 1, month 1, day 1, and zero hour, minute and second.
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
    Dim microsec As Long = CType(0, Long)
    Dim tempString As String = dmtfDate
    Dim dateTimeVal As DateTime = System.DateTime.MinValue
    Dim tempStr As String = System.String.Empty
    If (tempString Is Nothing) Then
      Throw New System.ArgumentOutOfRangeException
    End If
    If (tempString.Length = 0) Then
      Throw New System.ArgumentOutOfRangeException
    End If
    ' DMTF datetime text has a fixed 25-character layout: yyyymmddHHMMSS, a dot, six microsecond
    ' digits, a sign and three digits of minutes from UTC. Nothing, empty text and any other
    ' length all raise ArgumentOutOfRangeException.
    If (tempString.Length <> 25) Then
      Throw New System.ArgumentOutOfRangeException
    End If
    Try
      ' Characters 0 to 3 hold the year; the pairs at 4, 6, 8, 10 and 12 hold month, day, hour,
      ' minute and second. Position 14, the dot, is never read.
      tempStr = tempString.Substring(0, 4)
      If ("****" <> tempStr) Then
        year = Integer.Parse(tempStr)
      End If
      tempStr = tempString.Substring(4, 2)
      If ("**" <> tempStr) Then
        month = Integer.Parse(tempStr)
      End If
      tempStr = tempString.Substring(6, 2)
      If ("**" <> tempStr) Then
        day = Integer.Parse(tempStr)
      End If
      tempStr = tempString.Substring(8, 2)
      If ("**" <> tempStr) Then
        hour = Integer.Parse(tempStr)
      End If
      tempStr = tempString.Substring(10, 2)
      If ("**" <> tempStr) Then
        minute = Integer.Parse(tempStr)
      End If
      tempStr = tempString.Substring(12, 2)
      If ("**" <> tempStr) Then
        second = Integer.Parse(tempStr)
      End If
      ' Six microsecond digits; multiplying by 10 turns them into 100-nanosecond ticks for
      ' AddTicks, so 500000 becomes 5000000 ticks, half a second.
      tempStr = tempString.Substring(15, 6)
      If ("******" <> tempStr) Then
        microsec = Long.Parse(tempStr) * CType(10, Long)
      End If
      ' Integer.Parse accepts a leading minus, so text such as -1 in a field would parse; it is
      ' rejected here.
      If (((((((year < 0) _
            OrElse (month < 0)) _
            OrElse (day < 0)) _
            OrElse (hour < 0)) _
            OrElse (minute < 0)) _
            OrElse (minute < 0)) _
            OrElse (second < 0)) _
            OrElse (microsec < 0) Then
        Throw New System.ArgumentOutOfRangeException
      End If
    Catch e As System.Exception
      ' The original exception is dropped; every parse or sign failure in the block surfaces as
      ' ArgumentOutOfRangeException.
      e = e
      Throw New System.ArgumentOutOfRangeException
    End Try
    ' Fields that parsed but are out of range, such as month 13, fail here in the DateTime
    ' constructor, outside the Try, which also raises ArgumentOutOfRangeException.
    dateTimeVal = New DateTime(year, month, day, hour, minute, second, 0)
    dateTimeVal = dateTimeVal.AddTicks(microsec)
    ' The local UTC offset is taken for the parsed date itself, so any daylight saving in force on
    ' that date is used.
    Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dateTimeVal)
    Dim UTCOffset As Integer = 0
    Dim OffsetToBeAdjusted As Long = 0
    Dim OffsetMins As Long = CType(tickOffset.Ticks / TimeSpan.TicksPerMinute, Long)
    tempStr = tempString.Substring(22, 3)
    ' The offset is applied only when its three digits are not wildcards; Substring(21, 4)
    ' includes the sign, so +060 parses as 60 and -300 as -300.
    If (tempStr <> "***") Then
      tempStr = tempString.Substring(21, 4)
      Try
        UTCOffset = Integer.Parse(tempStr)
      Catch e As System.Exception
        e = e
        Throw New System.ArgumentOutOfRangeException
      End Try
      ' Moves the time from the string's offset to the local one. Example: text with time 103000
      ' and offset +060 on a machine at UTC gives OffsetMins 0 and OffsetToBeAdjusted -60, so the
      ' result is 09:30 local time. With a wildcard offset the string's own clock time is returned
      ' unchanged.
      OffsetToBeAdjusted = (OffsetMins - UTCOffset)
      dateTimeVal = dateTimeVal.AddMinutes(CType(OffsetToBeAdjusted, Double))
    End If
    Return dateTimeVal
  End Function

  ' Converts a given System.DateTime object to DMTF datetime format.
  Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
    Dim utcString As String = System.String.Empty
    ' [date] is taken as local time; its offset for that date becomes the DMTF sign and three
    ' digits.
    Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
    Dim OffsetMins As Long = CType(tickOffset.Ticks / TimeSpan.TicksPerMinute, Long)
    Dim offsetString As String
    Dim dmtfDateTime As String = System.String.Empty
    ' The DMTF offset holds only three digits, so an offset of more than 999 minutes cannot be
    ' written; the date is converted to UTC and labelled +000 instead.
    If (System.Math.Abs(OffsetMins) > 999) Then
      [date] = [date].ToUniversalTime
      utcString = "+000"
    Else
      If (tickOffset.Ticks >= 0) Then
        ' Positive offsets write the minute count padded to three digits: one hour ahead gives 60
        ' and so +060.
        utcString = ("+" + (tickOffset.Ticks / TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c))
      Else
        ' Negative offsets strip the minus from the number's text, pad the digits, and put the
        ' minus back, so -300 stays -300 and -30 becomes -030.
        offsetString = OffsetMins.ToString
        utcString = String.Concat("-", offsetString.Substring(1, (offsetString.Length - 1)).PadLeft(3, "0"c))
      End If
    End If
    ' Each field is zero-padded to its fixed width, so 9 o'clock writes 09 and the result keeps
    ' the 25-character layout that ToDateTime reads.
    dmtfDateTime = [date].Year.ToString.PadLeft(4, "0"c)
    dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, "0"c))
    dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, "0"c))
    dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, "0"c))
    dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, "0"c))
    dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, "0"c))
    dmtfDateTime = (dmtfDateTime + ".")
    Dim dtTemp As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
    ' Ticks past the whole second, times 1000 and divided by 10000 ticks per millisecond, equal
    ' ticks divided by 10, the microseconds: 25000 ticks after the second give 2500, written below
    ' as 002500.
    Dim microsec As Long = (([date].Ticks - dtTemp.Ticks) * 1000 \ TimeSpan.TicksPerMillisecond)
    Dim strMicrosec As String = microsec.ToString
    If (strMicrosec.Length > 6) Then
      strMicrosec = strMicrosec.Substring(0, 6)
    End If
    dmtfDateTime = (dmtfDateTime + strMicrosec.PadLeft(6, "0"c))
    ' Example: 09:30:00 exactly with a local offset of +60 minutes ends in 093000.000000+060.
    dmtfDateTime = (dmtfDateTime + utcString)
    Return dmtfDateTime
  End Function

  ' Helper function to check if a property was set (non null value assigned), since VB6 does not have an IsNull.
  Private Function ShouldSerializeInstallDate() As Boolean
    ' Same convention as the other ShouldSerialize methods, for InstallDate: False when WMI holds
    ' null.
    If (Me.IsInstallDateNull = False) Then
      Return True
    End If
    Return False
  End Function

  ' Helper function to reset the collection.
  Private Sub ResetRoles()
    ' Private but found by name by the component model as the reset method for Roles; sets the
    ' property to null and, like the Roles setter, saves at once only for a bound object with
    ' AutoCommit on.
    curObj("Roles") = Nothing
    If isEmbedded = False Then
      If AutoCommitProp = True Then
        PrivateLateBoundObject.Put()
      End If
    End If
  End Sub

  <Browsable(True)> _
  Public Sub CommitObject()
    ' Saves all local changes with Put, which is needed after edits made with AutoCommit off; does
    ' nothing for an embedded object, which has no path to save to.
    If isEmbedded = False Then
      PrivateLateBoundObject.Put()
    End If
  End Sub

  ' Private function to construct the ManagementPath for this class given the key property value.
  Private Shared Function ConstructPath(ByVal keyName As String) As String
    ' For keyName abc the path is root\CimV2:Win32_NTDomain.Name="abc". Backslashes and quotes
    ' in keyName are escaped.
    Dim strPath As String = "root\CimV2:Win32_NTDomain"
    ' Backslashes are doubled before quotes are escaped: for a"b this gives a\"b, while the
    ' reverse order would turn the backslash just added into a\\"b and end the quoted value early.
    strPath = String.Concat(strPath, String.Concat(".Name=", String.Concat("""", String.Concat(keyName.Replace("\", "\\").Replace("""", "\"""), """"))))
    Return strPath
  End Function

  ' Collection function for this WMI class.
  ' Method to get all instances calls with given options.
  ' Return a collection of instances.
  Public Shared Function GetInstances() As NTDomainCollection
    ' CType(Nothing, EnumerationOptions) selects the scope-and-options overload; a bare Nothing
    ' would match several two-argument overloads.
    Return GetInstances(Nothing, CType(Nothing, System.Management.EnumerationOptions))
  End Function

  ' Method to get instances with the supplied where clause
  ' Return a collection of instances.
  Public Shared Function GetInstances(ByVal condition As String) As NTDomainCollection
    ' Passes Nothing as the property list, so every property is selected.
    Return GetInstances(Nothing, condition, Nothing)
  End Function

  ' Method to get instances with the supplied list of properties
  ' Return a collection of instances.
  Public Shared Function GetInstances(ByVal selectedProperties() As String) As NTDomainCollection
    ' Nothing as the condition means the query has no where clause.
    Return GetInstances(Nothing, Nothing, selectedProperties)
  End Function

  ' Method to get instances with the supplied where clause and the selected properties
  ' Return a collection of instances.
  Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As NTDomainCollection
    Return GetInstances(Nothing, condition, selectedProperties)
  End Function

  ' Method to get all instances calls with given options.
  ' Return a collection of instances.
  Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As NTDomainCollection
    ' Scope choice: the argument if given, then StaticScope, then a new scope pointed at
    ' root\CimV2.
    If mgmtScope Is Nothing Then
      If statMgmtScope Is Nothing Then
        mgmtScope = New ManagementScope
        mgmtScope.Path.NamespacePath = CreatedWmiNamespace
      Else
        mgmtScope = statMgmtScope
      End If
    End If
    Dim pathObj As ManagementPath = New ManagementPath
    pathObj.ClassName = "Win32_NTDomain"
    pathObj.NamespacePath = CreatedWmiNamespace
    ' Lists the class's instances directly instead of running a query, so no condition or property
    ' list applies.
    Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
    If enumOptions Is Nothing Then
      enumOptions = New EnumerationOptions
      ' Default options set EnsureLocatable so that returned objects carry the information needed
      ' to locate them later; options supplied by the caller are used unchanged.
      enumOptions.EnsureLocatable = True
    End If
    ' The collection does not wrap anything yet; each object becomes an NTDomain only when read
    ' through NTDomainEnumerator or CopyTo.
    Return New NTDomainCollection(clsObject.GetInstances(enumOptions))
  End Function

  ' Method to get instances with the supplied where clause
  ' Return a collection of instances.
  Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As NTDomainCollection
    Return GetInstances(mgmtScope, condition, Nothing)
  End Function

  ' Method to get instances with the supplied list of properties
  ' Return a collection of instances.
  Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As NTDomainCollection
    Return GetInstances(mgmtScope, Nothing, selectedProperties)
  End Function

  ' Method to get instances with the supplied where clause and list of properties
  ' Return a collection of instances.
  Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As NTDomainCollection
    If mgmtScope Is Nothing Then
      If statMgmtScope Is Nothing Then
        mgmtScope = New ManagementScope
        mgmtScope.Path.NamespacePath = CreatedWmiNamespace
      Else
        mgmtScope = statMgmtScope
      End If
    End If
    ' SelectQuery builds a query on Win32_NTDomain from the where condition and the property list,
    ' either of which may be Nothing.
    Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_NTDomain", condition, selectedProperties))
    Dim enumOptions As EnumerationOptions = New EnumerationOptions
    ' This path always uses new options with EnsureLocatable set; the caller cannot supply options
    ' here.
    enumOptions.EnsureLocatable = True
    ObjectSearcher.Options = enumOptions
    Return New NTDomainCollection(ObjectSearcher.Get())
  End Function

  ' Method to create an instance
  ' Return the ManagementClass
  <Browsable(True)> _
  Public Shared Function CreateInstance() As NTDomain
    Dim mgmtScope As System.Management.ManagementScope = Nothing
    ' Same scope choice as GetInstances, except that no scope argument exists: StaticScope if set,
    ' else a new root\CimV2 scope.
    If (statMgmtScope Is Nothing) Then
      mgmtScope = New System.Management.ManagementScope
      mgmtScope.Path.NamespacePath = CreatedWmiNamespace
    Else
      mgmtScope = statMgmtScope
    End If
    Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
    Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
    ' ManagementClass.CreateInstance returns a new, unsaved instance of the class, wrapped through
    ' the ManagementObject constructor; it reaches WMI only when Put runs, through CommitObject or
    ' an auto-committed Roles change.
    Return New NTDomain(tmpMgmtClass.CreateInstance())
  End Function

  ' Method to delete the WMI object from the system.
  <Browsable(True)> _
  Public Sub Delete()
    ' Removes the instance at the bound path from WMI.
    PrivateLateBoundObject.Delete()
  End Sub

  ' Enumerator implementation to enable looping over the NTDomain class.
  Public Class NTDomainCollection
    Implements System.Collections.ICollection

    ''' <summary>
    ''' The raw WMI result; NTDomain wrappers are built from it on demand and never stored.
    ''' </summary>
    Private ObjectCollection As ManagementObjectCollection

    Public Sub New(ByVal objCollection As ManagementObjectCollection)
      ObjectCollection = objCollection
    End Sub

    Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
      Get
        ' Delegated to the inner collection.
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
        ' Returns this wrapper itself as the lock object, not the inner collection's SyncRoot.
        Return Me
      End Get
    End Property

    Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
      ' Copies the raw ManagementObjects first, then replaces each copied slot with a new NTDomain
      ' around it, so the target array must accept both types, such as an Object array; index is
      ' the first slot written.
      ObjectCollection.CopyTo(array, index)
      Dim nCtr As Integer
      For nCtr = index To index + ObjectCollection.Count - 1
        array.SetValue(New NTDomain(CType(array.GetValue(nCtr), ManagementObject)), nCtr)
      Next
    End Sub

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
      ' Each call gets a new wrapping enumerator over a fresh enumerator of the inner collection.
      Return New NTDomainEnumerator(ObjectCollection.GetEnumerator)
    End Function

    ' Enumerator implementation.
    Public Class NTDomainEnumerator
      Implements System.Collections.IEnumerator

      Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

      Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
        ObjectEnumerator = objEnum
      End Sub

      Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
        Get
          ' Builds a new NTDomain on every read, so two reads of Current at the same position
          ' return distinct wrappers over the same object, each repeating the class check.
          Return New NTDomain(CType(ObjectEnumerator.Current, ManagementObject))
        End Get
      End Property

      Public Overloads Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
        ' Advancing and resetting are passed straight to the inner enumerator; only Current adds
        ' wrapping.
        Return ObjectEnumerator.MoveNext
      End Function

      Public Sub Reset() Implements System.Collections.IEnumerator.Reset
        ObjectEnumerator.Reset()
      End Sub
    End Class
  End Class

  ' TypeConverter to handle null values for ValueType properties
  Public Class WMIValueTypeConverter
    Inherits TypeConverter

    Private baseConverter As TypeConverter

    Public Sub New(ByVal baseType As Type)
      MyBase.New()
      ' The component model builds this converter with the property's own type, such as Boolean or
      ' DateTime, because the attribute names a type whose constructor takes a Type; the standard
      ' converter for that type does all the work.
      Me.baseConverter = TypeDescriptor.GetConverter(baseType)
    End Sub

    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
      ' Like the other overrides up to ConvertTo, forwards unchanged to the base type's converter.
      Return baseConverter.CanConvertFrom(context, srcType)
    End Function

    Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
      Return (baseConverter.CanConvertTo(context, destinationType))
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

    Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
      Return baseConverter.GetProperties(context, value, attributeVar)
    End Function

    Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
      Return baseConverter.GetPropertiesSupported(context)
    End Function

    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
      Return baseConverter.GetStandardValues(context)
    End Function

    Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
      Return baseConverter.GetStandardValuesExclusive(context)
    End Function

    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
      Return baseConverter.GetStandardValuesSupported(context)
    End Function

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
      ' The one added behaviour: when the property's ShouldSerializeX reports False, meaning the
      ' WMI value is null, the value is shown as empty text instead of the False, 0 or MinValue
      ' that the getter returns.
      If (Not (context) Is Nothing) AndAlso Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
        Return String.Empty
      End If

      Return baseConverter.ConvertTo(context, culture, value, destinationType)
    End Function
  End Class

  ''' <summary>
  ''' ExpandableObjectConverter lets a property grid expand this object as a nested group under
  ''' SystemProperties.
  ''' </summary>
  <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
  Public Class ManagementSystemProperties
    ''' <summary>
    ''' Refers to the same object as the owning NTDomain's curObj; it is set once in the
    ''' constructor.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementBaseObject
    <Browsable(True)> _
    Public ReadOnly Property GENUS() As Integer
      Get
        ' Each property reads a WMI system property, whose name starts with a double underscore,
        ' straight from that object and casts it without null handling.
        Return CType(PrivateLateBoundObject("__GENUS"), Integer)
      End Get
    End Property
    <Browsable(True)> _
    Public ReadOnly Property [CLASS]() As String
      Get
        Return CType(PrivateLateBoundObject("__CLASS"), String)
      End Get
    End Property
    <Browsable(True)> _
    Public ReadOnly Property SUPERCLASS() As String
      Get
        Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
      End Get
    End Property
    <Browsable(True)> _
    Public ReadOnly Property DYNASTY() As String
      Get
        Return CType(PrivateLateBoundObject("__DYNASTY"), String)
      End Get
    End Property
    <Browsable(True)> _
    Public ReadOnly Property RELPATH() As String
      Get
        Return CType(PrivateLateBoundObject("__RELPATH"), String)
      End Get
    End Property
    <Browsable(True)> _
    Public ReadOnly Property PROPERTY_COUNT() As Integer
      Get
        Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
      End Get
    End Property
    <Browsable(True)> _
    Public ReadOnly Property DERIVATION() As String()
      Get
        ' The same ancestor list that CheckIfProperClass scans to accept subclasses.
        Return CType(PrivateLateBoundObject("__DERIVATION"), String())
      End Get
    End Property
    <Browsable(True)> _
    Public ReadOnly Property SERVER() As String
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
    Public ReadOnly Property PATH() As String
      Get
        Return CType(PrivateLateBoundObject("__PATH"), String)
      End Get
    End Property
    Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
      MyBase.New()
      PrivateLateBoundObject = ManagedObject
    End Sub
  End Class

  ' Enumerated values for the respective management property
  Public Enum DomainControllerAddressTypeValues
    ' Null is the 0 value
    INVALID_ENUM_VALUE = 0

    ''' <summary>
    ''' Values 1 and 2 match the numbers WMI stores; DomainControllerAddressType casts the stored
    ''' number directly into this enum.
    ''' </summary>
    DS_INET_ADDRESS = 1

    DS_NETBIOS_ADDRESS = 2

  End Enum
End Class
