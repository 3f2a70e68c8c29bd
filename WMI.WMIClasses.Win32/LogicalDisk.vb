' Wraps one Win32_LogicalDisk object from the WMI root\CimV2 namespace as a component with typed
' properties, instance methods and shared query helpers. Every constructor leaves curObj pointing
' at one of two things: a live ManagementObject bound to a scope and path, or an embedded
' ManagementBaseObject. Every property getter reads through curObj and turns a null WMI value into
' 0, False or DateTime.MinValue. The two writable properties store into curObj and call Put at
' once while AutoCommit is on; otherwise changes wait for CommitObject. Shared GetInstances
' overloads pick a scope (the argument, then StaticScope, then a new default scope) and hand the
' results to LogicalDiskCollection, which wraps each object only when it is read. ToDateTime and
' ToDmtfDateTime convert between DMTF datetime strings and DateTime for InstallDate and
' SetPowerState.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Collections
Imports System.Management
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.Reflection
Imports System.Globalization


''' <summary>
''' The LogicalDisk class represents a local or remote disk or network drive accessible from the operating system (Win32_LogicalDisk).
''' </summary>
Public Class LogicalDisk
    Inherits System.ComponentModel.Component
    '''<Summary>Initializes a new instance of the LogicalDisk class</Summary>
    Public Sub New()
        ' A null path skips the class check, and the ManagementObject is created with no path, so
        ' this wrapper refers to no particular disk until Path is assigned.
        Me.New(Nothing, Nothing, Nothing)
    End Sub

    '''<Summary>Initializes a new instance of the LogicalDisk class</Summary>
    Public Sub New(ByVal keyDeviceID As String)
        ' ConstructPath turns the DeviceID key into a full object path. No scope is passed, so the
        ' object is bound without an explicit connection.
        Me.New(Nothing, New ManagementPath(LogicalDisk.ConstructPath(keyDeviceID)), Nothing)
    End Sub

    '''<Summary>Initializes a new instance of the LogicalDisk class</Summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyDeviceID As String)
        ' Builds the path the same way as the key-only overload but binds it to the given scope,
        ' so the disk can be read through another connection, for example a remote machine.
        Me.New(mgmtScope, New ManagementPath(LogicalDisk.ConstructPath(keyDeviceID)), Nothing)
    End Sub

    '''<Summary>Initializes a new instance of the LogicalDisk class</Summary>
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        ' This overload and the two below forward to the three-argument constructor and fill
        ' whatever they omit with Nothing.
        Me.New(Nothing, path, getOptions)
    End Sub

    '''<Summary>Initializes a new instance of the LogicalDisk class</Summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub

    '''<Summary>Initializes a new instance of the LogicalDisk class</Summary>
    Public Sub New(ByVal path As ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub

    '''<Summary>Initializes a new instance of the LogicalDisk class</Summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        ' Every constructor ends up here or repeats this line, so auto-commit is on by default and
        ' each write to a settable property is sent to WMI straight away.
        AutoCommitProp = True
        isEmbedded = False
        ' With a null path there is nothing to compare, so the check is skipped. Any other path
        ' must name Win32_LogicalDisk or a class derived from it.
        If (path IsNot Nothing) Then
            ' The check runs while curObj is still Nothing, so ManagementClassName falls back to
            ' CreatedClassName and the path is compared with Win32_LogicalDisk. If the path's
            ' class name differs or is empty, CheckIfProperClass loads a second object from WMI to
            ' inspect its __CLASS and __DERIVATION.
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        ' In live mode curObj and PrivateLateBoundObject are the same instance, so values written
        ' through curObj are exactly what Put later sends.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        ' The system-properties view holds the same object reference, so it stays valid when Path
        ' is later changed on that object.
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    '''<Summary>Initializes a new instance of the LogicalDisk class</Summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        AutoCommitProp = True
        isEmbedded = False
        ' The object is stored by reference, not re-fetched. A wrapper built this way shares the
        ' instance with the caller, and a write through either one is visible to both.
        If CheckIfProperClass(theObject) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            ' Rejected when neither __CLASS nor any ancestor in __DERIVATION equals the expected
            ' class name.
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    '''<Summary>Initializes a new instance of the LogicalDisk class</Summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        AutoCommitProp = True
        isEmbedded = False
        ' Overload resolution uses the argument's declared type. A value typed as
        ' ManagementBaseObject lands here, even if it is really a ManagementObject, and becomes an
        ' embedded wrapper. In that mode Scope and Path read as Nothing, Put is skipped and the
        ' method wrappers return 0 without calling WMI.
        If CheckIfProperClass(theObject) = True Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <Summary>Property returns the namespace the instance belongs to.</Summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Fixed text: it does not read the bound scope, so it still reports root\CimV2 when
            ' Scope points at another namespace.
            Return "root\CimV2"
        End Get
    End Property

    ''' <Summary>Property returns the class name for this instance</Summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from CreatedClassName and switches to the object's __CLASS only when curObj
            ' exists, has a class path and reports a non-empty name. For an instance of a derived
            ' class this returns the derived name, and that becomes the name CheckIfProperClass
            ' compares against.
            Dim strRet As String = CreatedClassName
            If Not curObj Is Nothing Then
                If Not curObj.ClassPath Is Nothing Then
                    strRet = CType(curObj("__CLASS"), String)
                    If (strRet Is Nothing) OrElse (strRet = String.Empty) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Returns the view built in the constructor. For an embedded wrapper it reads the embedded
    ''' object.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    ''' <summary>
    ''' Exposes curObj for WMI properties that have no typed accessor here. No setter of this class
    ''' commits such writes, so call CommitObject to save them on a live object.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes go straight to the live object. For an embedded wrapper the getter yields
    ''' Nothing and the setter silently does nothing.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            If isEmbedded = False Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As ManagementScope)
            If isEmbedded = False Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' With AutoCommit False, the QuotasDisabled and VolumeName setters and their Reset methods
    ''' change only curObj. Nothing reaches WMI until CommitObject calls Put.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    ''' <summary>
    ''' A new path is validated with the default scope and no get options, not with the current
    ''' Scope. The name it is compared with comes from ManagementClassName, which by now reads the
    ''' bound object's __CLASS. An embedded wrapper ignores the assignment.
    ''' </summary>
    <Browsable(True)> _
    Public Property Path() As ManagementPath
        Get
            If isEmbedded = False Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As ManagementPath)
            If isEmbedded = False Then
                If CheckIfProperClass(Nothing, value, Nothing) <> True Then
                    Throw New ArgumentException("Class name does not match.")
                Else
                    PrivateLateBoundObject.Path = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shared by all LogicalDisk instances. GetInstances and CreateInstance fall back to it when no
    ''' scope is passed, and ExcludeFromAutochk and ScheduleAutoChk always bind with it as it
    ''' stands.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set(ByVal value As ManagementScope)
            statMgmtScope = value
        End Set
    End Property

    ''' <summary>
    ''' Each value-typed getter below returns 0, False or DateTime.MinValue for a null WMI value.
    ''' This flag is how a missing Access is told apart from a reported Unknown (0).
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsAccessNull() As Boolean
        Get
            If curObj("Access") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Convert.ToInt32 accepts whatever integer width WMI returns. The enum cast keeps numbers
    ''' outside AccessValues as plain values instead of failing. A null value becomes 0, Unknown.
    ''' </summary>
    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("Access describes whether the media is readable (value=1), writeable (value=2), or both (value=3). ""Unknown"" (0) and ""Write Once"" (4) can also be defined.")> _
    Public ReadOnly Property Access() As AccessValues
        Get
            If curObj("Access") Is Nothing Then
                Return CType(Convert.ToInt32(0), AccessValues)
            Else
                Return CType(Convert.ToInt32(curObj("Access")), AccessValues)
            End If
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsAvailabilityNull() As Boolean
        Get
            If curObj("Availability") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null value maps to 0, which in AvailabilityValues is INVALID_ENUM_VALUE, not Unknown (2).
    ''' Check IsAvailabilityNull before treating 0 as a real state.
    ''' </summary>
    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The availability and status of the device.  For example, the Availability property indicates that the device is running and has full power (value=3), or is in a warning (4), test (5), degraded (10) or power save state (values 13-15 and 17). Regarding the power saving states, these are defined as follows: Value 13 (""Power Save - Unknown"") indicates that the device is known to be in a power save mode, but its exact status in this mode is unknown; 14 (""Power Save - Low Power Mode"") indicates that the device is in a power save state but still functioning, and may exhibit degraded performance; 15 (""Power Save - Standby"") describes that the device is not functioning but could be brought to full power 'quickly'; and value 17 (""Power Save - Warning"") indicates that the device is in a warning state, though also in a power save mode.")> _
    Public ReadOnly Property Availability() As AvailabilityValues
        Get
            If curObj("Availability") Is Nothing Then
                Return CType(Convert.ToInt32(0), AvailabilityValues)
            Else
                Return CType(Convert.ToInt32(curObj("Availability")), AvailabilityValues)
            End If
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsBlockSizeNull() As Boolean
        Get
            If curObj("BlockSize") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Zero is returned for a missing value, so a BlockSize of 0 and an absent BlockSize look alike
    ''' unless IsBlockSizeNull is checked.
    ''' </summary>
    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("Size in bytes of the blocks which form this StorageExtent. If variable block size, then the maximum block size in bytes should be specified. If the block size is unknown or if a block concept is not valid (for example, for Aggregate Extents, Memory or LogicalDisks), enter a 1.")> _
    Public ReadOnly Property BlockSize() As UInt64
        Get
            If curObj("BlockSize") Is Nothing Then
                Return Convert.ToUInt64(0)
            Else
                Return CType(curObj("BlockSize"), System.UInt64)
            End If
        End Get
    End Property

    ''' <summary>
    ''' String properties pass a null WMI value through as Nothing, and none of them has an
    ''' Is...Null companion, so callers must handle Nothing themselves.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Caption property is a short textual description (one-line string) of the object.")> _
    Public ReadOnly Property Caption() As String
        Get
            Return CType(curObj("Caption"), String)
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsCompressedNull() As Boolean
        Get
            If curObj("Compressed") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Convert.ToBoolean(0) is simply False, so a missing value reads the same as an uncompressed
    ''' volume.
    ''' </summary>
    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Compressed property indicates whether the logical volume exists as a single compressed entity, such as a DoubleSpace volume.  If file based compression is supported (such as on NTFS), this property will be FALSE.")> _
    Public ReadOnly Property Compressed() As Boolean
        Get
            If curObj("Compressed") Is Nothing Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("Compressed"), Boolean)
            End If
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
        Get
            If curObj("ConfigManagerErrorCode") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Converted through Int64 because ConfigManagerErrorCodeValues is declared As Long. A null
    ''' value becomes 0, the working-properly member, so only IsConfigManagerErrorCodeNull tells an
    ''' absent code from a healthy device.
    ''' </summary>
    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("Indicates the Win32 Configuration Manager error code.  The following values may be returned: " & Global.Microsoft.VisualBasic.ChrW(10) & "0	This device is working properly. " & Global.Microsoft.VisualBasic.ChrW(10) & "1	This device is not configured correctly. " & Global.Microsoft.VisualBasic.ChrW(10) & "2	Windows cannot load the driver for this device. " & Global.Microsoft.VisualBasic.ChrW(10) & "3	The driver for this device might be corrupted, or your system may be running low on memory or other resources. " & Global.Microsoft.VisualBasic.ChrW(10) & "4	This device is not working properly. One of its drivers or your registry might be corrupted. " & Global.Microsoft.VisualBasic.ChrW(10) & "5	The driver for this device needs a resource that Windows cannot manage. " & Global.Microsoft.VisualBasic.ChrW(10) & "6	The boot configuration for this device conflicts with other devices. " & Global.Microsoft.VisualBasic.ChrW(10) & "7	Cannot filter. " & Global.Microsoft.VisualBasic.ChrW(10) & "8	The driver loader for the device is missing. " & Global.Microsoft.VisualBasic.ChrW(10) & "9	This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. " & Global.Microsoft.VisualBasic.ChrW(10) & "10	This device cannot start. " & Global.Microsoft.VisualBasic.ChrW(10) & "11	This device failed. " & Global.Microsoft.VisualBasic.ChrW(10) & "12	This device cannot find enough free resources that it can use. " & Global.Microsoft.VisualBasic.ChrW(10) & "13	Windows cannot verify this device's resources. " & Global.Microsoft.VisualBasic.ChrW(10) & "14	This device cannot work properly until you restart your computer. " & Global.Microsoft.VisualBasic.ChrW(10) & "15	This device is not working properly because there is probably a re-enumeration problem. " & Global.Microsoft.VisualBasic.ChrW(10) & "16	Windows cannot identify all the resources this device uses. " & Global.Microsoft.VisualBasic.ChrW(10) & "17	This device is asking for an unknown resource type. " & Global.Microsoft.VisualBasic.ChrW(10) & "18	Reinstall the drivers for this device. " & Global.Microsoft.VisualBasic.ChrW(10) & "19	Your registry might be corrupted. " & Global.Microsoft.VisualBasic.ChrW(10) & "20	Failure using the VxD loader. " & Global.Microsoft.VisualBasic.ChrW(10) & "21	System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. " & Global.Microsoft.VisualBasic.ChrW(10) & "22	This device is disabled. " & Global.Microsoft.VisualBasic.ChrW(10) & "23	System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. " & _
ChrW(10) & "24	This device is not present, is not working properly, or does not have all its drivers installed. " & Global.Microsoft.VisualBasic.ChrW(10) & "25	Windows is still setting up this device. " & Global.Microsoft.VisualBasic.ChrW(10) & "26	Windows is still setting up this device. " & Global.Microsoft.VisualBasic.ChrW(10) & "27	This device does not have valid log configuration. " & Global.Microsoft.VisualBasic.ChrW(10) & "28	The drivers for this device are not installed. " & Global.Microsoft.VisualBasic.ChrW(10) & "29	This device is disabled because the firmware of the device did not give it the required resources. " & Global.Microsoft.VisualBasic.ChrW(10) & "30	This device is using an Interrupt Request (IRQ) resource that another device is using. " & Global.Microsoft.VisualBasic.ChrW(10) & "31	This device is not working properly because Windows cannot load the drivers required for this device.")> _
    Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
        Get
            If curObj("ConfigManagerErrorCode") Is Nothing Then
                Return CType(Convert.ToInt64(0), ConfigManagerErrorCodeValues)
            Else
                Return CType(Convert.ToInt64(curObj("ConfigManagerErrorCode")), ConfigManagerErrorCodeValues)
            End If
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
        Get
            If curObj("ConfigManagerUserConfig") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("Indicates whether the device is using a user-defined configuration.")> _
    Public ReadOnly Property ConfigManagerUserConfig() As Boolean
        Get
            If curObj("ConfigManagerUserConfig") Is Nothing Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("ConfigManagerUserConfig"), Boolean)
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified.")> _
    Public ReadOnly Property CreationClassName() As String
        Get
            Return CType(curObj("CreationClassName"), String)
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Description property provides a textual description of the object. ")> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property

    ''' <summary>
    ''' This is the same key that ConstructPath writes into object paths, so a value read here can
    ''' be passed to the keyDeviceID constructors to reach the disk again.
    ''' </summary>
    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The DeviceID property contains a string uniquely identifying the logical disk from other devices on the system.")> _
    Public ReadOnly Property DeviceID() As String
        Get
            Return CType(curObj("DeviceID"), String)
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDriveTypeNull() As Boolean
        Get
            If curObj("DriveType") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null value and a reported Unknown both give 0. Numbers not listed in DriveTypeValues come
    ''' through as bare enum values.
    ''' </summary>
    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The DriveType property contains a numeric value corresponding to the type of disk drive this logical disk represents.  Please refer to the Platform SDK documentation for additional values." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: A CD-ROM drive would return 5.")> _
    Public ReadOnly Property DriveType() As DriveTypeValues
        Get
            If curObj("DriveType") Is Nothing Then
                Return CType(Convert.ToInt32(0), DriveTypeValues)
            Else
                Return CType(Convert.ToInt32(curObj("DriveType")), DriveTypeValues)
            End If
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsErrorClearedNull() As Boolean
        Get
            If curObj("ErrorCleared") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("ErrorCleared is a boolean property indicating that the error reported in LastErrorCode property is now cleared.")> _
    Public ReadOnly Property ErrorCleared() As Boolean
        Get
            If curObj("ErrorCleared") Is Nothing Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("ErrorCleared"), Boolean)
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("ErrorDescription is a free-form string supplying more information about the error recorded in LastErrorCode property, and information on any corrective actions that may be taken.")> _
    Public ReadOnly Property ErrorDescription() As String
        Get
            Return CType(curObj("ErrorDescription"), String)
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("ErrorMethodology is a free-form string describing the type of error detection and correction supported by this storage extent.")> _
    Public ReadOnly Property ErrorMethodology() As String
        Get
            Return CType(curObj("ErrorMethodology"), String)
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The FileSystem property indicates the file system on the logical disk." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: NTFS")> _
    Public ReadOnly Property FileSystem() As String
        Get
            Return CType(curObj("FileSystem"), String)
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsFreeSpaceNull() As Boolean
        Get
            If curObj("FreeSpace") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' The value is in bytes. Because null reads as 0, a disk whose free space is not reported
    ''' looks full unless IsFreeSpaceNull is checked.
    ''' </summary>
    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The FreeSpace property indicates in bytes how much free space is available on the logical disk.")> _
    Public ReadOnly Property FreeSpace() As UInt64
        Get
            If curObj("FreeSpace") Is Nothing Then
                Return Convert.ToUInt64(0)
            Else
                Return CType(curObj("FreeSpace"), System.UInt64)
            End If
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If curObj("InstallDate") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' The raw value is a DMTF datetime string that ToDateTime parses and shifts to local time. A
    ''' missing value gives DateTime.MinValue. A malformed string makes ToDateTime throw
    ''' ArgumentOutOfRangeException, and that exception leaves this getter.
    ''' </summary>
    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.")> _
    Public ReadOnly Property InstallDate() As System.DateTime
        Get
            If curObj("InstallDate") Is Nothing Then
                Return System.DateTime.MinValue
            Else
                Return ToDateTime(CType(curObj("InstallDate"), String))
            End If
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsLastErrorCodeNull() As Boolean
        Get
            If curObj("LastErrorCode") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("LastErrorCode captures the last error code reported by the logical device.")> _
    Public ReadOnly Property LastErrorCode() As UInt32
        Get
            If curObj("LastErrorCode") Is Nothing Then
                Return Convert.ToUInt32(0)
            Else
                Return CType(curObj("LastErrorCode"), System.UInt32)
            End If
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMaximumComponentLengthNull() As Boolean
        Get
            If curObj("MaximumComponentLength") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The MaximumComponentLength property contains the maximum length of a filename component supported by the Win32 drive. A filename component is that portion of a filename between backslashes.  The value can be used to indicate that long names are supported by the specified file system. For example, for a FAT file system supporting long names, the function stores the value 255, rather than the previous 8.3 indicator. Long names can also be supported on systems that use the NTFS file system." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: 255")> _
    Public ReadOnly Property MaximumComponentLength() As UInt32
        Get
            If curObj("MaximumComponentLength") Is Nothing Then
                Return Convert.ToUInt32(0)
            Else
                Return CType(curObj("MaximumComponentLength"), System.UInt32)
            End If
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMediaTypeNull() As Boolean
        Get
            If curObj("MediaType") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null value and an unknown format both read as 0. Several MediaTypeValues names differ only
    ''' by a trailing digit, so compare numeric values when telling media apart.
    ''' </summary>
    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The MediaType property indicates the type of media currently present in the logical drive. This value will be one of the values of the MEDIA_TYPE enumeration defined in winioctl.h." & Global.Microsoft.VisualBasic.ChrW(10) & "<B>Note:</B> The value may not be exact for removable drives if currently there is no media in the drive.")> _
    Public ReadOnly Property MediaType() As MediaTypeValues
        Get
            If curObj("MediaType") Is Nothing Then
                Return CType(Convert.ToInt32(0), MediaTypeValues)
            Else
                Return CType(Convert.ToInt32(curObj("MediaType")), MediaTypeValues)
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.")> _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"), String)
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsNumberOfBlocksNull() As Boolean
        Get
            If curObj("NumberOfBlocks") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Multiplying this count by BlockSize gives the extent size. Both getters return 0 when null,
    ''' so a product of 0 can also mean one of them was missing.
    ''' </summary>
    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("Total number of consecutive blocks, each block the size of the value contained in the BlockSize property, which form this storage extent. Total size of the storage extent can be calculated by multiplying the value of the BlockSize property by the value of this property. If the value of BlockSize is 1, this property is the total size of the storage extent.")> _
    Public ReadOnly Property NumberOfBlocks() As UInt64
        Get
            If curObj("NumberOfBlocks") Is Nothing Then
                Return Convert.ToUInt64(0)
            Else
                Return CType(curObj("NumberOfBlocks"), System.UInt64)
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("Indicates the Win32 Plug and Play device ID of the logical device.  Example: *PNP030b")> _
    Public ReadOnly Property PNPDeviceID() As String
        Get
            Return CType(curObj("PNPDeviceID"), String)
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("Indicates the specific power-related capabilities of the logical device. The array values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-explanatory. The value, 3=""Enabled"" indicates that the power management features are currently enabled but the exact feature set is unknown or the information is unavailable. ""Power Saving Modes Entered Automatically"" (4) describes that a device can change its power state based on usage or other criteria. ""Power State Settable"" (5) indicates that the SetPowerState method is supported. ""Power Cycling Supported"" (6) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indicates that the SetPowerState method can be invoked with the " & _
    "PowerState input variable set to 5 (""Power Cycle"") and the Time parameter set to a specific date and time, or interval, for power-on.")> _
    Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
        Get
            ' WMI hands the array back untyped, so each element is converted one by one. A null
            ' property returns Nothing rather than an empty array, and an empty WMI array gives an
            ' empty result.
            Dim arrEnumVals As System.Array = CType(curObj("PowerManagementCapabilities"), System.Array)
            If arrEnumVals Is Nothing Then
                Return Nothing
            End If
            Dim cnt As Integer = 0
            ' VB array declarations take the upper bound, so Length - 1 yields exactly Length
            ' slots. For an empty source this declares arrRet(-1), a zero-length array.
            Dim arrRet(arrEnumVals.Length - 1) As PowerManagementCapabilitiesValues
            While cnt < arrEnumVals.Length
                ' Convert.ToInt32 normalizes the element's integer width before the enum cast. A
                ' source of {1, 3} yields {Not_Supported, Enabled}.
                arrRet(cnt) = CType(Convert.ToInt32(arrEnumVals.GetValue(cnt)), PowerManagementCapabilitiesValues)
                cnt = cnt + 1
            End While
            Return arrRet
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
        Get
            If curObj("PowerManagementSupported") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("Boolean indicating that the Device can be power managed - ie, put into a power save state. This boolean does not indicate that power management features are currently enabled, or if enabled, what features are supported. Refer to the PowerManagementCapabilities array for this information. If this boolean is false, the integer value 1, for the string, ""Not Supported"", should be the only entry in the PowerManagementCapabilities array.")> _
    Public ReadOnly Property PowerManagementSupported() As Boolean
        Get
            If curObj("PowerManagementSupported") Is Nothing Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("PowerManagementSupported"), Boolean)
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The ProviderName property indicates the network path name to the logical device.")> _
    Public ReadOnly Property ProviderName() As String
        Get
            Return CType(curObj("ProviderName"), String)
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("A free form string describing the media and/or its use.")> _
    Public ReadOnly Property Purpose() As String
        Get
            Return CType(curObj("Purpose"), String)
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsQuotasDisabledNull() As Boolean
        Get
            If curObj("QuotasDisabled") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The QuotasDisabled property indicates that Quota management is not enabled on this volume.")> _
    Public Property QuotasDisabled() As Boolean
        Get
            If curObj("QuotasDisabled") Is Nothing Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("QuotasDisabled"), Boolean)
            End If
        End Get
        Set(ByVal value As Boolean)
            ' The value is assigned through curObj, so for an embedded wrapper it lands in the
            ' embedded object and this class never saves it.
            curObj("QuotasDisabled") = value
            ' Put sends the object back to WMI. If it fails, the exception comes out of the
            ' property assignment after curObj already holds the new value.
            If isEmbedded = False AndAlso AutoCommitProp = True Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsQuotasIncompleteNull() As Boolean
        Get
            If curObj("QuotasIncomplete") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The QuotasIncomplete property indicates that Quota management was used but has been disabled.  Incomplete refers to the information left in the file system  after quota management has been disabled.")> _
    Public ReadOnly Property QuotasIncomplete() As Boolean
        Get
            If curObj("QuotasIncomplete") Is Nothing Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("QuotasIncomplete"), Boolean)
            End If
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsQuotasRebuildingNull() As Boolean
        Get
            If curObj("QuotasRebuilding") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The QuotasRebuilding property indicates an active state signifying that the file system is in process of compiling information and setting the disk up for quota management.")> _
    Public ReadOnly Property QuotasRebuilding() As Boolean
        Get
            If curObj("QuotasRebuilding") Is Nothing Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("QuotasRebuilding"), Boolean)
            End If
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSizeNull() As Boolean
        Get
            If curObj("Size") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Size and FreeSpace are both bytes: with 500 and 120 the used space is 380. Check IsSizeNull
    ''' first, because a null Size reads as 0 and subtracting a free-space figure from 0 overflows
    ''' UInt64.
    ''' </summary>
    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Size property indicates in bytes, the size of the logical disk.")> _
    Public ReadOnly Property Size() As UInt64
        Get
            If curObj("Size") Is Nothing Then
                Return Convert.ToUInt64(0)
            Else
                Return CType(curObj("Size"), System.UInt64)
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither " & _
    """OK"" nor in one of the other states.")> _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"), String)
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsStatusInfoNull() As Boolean
        Get
            If curObj("StatusInfo") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' As with Availability, a null value becomes INVALID_ENUM_VALUE (0), not Unknown (2).
    ''' </summary>
    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("StatusInfo is a string indicating whether the logical device is in an enabled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this property does not apply to the logical device, the value, 5 (""Not Applicable""), should be used.")> _
    Public ReadOnly Property StatusInfo() As StatusInfoValues
        Get
            If curObj("StatusInfo") Is Nothing Then
                Return CType(Convert.ToInt32(0), StatusInfoValues)
            Else
                Return CType(Convert.ToInt32(curObj("StatusInfo")), StatusInfoValues)
            End If
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSupportsDiskQuotasNull() As Boolean
        Get
            If curObj("SupportsDiskQuotas") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The SupportsDiskQuotas property indicates whether this volume supports disk Quotas")> _
    Public ReadOnly Property SupportsDiskQuotas() As Boolean
        Get
            If curObj("SupportsDiskQuotas") Is Nothing Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("SupportsDiskQuotas"), Boolean)
            End If
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSupportsFileBasedCompressionNull() As Boolean
        Get
            If curObj("SupportsFileBasedCompression") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The SupportsFileBasedCompression property indicates whether the logical disk partition supports file based compression, such as is the case with NTFS. This property is FALSE, when the Compressed property is TRUE." & Global.Microsoft.VisualBasic.ChrW(10) & "Values: TRUE or FALSE. If TRUE, the logical disk supports file based compression.")> _
    Public ReadOnly Property SupportsFileBasedCompression() As Boolean
        Get
            If curObj("SupportsFileBasedCompression") Is Nothing Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("SupportsFileBasedCompression"), Boolean)
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The scoping System's CreationClassName.")> _
    Public ReadOnly Property SystemCreationClassName() As String
        Get
            Return CType(curObj("SystemCreationClassName"), String)
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The scoping System's Name.")> _
    Public ReadOnly Property SystemName() As String
        Get
            Return CType(curObj("SystemName"), String)
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsVolumeDirtyNull() As Boolean
        Get
            If curObj("VolumeDirty") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The VolumeDirty property indicates whether the disk requires chkdsk to be run at next boot up time. The property is applicable to only those instances of logical disk that represent a physical disk in the machine. It is not applicable to mapped logical drives. ")> _
    Public ReadOnly Property VolumeDirty() As Boolean
        Get
            If curObj("VolumeDirty") Is Nothing Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("VolumeDirty"), Boolean)
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The VolumeName property indicates the volume name of the logical disk." & Global.Microsoft.VisualBasic.ChrW(10) & "Constraints: Maximum 32 characters")> _
    Public Property VolumeName() As String
        Get
            Return CType(curObj("VolumeName"), String)
        End Get
        Set(ByVal value As String)
            ' Same write path as QuotasDisabled: store into curObj, then Put at once unless the
            ' wrapper is embedded or AutoCommit is off. The length limit in the description is not
            ' checked here, so the value goes to WMI as given.
            curObj("VolumeName") = value
            If isEmbedded = False AndAlso AutoCommitProp = True Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The VolumeSerialNumber property indicates the volume serial number of the logical disk." & Global.Microsoft.VisualBasic.ChrW(10) & "Constraints: Maximum 11 characters" & Global.Microsoft.VisualBasic.ChrW(10) & "Example: A8C3-D032")> _
    Public ReadOnly Property VolumeSerialNumber() As String
        Get
            Return CType(curObj("VolumeSerialNumber"), String)
        End Get
    End Property

    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' The cheap check comes first. When the path already names the expected class
        ' (case-insensitive, invariant culture), no WMI call is made. Otherwise the object at the
        ' path is loaded and judged by its class and ancestry, so a path to a derived class can
        ' still pass.
        If (path IsNot Nothing) AndAlso (String.Compare(path.ClassName, ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' The object is accepted when __CLASS equals ManagementClassName, or when any entry of
        ' __DERIVATION, the object's list of ancestor classes, does. With no match, or with no
        ' __DERIVATION at all, the result is False.
        If (theObj IsNot Nothing) AndAlso (String.Compare(CType(theObj("__CLASS"), String), ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            Dim parents As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If parents IsNot Nothing Then
                Dim count As Integer = 0
                While count < parents.Length()
                    If String.Compare(CType(parents.GetValue(count), String), ManagementClassName, True, CultureInfo.InvariantCulture) = 0 Then
                        Return True
                    End If
                    count = count + 1
                End While
            End If
            Return False
        End If
    End Function

    ''' <summary>
    ''' The component model finds ShouldSerialize&lt;Name&gt; methods by name, and the property grid
    ''' and designer serializer consult them. WMIValueTypeConverter.ConvertTo reaches this method
    ''' through ShouldSerializeValue and shows a blank instead of the 0 that the getter returns for
    ''' a null Access.
    ''' </summary>
    Private Function ShouldSerializeAccess() As Boolean
        If IsAccessNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeAvailability() As Boolean
        If IsAvailabilityNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeBlockSize() As Boolean
        If IsBlockSizeNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeCompressed() As Boolean
        If IsCompressedNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
        If IsConfigManagerErrorCodeNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
        If IsConfigManagerUserConfigNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeDriveType() As Boolean
        If IsDriveTypeNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeErrorCleared() As Boolean
        If IsErrorClearedNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeFreeSpace() As Boolean
        If IsFreeSpaceNull = False Then
            Return True
        End If
        Return False
    End Function

    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' Each part starts from a default DateTime (year 1, month 1, day 1, midnight), so a field
        ' written as asterisks keeps that default. For example, a year of "****" leaves year 1.
        Dim initializer As DateTime = New DateTime
        Dim year As Integer = initializer.Year
        Dim initializer2 As DateTime = New DateTime
        Dim month As Integer = initializer2.Month
        Dim initializer3 As DateTime = New DateTime
        Dim day As Integer = initializer3.Day
        Dim initializer4 As DateTime = New DateTime
        Dim hour As Integer = initializer4.Hour
        Dim initializer5 As DateTime = New DateTime
        Dim minute As Integer = initializer5.Minute
        Dim initializer6 As DateTime = New DateTime
        Dim second As Integer = initializer6.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim datetime2 As New System.DateTime
        Dim tempString As String = String.Empty
        ' Null, empty and any length other than 25 are rejected first. A DMTF datetime is exactly
        ' 25 characters: yyyymmddHHMMSS, a dot, six microsecond digits, a sign and three digits of
        ' offset minutes.
        If (dmtf Is Nothing) = True Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (dmtf.Length = 0) = True Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (dmtf.Length <> 25) = True Then
            Throw New System.ArgumentOutOfRangeException
        End If
        Try
            ' Fixed positions: 0-3 year, 4-5 month, 6-7 day, 8-9 hour, 10-11 minute, 12-13 second.
            ' Index 14, the dot, is never read.
            tempString = dmtf.Substring(0, 4)
            ' Each wildcard test compares the whole field, so a partly starred field such as "2*"
            ' reaches Integer.Parse and fails.
            If ("****" <> tempString) = True Then
                year = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(4, 2)
            If ("**" <> tempString) = True Then
                month = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(6, 2)
            If ("**" <> tempString) = True Then
                day = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(8, 2)
            If ("**" <> tempString) = True Then
                hour = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(10, 2)
            If ("**" <> tempString) = True Then
                minute = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(12, 2)
            If ("**" <> tempString) = True Then
                second = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(15, 6)
            If ("******" <> tempString) = True Then
                ' DateTime ticks are 100 ns each, so six microsecond digits times 10 give ticks.
                ' For example, 123456 becomes 1234560.
                ticks = (Long.Parse(tempString) * 10)
            End If
            ' Integer.Parse accepts a leading minus, so negative parts are refused here. Any parse
            ' failure or this throw is caught below and replaced by a plain
            ' ArgumentOutOfRangeException.
            If (((((((year < 0) OrElse (month < 0)) OrElse (day < 0)) OrElse (hour < 0)) OrElse (minute < 0)) OrElse (minute < 0)) OrElse (second < 0)) OrElse (ticks < 0) Then
                Throw New System.ArgumentOutOfRangeException
            End If
        Catch generatedExceptionName As System.Exception
            Throw New System.ArgumentOutOfRangeException
        End Try
        ' Parts that are not negative but still out of range, such as month 13 or day 0, pass the
        ' checks above. The DateTime constructor then throws ArgumentOutOfRangeException outside
        ' the Try.
        datetime2 = New System.DateTime(year, month, day, hour, minute, second, 0)
        datetime2 = datetime2.AddTicks(ticks)
        ' The local UTC offset is looked up for the parsed date itself, so the daylight-saving
        ' state at that date decides it, not the state today.
        Dim ts As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(datetime2)
        Dim dmtfOffset As Integer = 0
        Dim offset As Long = 0
        Dim UTCOffset As Long = 0
        ' Integer division by ticks per minute gives whole minutes. For example, one hour
        ' (36,000,000,000 ticks) becomes 60.
        UTCOffset = _
         (ts.Ticks \ TimeSpan.TicksPerMinute)
        ' Only the three digits are tested for the wildcard, but the parse then includes the sign
        ' at index 21. So "+060" gives 60 and "-300" gives -300.
        tempString = dmtf.Substring(22, 3)
        If ("***" <> tempString) = True Then
            tempString = dmtf.Substring(21, 4)
            Try
                dmtfOffset = Integer.Parse(tempString)
            Catch generatedExceptionName As System.Exception
                Throw New System.ArgumentOutOfRangeException
            End Try
            ' Shifts the time from the string's offset to local time. With a local offset of +60
            ' and a string offset of -300, offset is 360 and six hours are added. A wildcard
            ' offset leaves the time unshifted.
            offset = (UTCOffset - dmtfOffset)
            datetime2 = datetime2.AddMinutes(CType(offset, Double))
        End If
        Return datetime2
    End Function

    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim utcString As String = String.Empty
        utcString = String.Empty
        ' The offset is measured in the local time zone for the given date, then cut to whole
        ' minutes below.
        Dim ts As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim tickOffset As Long = ts.Ticks
        Dim UTCOffset As Long = 0
        UTCOffset = _
         (tickOffset \ TimeSpan.TicksPerMinute)
        ' The DMTF offset field holds three digits, so an offset beyond 999 minutes cannot be
        ' written. The date is then converted to UTC and written with +000.
        If System.Math.Abs(UTCOffset) > 999 Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If tickOffset >= 0 Then
                ' Zero and positive offsets are padded to three digits: 60 minutes gives "+060"
                ' and 0 gives "+000".
                utcString = "+" + (ts.Ticks \ TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c)
            Else
                ' For a negative offset, the minus sign is cut from the number's text and put back
                ' in front after padding. So -60 becomes "-060" and -300 becomes "-300".
                Dim strTemp As String = UTCOffset.ToString
                utcString = "-" + strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c)
            End If
        End If
        ' Each calendar part is left-padded to its fixed width so it lines up with the positions
        ' ToDateTime reads. Year 1 becomes "0001".
        Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, "0"c)
        dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ".")
        ' A copy with the sub-second part dropped lets the next step measure only the fraction of
        ' a second.
        Dim truncatedDate As System.DateTime = New System.DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        Dim microsec As Long = 0
        ' Multiplying ticks by 1000 and dividing by TicksPerMillisecond (10000) is ticks / 10,
        ' that is, microseconds. The integer division drops the rest, so a remainder of
        ' 1,234,567 ticks gives 123456.
        microsec = (([date].Ticks - truncatedDate.Ticks) * 1000) \ TimeSpan.TicksPerMillisecond
        Dim insertString As String = microsec.ToString
        If insertString.Length > 6 Then
            insertString = insertString.Substring(0, 6)
        End If
        ' Padding keeps the field at six digits, so 42 microseconds is written "000042".
        dmtfDateTime = (dmtfDateTime + insertString.PadLeft(6, "0"c))
        ' The offset is always a sign plus three digits, so the result is 25 characters, the
        ' length ToDateTime requires.
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function

    ''' <summary>
    ''' For InstallDate this keeps DateTime.MinValue, which the getter returns for a missing date,
    ''' from being shown or serialized as a real date.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If IsInstallDateNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeLastErrorCode() As Boolean
        If IsLastErrorCodeNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeMaximumComponentLength() As Boolean
        If IsMaximumComponentLengthNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeMediaType() As Boolean
        If IsMediaTypeNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeNumberOfBlocks() As Boolean
        If IsNumberOfBlocksNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializePowerManagementSupported() As Boolean
        If IsPowerManagementSupportedNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeQuotasDisabled() As Boolean
        If IsQuotasDisabledNull = False Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Reset&lt;Name&gt; is the component-model hook behind a property grid's Reset command. It
    ''' writes a null value back and commits at once under the same rules as the setter.
    ''' </summary>
    Private Sub ResetQuotasDisabled()
        curObj("QuotasDisabled") = Nothing
        If isEmbedded = False AndAlso AutoCommitProp = True Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Function ShouldSerializeQuotasIncomplete() As Boolean
        If IsQuotasIncompleteNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeQuotasRebuilding() As Boolean
        If IsQuotasRebuildingNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeSize() As Boolean
        If IsSizeNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeStatusInfo() As Boolean
        If IsStatusInfoNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeSupportsDiskQuotas() As Boolean
        If IsSupportsDiskQuotasNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeSupportsFileBasedCompression() As Boolean
        If IsSupportsFileBasedCompressionNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeVolumeDirty() As Boolean
        If IsVolumeDirtyNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Sub ResetVolumeName()
        ' Clears VolumeName to null. For a live wrapper with auto-commit on, Put saves the cleared
        ' value immediately.
        curObj("VolumeName") = Nothing
        If isEmbedded = False AndAlso AutoCommitProp = True Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    <Browsable(True)> _
    Public Sub CommitObject()
        ' The explicit save for batched edits: turn AutoCommit off, set several properties, then
        ' call this once. An embedded wrapper returns without saving.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Shared Overloads Function ConstructPath(ByVal keyDeviceID As String) As String
        ' The device ID goes between double quotes, with backslashes and quotes escaped.
        Dim strPath As String = "root\CimV2:Win32_LogicalDisk"
        ' A DeviceID of C: gives root\CimV2:Win32_LogicalDisk.DeviceID="C:", and an ID containing
        ' a\b is written a\\b. A null key makes the Replace call throw NullReferenceException.
        strPath = String.Concat(strPath, ".DeviceID=""", keyDeviceID.Replace("\", "\\").Replace("""", "\"""), """")
        Return strPath
    End Function

    Public Shared Overloads Function GetInstances() As LogicalDiskCollection
        ' A bare Nothing would match several two-argument overloads equally well. The CType casts
        ' select the ManagementScope and EnumerationOptions variant.
        Return LogicalDisk.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    Public Shared Overloads Function GetInstances(ByVal condition As String) As LogicalDiskCollection
        ' The string-based overloads go through a WQL SelectQuery. condition is the WHERE text and
        ' selectedProperties limits which properties are fetched.
        Return LogicalDisk.GetInstances(Nothing, condition, Nothing)
    End Function

    Public Shared Overloads Function GetInstances(ByVal selectedProperties() As String) As LogicalDiskCollection
        Return LogicalDisk.GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Shared Overloads Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As LogicalDiskCollection
        Return LogicalDisk.GetInstances(Nothing, condition, selectedProperties)
    End Function

    Public Shared Overloads Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As LogicalDiskCollection
        ' Scope order: the argument, then StaticScope, then a new scope on root\CimV2.
        If (mgmtScope Is Nothing) = True Then
            If (statMgmtScope Is Nothing) = True Then
                ' The fallback scope is created per call and not stored, so StaticScope stays
                ' Nothing afterwards.
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath
        pathObj.ClassName = "Win32_LogicalDisk"
        pathObj.NamespacePath = "root\CimV2"
        ' This overload enumerates the instances of the class through ManagementClass.GetInstances
        ' and takes no filter. Use the condition overloads to narrow the result.
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        If enumOptions Is Nothing Then
            ' EnsureLocatable asks WMI for objects that carry their path, so each wrapped disk
            ' keeps one for later Put, Delete or method calls. Options passed by the caller are
            ' used unchanged, with whatever EnsureLocatable value they hold.
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = True
        End If
        ' The result set is wrapped, not copied. LogicalDisk objects are created only as the
        ' caller enumerates or copies the collection.
        Return New LogicalDiskCollection(clsObject.GetInstances(enumOptions))
    End Function

    Public Shared Overloads Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As LogicalDiskCollection
        Return LogicalDisk.GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Shared Overloads Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As LogicalDiskCollection
        Return LogicalDisk.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    Public Shared Overloads Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As LogicalDiskCollection
        If (mgmtScope Is Nothing) = True Then
            If (statMgmtScope Is Nothing) = True Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' The searcher runs a query of the form SELECT properties FROM Win32_LogicalDisk WHERE
        ' condition. A condition of "FreeSpace < 1000000" returns only disks reporting less than
        ' that many free bytes.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_LogicalDisk", condition, selectedProperties))
        Dim enumOptions As New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ' Unlike the enumeration overload, this one takes no options from the caller, and
        ' EnsureLocatable is forced on for every query.
        ObjectSearcher.Options = enumOptions
        Return New LogicalDiskCollection(ObjectSearcher.Get)
    End Function

    <Browsable(True)> _
    Public Shared Function CreateInstance() As LogicalDisk
        ' The scope is chosen as in GetInstances, except that the fallback namespace comes from
        ' CreatedWmiNamespace.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) = True Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the live-object
        ' constructor is chosen. The new disk exists only in memory until Put runs through a
        ' setter or CommitObject.
        Return New LogicalDisk(tmpMgmtClass.CreateInstance())
    End Function

    <Browsable(True)> _
    Public Sub Delete()
        ' Removes the bound instance in WMI immediately, whatever AutoCommit is set to.
        PrivateLateBoundObject.Delete()
    End Sub

    Public Function Chkdsk(ByVal FixErrors As Boolean, ByVal ForceDismount As Boolean, ByVal OkToRunAtBootUp As Boolean, ByVal RecoverBadSectors As Boolean, ByVal SkipFolderCycle As Boolean, ByVal VigorousIndexCheck As Boolean) As UInt32
        ' An embedded wrapper returns 0 without calling WMI, so a 0 result alone does not prove
        ' the check ran.
        If (isEmbedded = False) Then
            Dim inParams As ManagementBaseObject = Nothing

            ' The parameter object comes from the method's definition, so each named input below
            ' already exists when it is filled.
            inParams = PrivateLateBoundObject.GetMethodParameters("Chkdsk")

            inParams("FixErrors") = FixErrors
            inParams("ForceDismount") = ForceDismount
            inParams("OkToRunAtBootUp") = OkToRunAtBootUp
            inParams("RecoverBadSectors") = RecoverBadSectors
            inParams("SkipFolderCycle") = SkipFolderCycle
            inParams("VigorousIndexCheck") = VigorousIndexCheck

            ' This InvokeMethod call waits for WMI's answer. The method's status is the
            ' ReturnValue property of the output object, converted to UInt32 as returned.
            Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Chkdsk", inParams, Nothing)

            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    Public Shared Function ExcludeFromAutochk(ByVal LogicalDisk() As String) As UInt32
        Dim IsMethodStatic As Boolean = True
        If IsMethodStatic = True Then
            Dim mgmtClass As ManagementClass
            Dim inParams As ManagementBaseObject = Nothing

            Dim classNamePath As ManagementPath
            ' A static WMI method is invoked on the class, not on an instance. The class is bound
            ' with StaticScope as it stands, without the root\CimV2 fallback that GetInstances
            ' applies.
            classNamePath = New ManagementPath(CreatedClassName)

            mgmtClass = New ManagementClass(statMgmtScope, classNamePath, Nothing)

            inParams = mgmtClass.GetMethodParameters("ExcludeFromAutochk")

            ' Inside this method, LogicalDisk is the String() argument, not the class, and the
            ' whole array is passed as one array-valued input.
            inParams("LogicalDisk") = LogicalDisk

            Dim outParams As ManagementBaseObject = mgmtClass.InvokeMethod("ExcludeFromAutochk", inParams, Nothing)

            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    Public Function Reset() As UInt32
        If (isEmbedded = False) Then
            Dim inParams As ManagementBaseObject = Nothing
            ' This WMI method takes no inputs, so Nothing is passed instead of a parameter object.
            ' It is unrelated to the ResetQuotasDisabled and ResetVolumeName hooks.
            Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Reset", inParams, Nothing)

            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    Public Shared Function ScheduleAutoChk(ByVal LogicalDisk() As String) As UInt32
        Dim IsMethodStatic As Boolean = True
        If IsMethodStatic = True Then
            Dim mgmtClass As ManagementClass
            Dim inParams As ManagementBaseObject = Nothing

            Dim classNamePath As ManagementPath
            ' Same shape as ExcludeFromAutochk: a class-level call through StaticScope with the
            ' identifiers passed as one array.
            classNamePath = New ManagementPath(CreatedClassName)

            mgmtClass = New ManagementClass(statMgmtScope, classNamePath, Nothing)

            inParams = mgmtClass.GetMethodParameters("ScheduleAutoChk")

            inParams("LogicalDisk") = LogicalDisk

            Dim outParams As ManagementBaseObject = mgmtClass.InvokeMethod("ScheduleAutoChk", inParams, Nothing)

            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    Public Function SetPowerState(ByVal PowerState As UInt16, ByVal Time As DateTime) As UInt32
        If (isEmbedded = False) Then
            Dim inParams As ManagementBaseObject = Nothing

            inParams = PrivateLateBoundObject.GetMethodParameters("SetPowerState")

            inParams("PowerState") = PowerState
            ' Time is sent as the 25-character DMTF string from ToDmtfDateTime, written with the
            ' local offset in effect at that date.
            inParams("Time") = ToDmtfDateTime(Time)

            Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)

            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    '<summary>
    '<para>A collection that allows to enumerate instances of this class.
    '</para>
    '</summary>
    Public Class LogicalDiskCollection
        Implements ICollection

        ''' <summary>
        ''' Holds the raw WMI results. Every LogicalDisk handed out by this collection is created
        ''' from it on demand.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            Me.ObjectCollection = objCollection
        End Sub

        <Browsable(False)> _
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property

        <Browsable(False)> _
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property

        <Browsable(False)> _
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' SyncRoot is this wrapper, not the inner collection's root. Locking on it does
                ' not coordinate with code that locks the ManagementObjectCollection directly.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Raw objects are copied first, then each slot from index on is overwritten with a
            ' LogicalDisk. The target array must therefore be able to hold both kinds of value,
            ' for example an Object array.
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To index + ObjectCollection.Count - 1
                ' The loop covers Count slots starting at index. With index 2 and three results,
                ' it rewraps slots 2 to 4.
                array.SetValue(New LogicalDisk(CType(array.GetValue(nCtr), ManagementObject)), nCtr)
            Next nCtr
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements ICollection.GetEnumerator
            ' Each call wraps a new enumerator over the same result set.
            Return New LogicalDiskEnumerator(ObjectCollection.GetEnumerator)
        End Function

        '<summary>
        '<para> Enumerator implementation for enumerating instances of the class.
        '</para>
        '</summary>
        Public Class LogicalDiskEnumerator
            Implements IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                Me.ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new LogicalDisk is built on every read of Current, so two reads return
                    ' different wrappers over the same ManagementObject, and the constructor's
                    ' class check runs each time.
                    Return New LogicalDisk(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                ' MoveNext and Reset are passed straight to the underlying WMI enumerator.
                ObjectEnumerator.Reset()
            End Sub
        End Class

    End Class


    '<summary>
    '<para>Represents a TypeConverter for any numerical type.</para>
    '</summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        ''' <summary>
        ''' The standard converter for the property's type. Every overridden member except ConvertTo
        ''' forwards to it unchanged.
        ''' </summary>
        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As System.Type)
            ' When the component model creates the converter named in a property's TypeConverter
            ' attribute, it passes the property's type. For Access this yields the enum converter
            ' for AccessValues.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            ' For enum properties the forwarded standard values are the enum members, which a
            ' property grid lists in its drop-down.
            Return Me.baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' With a context, the property is asked whether it should be serialized, which reaches
            ' the class's ShouldSerialize method. That method returns False for a null WMI value,
            ' so the grid shows an empty string instead of the getter's 0 or False.
            If context IsNot Nothing Then
                If context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False Then
                    Return ""
                End If
            End If

            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' Read-only view of one object's WMI system properties, whose names start with two
    ''' underscores. The ExpandableObjectConverter lets a property grid expand it in place.
    ''' </summary>
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        ''' <summary>
        ''' This is the reference LogicalDisk passed in, not a copy, so the view reads the same
        ''' object the wrapper uses.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Each getter casts the raw system property. GENUS and PROPERTY_COUNT are
                ' integers, DERIVATION is the ancestor list CheckIfProperClass walks, and the rest
                ' are strings.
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
    End Class

    ''' <summary>
    ''' Values match the numbers the Access getter casts. 0 is also what that getter returns for a
    ''' null value.
    ''' </summary>
    Public Enum AccessValues
        Unknown = 0
        Readable = 1
        Writeable = 2
        Read_Write_Supported = 3
        Write_Once = 4
    End Enum
    ''' <summary>
    ''' INVALID_ENUM_VALUE = 0 is the member a null Availability maps to, because the getter casts
    ''' 0. Every other member is 1 or higher.
    ''' </summary>
    Public Enum AvailabilityValues
        Other = 1
        Unknown = 2
        Running_Full_Power = 3
        Warning = 4
        In_Test = 5
        Not_Applicable = 6
        Power_Off = 7
        Off_Line = 8
        Off_Duty = 9
        Degraded = 10
        Not_Installed = 11
        Install_Error = 12
        Power_Save_Unknown = 13
        Power_Save_Low_Power_Mode = 14
        Power_Save_Standby = 15
        Power_Cycle = 16
        Power_Save_Warning = 17
        Paused = 18
        Not_Ready = 19
        Not_Configured = 20
        Quiesced = 21
        INVALID_ENUM_VALUE = 0
    End Enum
    ''' <summary>
    ''' Declared As Long to match the Int64 conversion in the getter. Members 25 and 26 carry the
    ''' same text, so the second takes a trailing 0 to keep the names unique. 19 and 20 are listed
    ''' out of numeric order, which does not change their values.
    ''' </summary>
    Public Enum ConfigManagerErrorCodeValues As Long
        This_device_is_working_properly_ = 0
        This_device_is_not_configured_correctly_ = 1
        Windows_cannot_load_the_driver_for_this_device_ = 2
        The_driver_for_this_device_might_be_corrupted_or_your_system_may_be_running_low_on_memory_or_other_resources_ = 3
        This_device_is_not_working_properly_One_of_its_drivers_or_your_registry_might_be_corrupted_ = 4
        The_driver_for_this_device_needs_a_resource_that_Windows_cannot_manage_ = 5
        The_boot_configuration_for_this_device_conflicts_with_other_devices_ = 6
        Cannot_filter_ = 7
        The_driver_loader_for_the_device_is_missing_ = 8
        This_device_is_not_working_properly_because_the_controlling_firmware_is_reporting_the_resources_for_the_device_incorrectly_ = 9
        This_device_cannot_start_ = 10
        This_device_failed_ = 11
        This_device_cannot_find_enough_free_resources_that_it_can_use_ = 12
        Windows_cannot_verify_this_device_s_resources_ = 13
        This_device_cannot_work_properly_until_you_restart_your_computer_ = 14
        This_device_is_not_working_properly_because_there_is_probably_a_re_enumeration_problem_ = 15
        Windows_cannot_identify_all_the_resources_this_device_uses_ = 16
        This_device_is_asking_for_an_unknown_resource_type_ = 17
        Reinstall_the_drivers_for_this_device_ = 18
        Failure_using_the_VxD_loader_ = 20
        Your_registry_might_be_corrupted_ = 19
        System_failure_Try_changing_the_driver_for_this_device_If_that_does_not_work_see_your_hardware_documentation_Windows_is_removing_this_device_ = 21
        This_device_is_disabled_ = 22
        System_failure_Try_changing_the_driver_for_this_device_If_that_doesn_t_work_see_your_hardware_documentation_ = 23
        This_device_is_not_present_is_not_working_properly_or_does_not_have_all_its_drivers_installed_ = 24
        Windows_is_still_setting_up_this_device_ = 25
        Windows_is_still_setting_up_this_device_0 = 26
        This_device_does_not_have_valid_log_configuration_ = 27
        The_drivers_for_this_device_are_not_installed_ = 28
        This_device_is_disabled_because_the_firmware_of_the_device_did_not_give_it_the_required_resources_ = 29
        This_device_is_using_an_Interrupt_Request_IRQ_resource_that_another_device_is_using_ = 30
        This_device_is_not_working_properly_because_Windows_cannot_load_the_drivers_required_for_this_device_ = 31
    End Enum
    ''' <summary>
    ''' The numbers double as query filters: GetInstances("DriveType = 4") returns the Network_Drive
    ''' entries. The getter maps a null value to 0, Unknown.
    ''' </summary>
    Public Enum DriveTypeValues
        Unknown = 0
        No_Root_Directory = 1
        Removable_Disk = 2
        Local_Disk = 3
        Network_Drive = 4
        Compact_Disc = 5
        RAM_Disk = 6
    End Enum
    ''' <summary>
    ''' Several members share a base name and differ only by a trailing digit, so the numeric value,
    ''' not the name, tells the media apart. 0 is also what the getter returns for a null MediaType.
    ''' </summary>
    Public Enum MediaTypeValues
        Format_is_unknown = 0
        Val_5_Inch_Floppy_Disk = 1
        Val_3_Inch_Floppy_Disk = 2
        Val_3_Inch_Floppy_Disk0 = 3
        Val_3_Inch_Floppy_Disk1 = 4
        Val_3_Inch_Floppy_Disk2 = 5
        Val_5_Inch_Floppy_Disk0 = 6
        Val_5_Inch_Floppy_Disk1 = 7
        Val_5_Inch_Floppy_Disk2 = 8
        Val_5_Inch_Floppy_Disk3 = 9
        Val_5_Inch_Floppy_Disk4 = 10
        Removable_media_other_than_floppy = 11
        Fixed_hard_disk_media = 12
        Val_3_Inch_Floppy_Disk3 = 13
        Val_3_Inch_Floppy_Disk4 = 14
        Val_5_Inch_Floppy_Disk5 = 15
        Val_5_Inch_Floppy_Disk6 = 16
        Val_3_Inch_Floppy_Disk5 = 17
        Val_3_Inch_Floppy_Disk6 = 18
        Val_5_Inch_Floppy_Disk7 = 19
        Val_3_Inch_Floppy_Disk7 = 20
        Val_3_Inch_Floppy_Disk8 = 21
        Val_8_Inch_Floppy_Disk = 22
    End Enum
    ''' <summary>
    ''' Values for the elements of the PowerManagementCapabilities array. Each element is converted
    ''' separately, so an unlisted number stays a bare value inside the returned array.
    ''' </summary>
    Public Enum PowerManagementCapabilitiesValues
        Unknown = 0
        Not_Supported = 1
        Disabled = 2
        Enabled = 3
        Power_Saving_Modes_Entered_Automatically = 4
        Power_State_Settable = 5
        Power_Cycling_Supported = 6
        Timed_Power_On_Supported = 7
    End Enum
    ''' <summary>
    ''' Same layout as AvailabilityValues: 0 is INVALID_ENUM_VALUE, and a null StatusInfo reads as
    ''' that member.
    ''' </summary>
    Public Enum StatusInfoValues
        Other = 1
        Unknown = 2
        Enabled = 3
        Disabled = 4
        Not_Applicable = 5
        INVALID_ENUM_VALUE = 0
    End Enum

    ''' <summary>
    ''' Created in every constructor and never replaced, even when Path changes, because it holds a
    ''' reference to the same object.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' The live WMI instance. It stays Nothing in embedded mode, which is why each Put and
    ''' InvokeMethod call on it is guarded by isEmbedded.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject

    ''' <summary>
    ''' Backing value for AutoCommit, True from construction on.
    ''' </summary>
    Private AutoCommitProp As Boolean
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' The object every property getter and setter reads and writes: PrivateLateBoundObject for
    ''' live wrappers, embeddedObj for embedded ones. It is still Nothing while a constructor runs
    ''' its class check, which makes ManagementClassName fall back to CreatedClassName.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' Selects between live and embedded behaviour. It is set only inside the constructors and is
    ''' not changed afterwards.
    ''' </summary>
    Private isEmbedded As Boolean

    ''' <summary>
    ''' Namespace used when CreateInstance has to build its own scope.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    ''' <summary>
    ''' Fallback result of ManagementClassName, and the class bound by CreateInstance,
    ''' ExcludeFromAutochk and ScheduleAutoChk.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_LogicalDisk"

    ' Private variable to hold the ManagementScope
    Private Shared statMgmtScope As ManagementScope = Nothing
End Class
