Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

''' <summary>
''' This is a typed wrapper over one Win32_DriverVXD instance in root\CimV2. It is either bound to
''' the service through a ManagementObject or wraps an embedded ManagementBaseObject. Every class
''' property is read-only and is read from curObj on each access.
''' </summary>
Public Class DriverVXD
    Inherits System.ComponentModel.Component

    '''<summary>The system properties of the WMI object.</summary>
	Private PrivateSystemProperties As ManagementSystemProperties
    
    '''<summary>Represents a WMI instance of a WMI class.</summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    '''<summary>Flag to indicate if the instance is committed automatically.</summary>
    Private AutoCommitProp As Boolean
    
    '''<summary>The real WMI object to either to the nested or top level object depending on type of object.</summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    '''<summary>The current WMI object, to either the nested or top level object depending on type of object.</summary>
    Private curObj As System.Management.ManagementBaseObject
    
    '''<summary>Flag to indicate that the current instance is an embedded object.</summary>
    Private isEmbedded As Boolean
    
    '''<summary>The name of the WMI class that represents the most derived class in the class derivation hierarchy.</summary>
    Private Shared CreatedClassName As String = "Win32_DriverVXD"
    
    '''<summary>The namespace in which the WMI object resides.</summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    '''<summary>Static variable to hold the scope in which the instances reside.</summary>
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    '''<summary>Standard default constructor for subclasses specifically created
    '''   for these WMI help classes.</summary>
    Sub New()
        ' All-Nothing arguments create a wrapper with no path and no class check.
        Me.New(Nothing, Nothing, Nothing)
    End Sub
    
    '''<summary>Creates a path string using wmi object keys.</summary>
    '''<returns>Returns the constructed path.</returns>
    Private Shared Function ConstructPath(keyName As String, keySoftwareElementID As String, keySoftwareElementState As UShort, keyTargetOperatingSystem As UShort, keyVersion As String) As String
        Dim strPath As String
        strPath = "root\CimV2:Win32_DriverVXD"
        ' Builds the key path from all five keys; string keys are quoted, with backslashes and
        ' quotes escaped, and numeric keys are not.
        ' Example:
        ' root\CimV2:Win32_DriverVXD.Name="a",SoftwareElementID="b",SoftwareElementState=3,TargetOperatingSystem=18,Version="c".
        strPath = (strPath + (".Name=" + ("""" + (keyName.Replace("\", "\\").Replace("""", "\""") + """"))))
        strPath = (strPath + (",SoftwareElementID=" + ("""" + (keySoftwareElementID.Replace("\", "\\").Replace("""", "\""") + """"))))
        strPath = (strPath + (",SoftwareElementState=" + keySoftwareElementState.ToString))
        strPath = (strPath + (",TargetOperatingSystem=" + keyTargetOperatingSystem.ToString))
        strPath = (strPath + (",Version=" + ("""" + (keyVersion.Replace("\", "\\").Replace("""", "\""") + """"))))
        Return strPath
    End Function
    
    '''<summary>Standard constructor for subclasses specifically created
    '''   for these WMI help classes.  This constructor creates a new WMI object
    '''   using the wmi keys.</summary>
    Sub New(keyName As String, keySoftwareElementID As String, keySoftwareElementState As UShort, keyTargetOperatingSystem As UShort, keyVersion As String)
        Me.New(Nothing, New ManagementPath(ConstructPath(keyName, keySoftwareElementID, keySoftwareElementState, keyTargetOperatingSystem, keyVersion)), Nothing)
    End Sub
    
    '''<summary>Standard constructor for subclasses specifically created
    '''   for these WMI help classes.  This constructor creates a new WMI object
    '''   using the given namespace and wmi keys.</summary>
    Sub New(mgmtScope As ManagementScope, keyName As String, keySoftwareElementID As String, keySoftwareElementState As UShort, keyTargetOperatingSystem As UShort, keyVersion As String)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyName, keySoftwareElementID, keySoftwareElementState, keyTargetOperatingSystem, keyVersion)), Nothing)
    End Sub
    
    '''<summary>Standard constructor for subclasses specifically created
    '''   for these WMI help classes.  This constructor creates a new WMI object
    '''   using the given path and options object.</summary>
    Sub New(path As ManagementPath, getOptions As ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub
    
    '''<summary>Standard constructor for subclasses specifically created
    '''   for these WMI help classes.  This constructor creates a new WMI object
    '''   using the given namespace and path.</summary>
    Sub New(mgmtScope As ManagementScope, path As ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub
    
    '''<summary>Standard constructor for subclasses specifically created
    '''   for these WMI help classes.  This constructor creates a new WMI object
    '''   using the given path.  In order for this constructor to work, the
    '''   Scope for the object must be either set, or the path's scope
    '''   must contain a value, and the Scope property must be set.</summary>
    Sub New(path As ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub
    
    '''<summary>Standard constructor for subclasses specifically created
    '''   for these WMI help classes.  This constructor creates a new WMI object
    '''   using the given namespace, path, and options object.</summary>
    Sub New(mgmtScope As ManagementScope, path As ManagementPath, getOptions As ObjectGetOptions)
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        ' A null path skips the class check. The wrapper is then bound to no instance until a Path
        ' is set.
        If (Not (path) Is Nothing) Then
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If
        ' The scope is passed on as given. No constructor consults StaticScope; only GetInstances
        ' and CreateInstance do.
        Me.PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    '''<summary>Standard constructor for subclasses specifically created
    '''   for these WMI help classes.  This constructor creates a new WMI object
    '''   using the given ManagementObject.  Can be used to wrap an existing
    '''   ManagementObject for this object.  Note that the ManagementObject must
    '''   be of an appropriate class.</summary>
    Sub New(theObject As ManagementObject)
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        If (CheckIfProperClass(theObject) = True) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '''<summary>Standard constructor for subclasses specifically created
    '''   for these WMI help classes.  This constructor creates a new WMI object
    '''   using the given ManagementObject.  Can be used to wrap an embedded
    '''   ManagementObject for this object.  Note that the ManagementObject must
    '''   be of an appropriate class.</summary>
    Sub New(theObject As ManagementBaseObject)
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        If (CheckIfProperClass(theObject) = True) Then
            ' For an embedded object, PrivateLateBoundObject stays unset. As a result, Scope and
            ' Path return Nothing, their setters do nothing, and CommitObject writes nothing.
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = true
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '''<summary>Property returns the namespace of the WMI object.</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Browsable(true)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Always "root\CimV2", even when the object was reached through another scope.
            Return "root\CimV2"
        End Get
    End Property
    
    ''' <summary>
    ''' This is the WMI class name of the wrapped object, falling back to Win32_DriverVXD.
    ''' </summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String
            strRet = CreatedClassName
            ' The actual __CLASS of the wrapped object wins, so an instance of a derived class
            ' reports that class name. The fixed name is used when no object, no class path or no
            ' class name is available.
            If ((Not (Me.curObj) Is Nothing)  _
                        AndAlso (Not (Me.curObj.ClassPath) Is Nothing)) Then
                strRet = CStr(Me.curObj("__CLASS"))
                If ((strRet Is Nothing)  _
                            OrElse (strRet = String.Empty)) Then
                    strRet = CreatedClassName
                End If
            End If
            Return strRet
        End Get
    End Property
	
	'''<summary>Property pointing to an embedded object to get System properties of the WMI object.</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    '''<summary>Property returning the real underlying lateboundObject.</summary>
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Returns the embedded object for an embedded instance, and the ManagementObject
            ' otherwise.
            Return Me.curObj
        End Get
    End Property
    
    '''<summary> Property to show, hide, or set the scope of this WMI object.</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            ' An embedded object has no scope of its own, so Nothing is returned.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    '''<summary>Property that allows the user to commit the object automatically when setting a property value.</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Browsable(false)> _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    '''<summary>Property returns the path of the WMI object.</summary>
    <Browsable(true)> _
    Public Property Path() As ManagementPath
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' The new path is validated before it replaces the current one. A path to a
                ' different class throws and leaves the object unchanged.
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    '''<summary> Static property to hold the namespace of the WMI class. 
    '''    If this property is not set, the namespace for the object is used; otherwise,
    '''    this value is used. </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Browsable(true)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' This value is shared by every instance and thread in the process. Setting it changes
            ' the default scope for all later GetInstances and CreateInstance calls that pass no
            ' scope.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    '''<summary>Property for the wmi class member</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The internal identifier for this compilation of this software element.")> _
    Public ReadOnly Property BuildNumber() As String
        Get
            Return CStr(Me.curObj("BuildNumber"))
        End Get
    End Property
    
    '''<summary>Property for the wmi class member</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Caption property is a short textual description (one-line string) of the object.")> _
    Public ReadOnly Property Caption() As String
        Get
            Return CStr(Me.curObj("Caption"))
        End Get
    End Property
    
    '''<summary>Property for the wmi class member</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The code set used by this software element. ")> _
    Public ReadOnly Property CodeSet() As String
        Get
            Return CStr(Me.curObj("CodeSet"))
        End Get
    End Property
    
    '''<summary>Property for the wmi class member
    '''string</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Control property indicates the offset address to the driver's control proc"& _ 
        "edures. The virtual machine manager calls this procedure to send control messages"& _ 
        " to the virtual device system. The system control messages direct the virtual de"& _ 
        "vice to carry out actions. An example of an action is initializing itself; anot"& _ 
        "her is notifying the virtual device of changes to virtual machines (such as a vi"& _ 
        "rtual machine is being created).")> _
    Public ReadOnly Property Control() As String
        Get
            Return CStr(Me.curObj("Control"))
        End Get
    End Property
    
    '''<summary>Property for the wmi class member</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Description property provides a textual description of the object. ")> _
    Public ReadOnly Property Description() As String
        Get
            Return CStr(Me.curObj("Description"))
        End Get
    End Property
    
    '''<summary>Property for the wmi class member
    '''string</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The DeviceDescriptorBlock property indicates the offset address to the device"& _ 
        " descriptor block (DDB) structure. The DDB contains information that the operatin"& _ 
        "g system uses to execute the procedures of the driver, including its location in"& _ 
        " the interrupt list, and other data to run and communicate with this VXD.")> _
    Public ReadOnly Property DeviceDescriptorBlock() As String
        Get
            Return CStr(Me.curObj("DeviceDescriptorBlock"))
        End Get
    End Property
    
    '''<summary>Property for the wmi class member</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description(" The value of this property is the manufacturer's identifier for this softwar"& _ 
        "e element. Often this will be a stock keeping unit (SKU) or a part number.")> _
    Public ReadOnly Property IdentificationCode() As String
        Get
            Return CStr(Me.curObj("IdentificationCode"))
        End Get
    End Property
    
    '''<summary>Property accessor indicating if the value of the property is null.</summary>
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (Me.curObj("InstallDate") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>Property for the wmi class member</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The InstallDate property is datetime value indicating when the object was ins"& _ 
        "talled. A lack of a value does not indicate that the object is not installed."), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property InstallDate() As DateTime
        Get
            ' A null install date reads as DateTime.MinValue, and IsInstallDateNull tells the two
            ' apart. A non-null value must be a 25-character DMTF string, or ToDateTime throws.
            If (Not (Me.curObj("InstallDate")) Is Nothing) Then
                Return ToDateTime(CStr(Me.curObj("InstallDate")))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    '''<summary>Property for the wmi class member</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The value of this property identifies the language edition of this software el"& _ 
        "ement. The language codes defined in ISO 639 should be used. Where the software "& _ 
        "element represents multi-lingual or international version of a product, the stri"& _ 
        "ng multilingual should be used.")> _
    Public ReadOnly Property LanguageEdition() As String
        Get
            Return CStr(Me.curObj("LanguageEdition"))
        End Get
    End Property
    
    '''<summary>Property for the wmi class member</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("Manufacturer of this software element")> _
    Public ReadOnly Property Manufacturer() As String
        Get
            Return CStr(Me.curObj("Manufacturer"))
        End Get
    End Property
    
    '''<summary>Property for the wmi class member</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The name used to identify this software element")> _
    Public ReadOnly Property Name() As String
        Get
            Return CStr(Me.curObj("Name"))
        End Get
    End Property
    
    '''<summary>Property for the wmi class member</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description(" The OtherTargetOS property records the manufacturer and  operating system ty"& _ 
        "pe for a software element when  the TargetOperatingSystem property has a value "& _ 
        "of  1 (""Other"").  Therefore, when the TargetOperatingSystem property has a valu"& _ 
        "e of ""Other"", the OtherTargetOS  property must have a non-null value.  For all "& _ 
        "other values  of TargetOperatingSystem, the OtherTargetOS property is to be NULL"& _ 
        ". ")> _
    Public ReadOnly Property OtherTargetOS() As String
        Get
            Return CStr(Me.curObj("OtherTargetOS"))
        End Get
    End Property
    
    '''<summary>Property for the wmi class member
    '''string</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The PM_API indicates the offset address to the protected mode application pro"& _ 
        "gramming interface for this VXD.  These functions can give applications direct a"& _ 
        "ccess to the features of the VXD.")> _
    Public ReadOnly Property PM_API() As String
        Get
            Return CStr(Me.curObj("PM_API"))
        End Get
    End Property
    
    '''<summary>Property for the wmi class member</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The assigned serial number of this software element.")> _
    Public ReadOnly Property SerialNumber() As String
        Get
            Return CStr(Me.curObj("SerialNumber"))
        End Get
    End Property
    
    '''<summary>Property accessor indicating if the value of the property is null.</summary>
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsServiceTableSizeNull() As Boolean
        Get
            If (Me.curObj("ServiceTableSize") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>Property for the wmi class member</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The ServiceTableSize property indicates the number of installed services and "& _ 
        "device driver services provided by the operating system."&Global.Microsoft.VisualBasic.ChrW(10)&"Exampl"& _ 
        "e: 1024"), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property ServiceTableSize() As UInteger
        Get
            ' A null value reads as 0, which cannot be told apart from a stored 0. Check
            ' IsServiceTableSizeNull first.
            If (Me.curObj("ServiceTableSize") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(Me.curObj("ServiceTableSize"),UInteger)
            End If
        End Get
    End Property
    
    '''<summary>Property for the wmi class member</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description(" This is an identifier for this software element and is designed to be  used i"& _ 
        "n conjunction with other keys to create a unique representation  of this CIM_Sof"& _ 
        "twareElement")> _
    Public ReadOnly Property SoftwareElementID() As String
        Get
            Return CStr(Me.curObj("SoftwareElementID"))
        End Get
    End Property
    
    '''<summary>Property accessor indicating if the value of the property is null.</summary>
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSoftwareElementStateNull() As Boolean
        Get
            If (Me.curObj("SoftwareElementState") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>Property for the wmi class member</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description(" The SoftwareElementState is defined in this model to  identify various state"& _ 
        "s of a software elements life cycle.   - A software element in the deployable st"& _ 
        "ate describes     the details necessary to successful distribute it and     the "& _ 
        "details (conditions and actions) required to create     a software element in th"& _ 
        "e installable state (i.e., the next state).  - A software element in the install"& _ 
        "able state describes     the details necessary to successfully install it and th"& _ 
        "e    details (conditions and actions required to create a     software element i"& _ 
        "n the executable state (i.e., the next state).  - A software element in the exec"& _ 
        "utable state describes the     details necessary to successfully  start it and the"& _ 
        " details     (conditions and actions required to create a software element in    "& _ 
        " the running state (i.e., the next state).  - A software element in the running s"& _ 
        "tate describes the details     necessary to monitor and operate on a start element"& _ 
        "."), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property SoftwareElementState() As UShort
        Get
            ' A null value reads as 0, which cannot be told apart from a stored 0. Check
            ' IsSoftwareElementStateNull first.
            If (Me.curObj("SoftwareElementState") Is Nothing) Then
                Return System.Convert.ToUInt16(0)
            Else
                Return CType(Me.curObj("SoftwareElementState"),UShort)
            End If
        End Get
    End Property
    
    '''<summary>Property for the wmi class member
    '''string</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Status property is a string indicating the current status of the object."& _ 
        " Various operational and non-operational statuses can be defined. Operational st"& _ 
        "atuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an ele"& _ 
        "ment may be functioning properly but predicting a failure in the near future. An"& _ 
        " example is a SMART-enabled hard drive. Non-operational statuses can also be spe"& _ 
        "cified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Ser"& _ 
        "vice"", could apply during mirror-resilvering of a disk, reload of a user permiss"& _ 
        "ions list, or other administrative work. Not all such work is on-line, yet the m"& _ 
        "anaged element is neither ""OK"" nor in one of the other states.")> _
    Public ReadOnly Property Status() As String
        Get
            Return CStr(Me.curObj("Status"))
        End Get
    End Property
    
    '''<summary>Property accessor indicating if the value of the property is null.</summary>
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTargetOperatingSystemNull() As Boolean
        Get
            If (Me.curObj("TargetOperatingSystem") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>Property for the wmi class member</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The TargetOperatingSystem property allows the provider to specify the  operati"& _ 
        "ng system environment. The value of this property does not  ensure binary execut"& _ 
        "able.  Two other pieces of information are needed.   First, the version of the O"& _ 
        "S needs to be specified using the OS  version check. The second piece of informa"& _ 
        "tion is the architecture the  OS runs on. The combination of these constructs al"& _ 
        "lows the provider to  clearly identify the level of OS required for a particular"& _ 
        " software  element."), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property TargetOperatingSystem() As UShort
        Get
            ' A null value reads as 0, which cannot be told apart from a stored 0. Check
            ' IsTargetOperatingSystemNull first.
            If (Me.curObj("TargetOperatingSystem") Is Nothing) Then
                Return System.Convert.ToUInt16(0)
            Else
                Return CType(Me.curObj("TargetOperatingSystem"),UShort)
            End If
        End Get
    End Property
    
    '''<summary>Property for the wmi class member
    '''string</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The V86_API indicates the offset to the application programming interface for "& _ 
        "use under virtual 8086 mode. These functions can give applications direct access"& _ 
        " to the features of the VXD.")> _
    Public ReadOnly Property V86_API() As String
        Get
            Return CStr(Me.curObj("V86_API"))
        End Get
    End Property
    
    '''<summary>Property for the wmi class member
    '''string</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Version property indicates the version of the VXD driver."&Global.Microsoft.VisualBasic.ChrW(10)&"Examp"& _ 
        "le: 3,51")> _
    Public ReadOnly Property Version() As String
        Get
            Return CStr(Me.curObj("Version"))
        End Get
    End Property
    
    '''<summary>Method checks if the current instance matches the information given in the parameters</summary>
    '''<returns>true if the current instance matches the given information.</returns>
    '''<param name='mgmtScope'>The namespace to check.</param>
    '''<param name='path'>The path information to match.</param>
    '''<param name='OptionsParam'>The options object to check. </param>
    Private Function CheckIfProperClass(mgmtScope As ManagementScope, path As ManagementPath, OptionsParam As ObjectGetOptions) As Boolean
        ' Fast path: a path whose class name equals the expected class, ignoring case, is accepted
        ' without contacting the service. While a constructor runs, curObj is still unset, so
        ' ManagementClassName yields "Win32_DriverVXD" here.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Otherwise the object at the path is built and inspected. Reading its properties
            ' makes the ManagementObject fetch the instance, so this branch queries the service.
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    '''<summary>Checks if the give object belongs to this class.</summary>
    Private Function CheckIfProperClass(theObj As ManagementBaseObject) As Boolean
        Dim derivation As Array
        Dim idx As Integer = 0
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        End If
        derivation = CType(theObj("__DERIVATION"),Array)
        If (Not (derivation) Is Nothing) Then
            idx = 0
            ' __DERIVATION lists the ancestor classes, so an instance of a class derived from
            ' Win32_DriverVXD is also accepted. The comparison ignores case and uses the invariant
            ' culture.
            Do While (idx < derivation.Length)
                If (String.Compare(CStr(derivation.GetValue(idx)), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                    Return true
                End If
                idx = (idx + 1)
            Loop
        End If
        Return false
    End Function
    
    '''<summary> Converts a given datetime in DMTF format to a System.DateTime object.</summary>
    '''<param name='dmtfDate'>The datetime in DMTF format.</param>
    '''<returns>Returns a new System.DateTime object.</returns>
    Public Shared Function ToDateTime(dmtfDate As String) As DateTime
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
        Dim ticks As Long = 0
        Dim tempString As String = String.Empty
        Dim dmtf As String = dmtfDate
        Dim dateResult As DateTime = DateTime.MinValue
        Dim strOffset As String = String.Empty
        If (dmtf Is Nothing) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (dmtf.Length = 0) Then
            Throw New ArgumentOutOfRangeException
        End If
        ' A DMTF datetime is always 25 characters: yyyymmddHHMMSS (14), ".", six microsecond
        ' digits, a sign and three offset-minute digits. Null and empty input are rejected the
        ' same way, with ArgumentOutOfRangeException.
        If (dmtf.Length <> 25) Then
            Throw New ArgumentOutOfRangeException
        End If
        Try 
            ' A field filled with "*" is a wildcard and keeps the DateTime.MinValue component set
            ' above: year 1, month 1, day 1, 00:00:00.
            tempString = dmtf.Substring(0, 4)
            If (("****" <> tempString) = true) Then
                year = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(4, 2)
            If (("**" <> tempString) = true) Then
                month = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(6, 2)
            If (("**" <> tempString) = true) Then
                day = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(8, 2)
            If (("**" <> tempString) = true) Then
                hour = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(10, 2)
            If (("**" <> tempString) = true) Then
                minute = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(12, 2)
            If (("**" <> tempString) = true) Then
                second = Int32.Parse(tempString)
            End If
            ' Position 14 holds the decimal point and is skipped without being checked.
            tempString = dmtf.Substring(15, 6)
            If (("******" <> tempString) = true) Then
                ' One microsecond is ten 100-nanosecond ticks. So "500000" becomes 5,000,000
                ' ticks, which is half a second.
                ticks = (Int64.Parse(tempString) * 10)
            End If
            ' Int32.Parse accepts a leading sign, so a two-character field such as "-1" parses.
            ' This check turns such values into the same exception as a parse failure.
            If ((((((((year < 0)  _
                        OrElse (month < 0))  _
                        OrElse (day < 0))  _
                        OrElse (hour < 0))  _
                        OrElse (minute < 0))  _
                        OrElse (minute < 0))  _
                        OrElse (second < 0))  _
                        OrElse (ticks < 0)) Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch e As Exception
            e = e
            Throw New ArgumentOutOfRangeException
        End Try
        ' This construction sits outside the Try, so a month of 13 or a day past the end of its
        ' month throws ArgumentOutOfRangeException straight from the DateTime constructor.
        ' Milliseconds are zero here because the whole fraction is added as ticks on the next
        ' line.
        dateResult = New DateTime(year, month, day, hour, minute, second, 0)
        dateResult = dateResult.AddTicks(ticks)
        ' The local offset is looked up for the parsed date itself, before the shift. The daylight
        ' saving rule in force on that date is therefore the one applied.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dateResult)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' 600,000,000 ticks make one minute (10,000,000 ticks per second times 60). The "/"
        ' operator divides as Double, and CType rounds the result to the nearest whole minute.
        Dim OffsetMins As Long = CType((tickOffset.Ticks / TimeSpan.TicksPerMinute),Long)
        tempString = dmtf.Substring(22, 3)
        ' The offset is parsed from four characters so that the sign at position 21 is included.
        ' For example, "-300" parses to -300 minutes. A character there that is neither "+" nor
        ' "-" makes the parse fail.
        strOffset = dmtf.Substring(21, 4)
        ' Only the three offset digits are tested for the wildcard. When they are "***", the value
        ' is taken as already local and no shift is applied.
        If (("***" <> tempString) = true) Then
            Try 
                UTCOffset = Int32.Parse(strOffset)
            Catch e As Exception
                e = e
                Throw New ArgumentOutOfRangeException
            End Try
            ' This shifts the time from the string's offset to the local offset. Example:
            ' "...120000.000000+060" read where the local offset is -300 gives 12:00 plus (-300 -
            ' 60) minutes, which is 06:00.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            dateResult = dateResult.AddMinutes(OffsetToBeAdjusted)
        End If
        Return dateResult
    End Function
    
    '''<summary>Converts a given System.DateTime object to a DMTF datetime string.</summary>
    '''<param name='date'>The System.DateTime object to be converted.</param>
    '''<returns>The converted DMTF datetime string.</returns>
    Public Shared Function ToDmtfDateTime([date] As DateTime) As String
        Dim tempString As String = ""
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CType((tickOffset.Ticks / TimeSpan.TicksPerMinute),Long)
        Dim strTimezone As String = String.Empty
        ' The offset field holds only three digits, so an offset beyond ±999 minutes cannot be
        ' written. In that case the time is converted to UTC and stamped "+000" instead.
        If (((OffsetMins > 999)  _
                    OrElse (OffsetMins < -999)) = true) Then
            [date] = [date].ToUniversalTime
            strTimezone = "+000"
        Else
            ' For a non-negative offset, the Double quotient prints as a whole number. For
            ' example, 60 minutes gives "60", which is padded to "060".
            If (tickOffset.Ticks >= 0) Then
                strTimezone = ("+"  _
                            + (tickOffset.Ticks / TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c))
            Else
                ' The minus sign is removed before padding and written back in front, because
                ' PadLeft would otherwise place the zeros ahead of the sign. Example: -60 becomes
                ' "60", then "060", then "-060".
                Dim strOffset As String = OffsetMins.ToString
                strTimezone = ("-"  _
                            + strOffset.Substring(1, (strOffset.Length - 1)).PadLeft(3, "0"c))
            End If
        End If
        ' Each field is zero-padded to its fixed width, so field positions match those ToDateTime
        ' reads. For example, year 1 becomes "0001".
        tempString = [date].Year.ToString.PadLeft(4, "0"c)
        tempString = (tempString + [date].Month.ToString.PadLeft(2, "0"c))
        tempString = (tempString + [date].Day.ToString.PadLeft(2, "0"c))
        tempString = (tempString + [date].Hour.ToString.PadLeft(2, "0"c))
        tempString = (tempString + [date].Minute.ToString.PadLeft(2, "0"c))
        tempString = (tempString + [date].Second.ToString.PadLeft(2, "0"c))
        tempString = (tempString + ".")
        Dim dateWithNoTicks As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Multiplying by 1000 and dividing by 10,000 is dividing by 10, which turns the sub-second
        ' ticks into microseconds. For example, 5,000,000 ticks (half a second) gives 500000.
        Dim microsec As Long = ((([date].Ticks - dateWithNoTicks.Ticks)  _
                    * 1000)  _
                    \ TimeSpan.TicksPerMillisecond)
        Dim strMicrosec As String = microsec.ToString
        ' This keeps the microsecond field to six characters so the result stays 25 characters
        ' long.
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        ' The string is written in local time with the local offset. ToDateTime on the same
        ' machine therefore computes a zero shift and returns the same clock time.
        tempString = (tempString + (strMicrosec.PadLeft(6, "0"c) + strTimezone))
        Return tempString
    End Function
    
    '''<summary>Property indicating if the value of the property is NULL.</summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        ' The component model finds this method by its name for the InstallDate property.
        ' WMIValueTypeConverter reaches it through ShouldSerializeValue so that a null value is
        ' shown as an empty string.
        If (Me.IsInstallDateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    '''<summary>Property indicating if the value of the property is NULL.</summary>
    Private Function ShouldSerializeServiceTableSize() As Boolean
        ' This is found by name for ServiceTableSize and hides the 0 fallback when the value is
        ' null.
        If (Me.IsServiceTableSizeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    '''<summary>Property indicating if the value of the property is NULL.</summary>
    Private Function ShouldSerializeSoftwareElementState() As Boolean
        ' This is found by name for SoftwareElementState and hides the 0 fallback when the value
        ' is null.
        If (Me.IsSoftwareElementStateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    '''<summary>Property indicating if the value of the property is NULL.</summary>
    Private Function ShouldSerializeTargetOperatingSystem() As Boolean
        ' This is found by name for TargetOperatingSystem and hides the 0 fallback when the value
        ' is null.
        If (Me.IsTargetOperatingSystemNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    '''<summary>Invokes the Put() method of the underlying ManagementObject</summary>
    <Browsable(true)> _
    Public Sub CommitObject()
        ' Put writes the whole object to the service. The AutoCommit flag is not consulted here.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    '''<summary>Method for returning all instances in the WMI system.</summary>
    Public Shared Function GetInstances() As DriverVXDCollection
        ' Nothing must be cast so the call picks the (scope, options) overload. An untyped Nothing
        ' would match several overloads.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    '''<summary>Method for returning instances in the WMI system using the given condition.</summary>
    Public Shared Function GetInstances(condition As String) As DriverVXDCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    '''<summary>Method for returning instances in the WMI system using the given selected properties.</summary>
    Public Shared Function GetInstances(selectedProperties() As String) As DriverVXDCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    '''<summary>Method for returning instances in the WMI system using the given condition and selected properties.</summary>
    Public Shared Function GetInstances(condition As String, selectedProperties() As String) As DriverVXDCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    '''<summary>Method for returning all instances in the WMI system using the given scope.</summary>
    Public Shared Function GetInstances(mgmtScope As ManagementScope, enumOptions As EnumerationOptions) As DriverVXDCollection
        ' With no scope given, StaticScope is used if set. Otherwise a new scope for root\CimV2 on
        ' the local machine is used.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath()
        pathObj.ClassName = "Win32_DriverVXD"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions()
            ' EnsureLocatable makes the returned objects carry their paths, so they can later be
            ' written back or deleted.
            enumOptions.EnsureLocatable = true
        End If
        Return New DriverVXDCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    '''<summary>Method for returning instances in the WMI system using the given scope and conditions.</summary>
    Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String) As DriverVXDCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    '''<summary>Method for returning instances in the WMI system using the given scope and selected properties.</summary>
    Public Shared Function GetInstances(mgmtScope As ManagementScope, selectedProperties() As String) As DriverVXDCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    '''<summary>Method for returning instances in the WMI system using the given scope, conditions, and selected properties.</summary>
    Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String, selectedProperties() As String) As DriverVXDCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' condition is the body of the WHERE clause, without the keyword. Nothing for condition
        ' selects every instance, and Nothing for selectedProperties selects all properties.
        Dim objectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_DriverVXD", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions()
        ' As in the other overload, this lets the returned objects be located again by path.
        enumOptions.EnsureLocatable = true
        objectSearcher.Options = enumOptions
        Return New DriverVXDCollection(objectSearcher.Get)
    End Function
    
    '''<summary>Method for creating a new instance of the Win32_DriverVXD WMI class.</summary>
    <Browsable(true)> _
    Public Shared Function CreateInstance() As DriverVXD
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The new instance exists only locally until CommitObject writes it with Put.
        Return New DriverVXD(tmpMgmtClass.CreateInstance)
    End Function
    
    '''<summary>Deletes the WMI object.</summary>
    <Browsable(true)> _
    Public Sub Delete()
        ' This removes the instance at the service immediately, with no CommitObject needed.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    '''<summary>Typed collection of the instances of the WMI class.</summary>
    Public Class DriverVXDCollection
        Implements ICollection
        
        '''<summary> Represents a collection of WMI objects.</summary>
        Private ObjectCollection As ManagementObjectCollection
        
        '''<summary>Constructor to initialize the class with the input collection.</summary>
        Public Sub New(objCollection As ManagementObjectCollection)
            Me.ObjectCollection = objCollection
        End Sub
        
        '''<summary> Property for returning the number of members in the collection.</summary>
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        '''<summary> Property indicating if this collection is synchronized.</summary>
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        '''<summary> Property for returning the synchronization root.</summary>
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property
        
        '''<summary> Method for copying the members of this collection into the input array if given index. </summary>
        Public Sub CopyTo(array As Array, index As Integer) Implements System.Collections.ICollection.CopyTo
            Me.ObjectCollection.CopyTo(array, index)
            Dim element As ManagementObject
            Dim i As Integer = index
            ' The base copy places raw ManagementObject items in the array. The loop replaces them
            ' in place with typed wrappers.
            Do While (i < (index + Me.Count))
                element = CType(array.GetValue(i),ManagementObject)
                array.SetValue(New DriverVXD(element), i)
                i = (i + 1)
            Loop
        End Sub
        
        '''<summary>Method returning the enumerator of the collection.</summary>
        Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New DriverVXDEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        '''<summary> Custom enumerator class. Used to return the typed object back from the enumerator.</summary>
        Public Class DriverVXDEnumerator
            Implements IEnumerator
            
            '''<summary>The collection class internally uses a ManagementObjectCollection object and uses its enumerator.</summary>
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            '''<summary>Constructor.</summary>
            Public Sub New(objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                Me.ObjectEnumerator = objEnum
            End Sub
            
            '''<summary>Property returning the current object in the collection.</summary>
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Each read of Current wraps the underlying object in a new DriverVXD and
                    ' reruns the class check. Two reads therefore return different wrapper objects
                    ' over the same instance.
                    Return New DriverVXD(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            '''<summary>Method to move to the next object in the collection.</summary>
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            '''<summary>Method to reset the collection.</summary>
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '''<summary>Define a custom type converter class because default converter fails
    '''   when it tries to convert a WMI property of type value to sting.</summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        '''<summary>The actual value type converter to be used for all the conversions.</summary>
        Private baseConverter As TypeConverter
        
        '''<summary>Constructor taking the memeber type as the input parameter.</summary>
        Public Sub New(baseType As Type)
            ' The component model creates this converter through the TypeConverter attribute,
            ' passing the property's type. All other work is delegated to the converter that type
            ' normally uses.
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        '''<summary>Method to check if the value of the property can be converted into the given type.</summary>
        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, srcType As Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        '''<summary>Overriden method to check if the current property value can be converted to the given type.</summary>
        Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        '''<summary>Overriden method to convert from the given data type to the current data type. </summary>
        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        '''<summary>Overriden method to create an instance of the member type with the help of the property value.</summary>
        Public Overrides Function CreateInstance(context As ITypeDescriptorContext, dictionary As IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        '''<summary>Overriden method returning if the property value needs independent conversion.</summary>
        Public Overrides Function GetCreateInstanceSupported(context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        '''<summary>Overriden method returning the properties of the property.</summary>
        Public Overrides Function GetProperties(context As ITypeDescriptorContext, value As Object, attributeVar() As Attribute) As PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        '''<summary>Overriden method returning if the property can have sub-properties.</summary>
        Public Overrides Function GetPropertiesSupported(context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        '''<summary>Overriden method returning a collection of standard values from the default context for the data type this type converter is designed for.</summary>
        Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        '''<summary>Overriden method returning if the collection of standard values is an exclusive list.</summary>
        Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        '''<summary>Overriden method returning if this object supports a standard set of values that can be picked for this type.</summary>
        Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        '''<summary>Overriden method to convert the property value to the given type;
        '''    returns an empty string when the property value is not to be serialized.</summary>
        Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As System.Type) As Object
            ' When the property value is null, its ShouldSerialize method returns False. The grid
            ' then shows an empty string instead of the 0 or MinValue fallback.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    '''<summary>Represents the system properties of the WMI object.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        
        '''<summary>Private property to hold the real object of the WMI class</summary>
        Private PrivateLateBoundObject As ManagementBaseObject
        
        '''<summary>Constructor taking in the real object as the parameter.</summary>
        Public Sub New(ManagedObject As ManagementBaseObject)
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        ''' <summary>
        ''' Each system property is read from the wrapped object on every call; nothing is cached.
        ''' </summary>
        <Browsable(true)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' __GENUS is 1 for a class and 2 for an instance.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The ancestor class names, nearest parent first; CheckIfProperClass searches the
                ' same list.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        '''<summary>Property returning the Namespace of the WMI object.</summary>
        <Browsable(true)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
