' Wraps one instance of the WMI class Win32_SMBIOSMemory in the root\CimV2 namespace as a
' designer-friendly Component with typed, mostly read-only properties. Every property getter reads
' through curObj, which refers either to a live ManagementObject bound to a scope and path or to
' an embedded ManagementBaseObject that has no path, scope or way to commit. A missing WMI value
' comes back as 0, False, DateTime.MinValue or an enum cast of 0, so the Is*Null properties and
' the ShouldSerialize* methods built on them are what tell a real zero from an absent one. Shared
' GetInstances overloads query WMI and return an SMBIOSMemoryCollection that wraps each result as
' it is read. ToDateTime and ToDmtfDateTime convert between DMTF datetime strings and DateTime for
' the date properties and for SetPowerState.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

''' <summary>
''' Each constructor checks the class of what it is given before storing it, so a wrapper only ever
''' holds a Win32_SMBIOSMemory object or an object whose __DERIVATION lists that class. Which
''' constructor runs decides whether the wrapper is live (PrivateLateBoundObject set) or embedded
''' (embeddedObj set), and that choice cannot be changed afterwards.
''' </summary>
Public Class SMBIOSMemory
    Inherits System.ComponentModel.Component
    
    
    ''' <summary>
    ''' System properties (__CLASS, __PATH and the rest) of the object given to the constructor.
    ''' Each constructor creates this once and no member replaces it, so it keeps wrapping that same
    ''' object reference.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ' Private variable to hold the embedded property representing the WMI object
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ''' <summary>
    ''' When True, the NumberOfBlocks setter and ResetNumberOfBlocks call Put right after changing
    ''' the value. When False, the change stays in the in-memory object until CommitObject is
    ''' called.
    ''' </summary>
    Private AutoCommitProp As Boolean = true
    
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor, and it is always equal to curObj in that
    ''' case.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' The one object that every typed getter reads and that the NumberOfBlocks writers change. It
    ''' refers to PrivateLateBoundObject or embeddedObj, depending on which constructor ran.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ' Flag to indicate if the instance is an embedded object.
    Private isEmbedded As Boolean = false
    
    ''' <summary>
    ''' Namespace that CreateInstance puts into a new scope when StaticScope is Nothing.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Fallback result of ManagementClassName, and the class that CreateInstance instantiates. The
    ''' constructor class checks compare against this value, because curObj is still Nothing while
    ''' they run.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_SMBIOSMemory"
    
    ' Private static variable holding the ManagementScope for the WMI object
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    ''' <summary>
    ''' Gives an unbound wrapper. With a Nothing path the class check is skipped, and the
    ''' ManagementObject is built from three Nothing arguments.
    ''' </summary>
    Public Sub New()
        Me.New(Nothing, Nothing, Nothing)
    End Sub
    
    ''' <summary>
    ''' Forwards with no scope. The three-argument constructor then passes that Nothing scope
    ''' straight to ManagementObject.
    ''' </summary>
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub
    
    ''' <summary>
    ''' Forwards with no get options. The class check still runs whenever path is not Nothing.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub
    
    Public Sub New(ByVal path As ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub
    
    ''' <summary>
    ''' The class check runs before any field is set, so ManagementClassName sees a Nothing curObj
    ''' and compares against Win32_SMBIOSMemory, ignoring case. A path whose class name differs is
    ''' still accepted when the object it names derives from that class. A Nothing path skips the
    ''' check entirely.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        ' The ManagementObject is always built from the caller's scope, path and options, even
        ' when these are Nothing. curObj then refers to it, so every getter reads this live
        ' object.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Overload resolution picks this constructor for any ManagementObject argument, including
    ''' those that SMBIOSMemoryCollection and CreateInstance pass, so their wrappers are never
    ''' embedded.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        ' Accepts the object when its __CLASS equals Win32_SMBIOSMemory, ignoring case, or when
        ' that name appears in its __DERIVATION array. Otherwise no field is set and
        ' ArgumentException is thrown.
        If CheckIfProperClass(theObject) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Same class test as the ManagementObject constructor, but the object is kept as embedded:
    ''' PrivateLateBoundObject stays Nothing, and Put is never called on the wrapped object from
    ''' this class.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        If CheckIfProperClass(theObject) = True Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            ' This flag sends Scope, Path, CommitObject, Reset, SetPowerState and the
            ' NumberOfBlocks writers down their branches that skip WMI.
            isEmbedded = true
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
#Region "Property Declarations"
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A constant, unlike ManagementClassName, so it does not follow the namespace of the
            ' scope the wrapped object actually uses.
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the constant name so that a result exists before curObj is set, which is
            ' the case during the class check in the path constructor.
            Dim strRet As String = CreatedClassName
            ' When curObj has no ClassPath, the __CLASS indexer is not read, and the constant is
            ' returned.
            If (curObj IsNot Nothing) AndAlso (curObj.ClassPath IsNot Nothing) Then
                strRet = CStr(curObj("__CLASS"))
                ' An empty or missing __CLASS also falls back to the constant, so this property
                ' never returns Nothing.
                If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
                    strRet = CreatedClassName
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Returns whichever object curObj refers to, embedded or live, so callers can reach
            ' WMI properties that this class does not wrap.
            Return curObj
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
            ' An embedded wrapper has no ManagementObject, so it reports no scope.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            ' An assignment on an embedded wrapper is ignored without any error.
            If (isEmbedded = false) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <Browsable(true)>  _
    Public Property Path() As ManagementPath
        Get
            ' Embedded wrappers have no path of their own, so Nothing is returned for them.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' By now curObj is set, so the new path is checked against the class of the object
            ' currently wrapped. A path for an unrelated class throws before the ManagementObject
            ' is changed. On an embedded wrapper the assignment is ignored.
            If (isEmbedded = false) Then
                ' A Nothing scope is passed, so when the path's class name does not match
                ' directly, the check builds a new ManagementObject for the path with the default
                ' scope and tests its class and derivation.
                If (CheckIfProperClass(Nothing, value, Nothing) = true) Then
                    PrivateLateBoundObject.Path = value
                Else
                    Throw New ArgumentException("Class name does not match.")
                End If
            End If
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' One value shared by all instances and used by GetInstances and CreateInstance. When
            ' it is Nothing, those methods build a new scope on root\CimV2 for each call and never
            ' store it here.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsAccessNull() As Boolean
        Get
            ' Access returns Unknown (0) both for a missing value and for a stored 0, so this is
            ' the only way to tell them apart. ShouldSerializeAccess relies on it.
            If (curObj("Access") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Access describes whether the media is readable (value=1), writeable (value=2), or both "& _ 
        "(value=3). ""Unknown"" (0) and ""Write Once"" (4) can also be defined.")>  _
    Public ReadOnly Property Access() As AccessValues
        Get
            If (curObj("Access") Is Nothing) Then
                Return CType(Convert.ToInt32(0),AccessValues)
            Else
                ' Convert.ToInt32 accepts whatever numeric type WMI boxed. The cast to
                ' AccessValues does not check range, so a stored 7, for example, comes back as an
                ' enum value with no name.
                Return CType(Convert.ToInt32(curObj("Access")),AccessValues)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The AdditionalErrorData property contains additional error information. An example "& _ 
        "is ECC Syndrome, or the return of the check bits if a CRC-based ErrorMethodology"& _ 
        " is used. In the latter case, if a single bit error is recognized and the CRC a"& _ 
        "lgorithm is known, it is possible to determine the exact bit that failed. This "& _ 
        "type of data (ECC Syndrome, Check Bit, Parity Bit data, or other vendor-supplied"& _ 
        " information) is included in this field. This property is used only when the Er"& _ 
        "rorInfo property is not equal to 3.")>  _
    Public ReadOnly Property AdditionalErrorData() As Byte()
        Get
            ' No Is*Null partner exists for this array. A missing value returns Nothing, and no
            ' empty array is put in its place.
            Return CType(curObj("AdditionalErrorData"),Byte())
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsAvailabilityNull() As Boolean
        Get
            ' Lets callers tell a missing Availability from the INVALID_ENUM_VALUE that the getter
            ' returns for it.
            If (curObj("Availability") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The availability and status of the device.  For example, the Availability proper"& _ 
        "ty indicates that the device is running and has full power (value=3), or is in "& _ 
        "a warning (4), test (5), degraded (10) or power save state (values 13-15 and 17)"& _ 
        ". Regarding the power saving states, these are defined as follows: Value 13 (""P"& _ 
        "ower Save - Unknown"") indicates that the device is known to be in a power save "& _ 
        "mode, but its exact status in this mode is unknown; 14 (""Power Save - Low Power"& _ 
        " Mode"") indicates that the device is in a power save state but still functionin"& _ 
        "g, and may exhibit degraded performance; 15 (""Power Save - Standby"") describes"& _ 
        " that the device is not functioning but could be brought to full power 'quickly"& _ 
        "'; and value 17 (""Power Save - Warning"") indicates that the device is in a war"& _ 
        "ning state, though also in a power save mode.")>  _
    Public ReadOnly Property Availability() As AvailabilityValues
        Get
            If (curObj("Availability") Is Nothing) Then
                ' A missing Availability becomes 0, which this enum names only INVALID_ENUM_VALUE.
                ' That is distinct from Unknown, which is 2.
                Return CType(Convert.ToInt32(0),AvailabilityValues)
            Else
                Return CType(Convert.ToInt32(curObj("Availability")),AvailabilityValues)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsBlockSizeNull() As Boolean
        Get
            If (curObj("BlockSize") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Size in bytes of the blocks which form this StorageExtent. If variable block size, "& _ 
        "then the maximum block size in bytes should be specified. If the block size is u"& _ 
        "nknown or if a block concept is not valid (for example, for Aggregate Extents, "& _ 
        "Memory or LogicalDisks), enter a 1.")>  _
    Public ReadOnly Property BlockSize() As ULong
        Get
            ' A missing BlockSize reads as 0, which cannot be told from a stored 0 without
            ' IsBlockSizeNull.
            If (curObj("BlockSize") Is Nothing) Then
                Return Convert.ToUInt64(0)
            Else
                ' CType converts the boxed WMI value to ULong at run time, so the full unsigned
                ' 64-bit range is returned without going through a signed type.
                Return CType(curObj("BlockSize"),ULong)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Caption property is a short textual description (one-line string) of the obj"& _ 
        "ect.")>  _
    Public ReadOnly Property Caption() As String
        Get
            ' String properties have no Is*Null partner: CStr of a missing value gives Nothing,
            ' which callers must handle themselves.
            Return CStr(curObj("Caption"))
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
        Get
            If (curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Indicates the Win32 Configuration Manager error code.  The following values may "& _ 
        "be returned: "&vbLf &"0"&vbTab &"This device is working properly. "&vbLf &"1"&vbTab &"This d"& _ 
        "evice is not configured correctly. "&vbLf &"2"&vbTab &"Windows cannot load the"& _ 
        " driver for this device. "&vbLf &"3"&vbTab &"The driver for this device might be corrupte"& _ 
        "d, or your system may be running low on memory or other resources. "&vbLf &"4"&vbTab &"This de"& _ 
        "vice is not working properly. One of its drivers or your registry might be corr"& _ 
        "upted. "&vbLf &"5"&vbTab &"The driver for this device needs a resource that Windows c"& _ 
        "annot manage. "&vbLf &"6"&vbTab &"The boot configuration for this device conflicts wi"& _ 
        "th other devices. "&vbLf &"7"&vbTab &"Cannot filter. "&vbLf &"8"&vbTab &"The dri"& _ 
        "ver loader for the device is missing. "&vbLf &"9"&vbTab &"This device is not working prope"& _ 
        "rly because the controlling firmware is reporting the resources for the device "& _ 
        "incorrectly. "&vbLf &"10"&vbTab &"This device cannot start. "&vbLf &"11"&vbTab &"This device faile"& _ 
        "d. "&vbLf &"12"&vbTab &"This device cannot find enough free resources that it can u"& _ 
        "se. "&vbLf &"13"&vbTab &"Windows cannot verify this device's resources. "&vbLf &"14"&vbTab &"This d"& _ 
        "evice cannot work properly until you restart your computer. "&vbLf &"15"&vbTab &"This devic"& _ 
        "e is not working properly because there is probably a re-enumeration problem. "&vbLf &"16"&vbTab &"Windo"& _ 
        "ws cannot identify all the resources this device uses. "&vbLf &"17"&vbTab &"This device is as"& _ 
        "king for an unknown resource type. "&vbLf &"18"&vbTab &"Reinstall the drivers for this devic"& _ 
        "e. "&vbLf &"19"&vbTab &"Your registry might be corrupted. "&vbLf &"20"&vbTab &"Failure usi"& _ 
        "ng the VxD loader. "&vbLf &"21"&vbTab &"System failure: Try changing the driver for this dev"& _ 
        "ice. If that does not work, see your hardware documentation. Windows is removing"& _ 
        " this device. "&vbLf &"22"&vbTab &"This device is disabled. "&vbLf &"23"&vbTab &"System failure: Try c"& _ 
        "hanging the driver for this device. If that doesn't work, see your hardware docu"& _ 
        "mentation. "&vbLf &"24"&vbTab &"This device is not present, is not working properly, or does not"& _ 
        " have all its drivers installed. "&vbLf &"25"&vbTab &"Windows is still setting up this device. "&vbLf &"26"&vbTab &"Windows is still set"& _ 
        "ting up this device. "&vbLf &"27"&vbTab &"This device does not have valid log configuratio"& _ 
        "n. "&vbLf &"28"&vbTab &"The drivers for this device are not installed. "&vbLf &"29"&vbTab &"This device is disa"& _ 
        "bled because the firmware of the device did not give it the required resources. "& _ 
        vbLf &"30"&vbTab &"This device is using an Interrupt Request (IRQ) resource that "& _ 
        "another device is using. "&vbLf &"31"&vbTab &"This device is not working properly because Wind"& _ 
        "ows cannot load the drivers required for this device.")>  _
    Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
        Get
            If (curObj("ConfigManagerErrorCode") Is Nothing) Then
                ' Int64 conversion because ConfigManagerErrorCodeValues is declared As Long. A
                ' missing value maps to code 0, the same code as a working device, so check
                ' IsConfigManagerErrorCodeNull first.
                Return CType(Convert.ToInt64(0),ConfigManagerErrorCodeValues)
            Else
                Return CType(Convert.ToInt64(curObj("ConfigManagerErrorCode")),ConfigManagerErrorCodeValues)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
        Get
            If (curObj("ConfigManagerUserConfig") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Indicates whether the device is using a user-defined configuration.")>  _
    Public ReadOnly Property ConfigManagerUserConfig() As Boolean
        Get
            If (curObj("ConfigManagerUserConfig") Is Nothing) Then
                ' Convert.ToBoolean(0) is False, so a missing flag reads as False, the same as a
                ' stored False.
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("ConfigManagerUserConfig"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsCorrectableErrorNull() As Boolean
        Get
            ' Needed because CorrectableError reads False both when the value is missing and when
            ' it is stored as False.
            If (curObj("CorrectableError") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("CorrectableError property indicates whether the most recent error was correctable"& _ 
        ". This property is not used if ErrorInfo is set to 3."&vbLf &"Values: "& _ 
        "TRUE or FALSE.  If TRUE, the error is correctable."),  _
     TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property CorrectableError() As Boolean
        Get
            If (curObj("CorrectableError") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("CorrectableError"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("CreationClassName indicates the name of the class or the subclass used in the cre"& _ 
        "ation of an instance. When used with the other key properties of this class, th"& _ 
        "is property allows all instances of this class and its subclasses to be uniquely"& _ 
        " identified.")>  _
    Public ReadOnly Property CreationClassName() As String
        Get
            ' Returns Nothing when the value is missing, like the other string getters.
            Return CStr(curObj("CreationClassName"))
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Description property provides a textual description of the object. ")>  _
    Public ReadOnly Property Description() As String
        Get
            Return CStr(curObj("Description"))
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("DeviceID is an address or other identifying information to uniquely name the logic"& _ 
        "al device.")>  _
    Public ReadOnly Property DeviceID() As String
        Get
            ' Read straight from the wrapped object, with no conversion beyond CStr.
            Return CStr(curObj("DeviceID"))
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsEndingAddressNull() As Boolean
        Get
            If (curObj("EndingAddress") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The EndingAddress property specifies the ending address referenced by an application"& _ 
        " or operating system. This memory address is mapped by a memory controller for t"& _ 
        "his memory object.")>  _
    Public ReadOnly Property EndingAddress() As ULong
        Get
            ' Missing reads as 0. IsEndingAddressNull separates that from a stored 0.
            If (curObj("EndingAddress") Is Nothing) Then
                Return Convert.ToUInt64(0)
            Else
                Return CType(curObj("EndingAddress"),ULong)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsErrorAccessNull() As Boolean
        Get
            If (curObj("ErrorAccess") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The ErrorAccess property indicates the memory access operation that caused the las"& _ 
        "t error. This property is valid only when ErrorInfo is not set to 3.")>  _
    Public ReadOnly Property ErrorAccess() As ErrorAccessValues
        Get
            ' A missing ErrorAccess becomes 0, which is INVALID_ENUM_VALUE in ErrorAccessValues,
            ' not Unknown (2).
            If (curObj("ErrorAccess") Is Nothing) Then
                Return CType(Convert.ToInt32(0),ErrorAccessValues)
            Else
                Return CType(Convert.ToInt32(curObj("ErrorAccess")),ErrorAccessValues)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsErrorAddressNull() As Boolean
        Get
            If (curObj("ErrorAddress") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The ErrorAddress property specifies the address of the last memory error. This pr"& _ 
        "operty is used only when ErrorInfo is not set to 3.")>  _
    Public ReadOnly Property ErrorAddress() As ULong
        Get
            ' Same null-to-0 rule as the other ULong getters. Use IsErrorAddressNull to tell a
            ' missing address from address 0.
            If (curObj("ErrorAddress") Is Nothing) Then
                Return Convert.ToUInt64(0)
            Else
                Return CType(curObj("ErrorAddress"),ULong)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsErrorClearedNull() As Boolean
        Get
            If (curObj("ErrorCleared") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("ErrorCleared is a boolean property indicating that the error reported in LastErro"& _ 
        "rCode property is now cleared.")>  _
    Public ReadOnly Property ErrorCleared() As Boolean
        Get
            ' A missing ErrorCleared reads as False.
            If (curObj("ErrorCleared") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("ErrorCleared"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The ErrorData property contains data captured from the last memory access with an "& _ 
        "error. The data occupies the first n octets of the array necessary to hold the "& _ 
        "number of bits specified by the ErrorTransferSize property. If ErrorTransferSize"& _ 
        " is 0, then this property is not used.")>  _
    Public ReadOnly Property ErrorData() As Byte()
        Get
            ' Returns the stored array or Nothing. No length is checked here against
            ' ErrorTransferSize.
            Return CType(curObj("ErrorData"),Byte())
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsErrorDataOrderNull() As Boolean
        Get
            If (curObj("ErrorDataOrder") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The ErrorDataOrder property indicates the ordering for data stored in the ErrorDat"& _ 
        "a property. This property is used only when ErrorTransferSize is 0.")>  _
    Public ReadOnly Property ErrorDataOrder() As ErrorDataOrderValues
        Get
            If (curObj("ErrorDataOrder") Is Nothing) Then
                ' For this enum 0 is a named member, Unknown, so a missing value and a stored
                ' Unknown read the same here.
                Return CType(Convert.ToInt32(0),ErrorDataOrderValues)
            Else
                Return CType(Convert.ToInt32(curObj("ErrorDataOrder")),ErrorDataOrderValues)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("ErrorDescription is a free-form string supplying more information about the error "& _ 
        "recorded in LastErrorCode property, and information on any corrective actions t"& _ 
        "hat may be taken.")>  _
    Public ReadOnly Property ErrorDescription() As String
        Get
            ' Free-form text, returned as stored or Nothing.
            Return CStr(curObj("ErrorDescription"))
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsErrorInfoNull() As Boolean
        Get
            If (curObj("ErrorInfo") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The ErrorInfo property contains an integer enumeration describing the type of erro"& _ 
        "r that occurred most recently.  The values, 12-14 are not used with this propert"& _ 
        "y. These values indicate whether an error is correctable but this information i"& _ 
        "s found in the CorrectableError property.")>  _
    Public ReadOnly Property ErrorInfo() As ErrorInfoValues
        Get
            ' A missing ErrorInfo becomes INVALID_ENUM_VALUE (0). Any stored value, including ones
            ' outside the enum, passes through the unchecked cast.
            If (curObj("ErrorInfo") Is Nothing) Then
                Return CType(Convert.ToInt32(0),ErrorInfoValues)
            Else
                Return CType(Convert.ToInt32(curObj("ErrorInfo")),ErrorInfoValues)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The ErrorMethodology property specifies the types of error checking used by the me"& _ 
        "mory hardware.")>  _
    Public ReadOnly Property ErrorMethodology() As String
        Get
            Return CStr(curObj("ErrorMethodology"))
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsErrorResolutionNull() As Boolean
        Get
            If (curObj("ErrorResolution") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The ErrorResolution property specifies the amount of data actually determined to c"& _ 
        "ause the error. This property is unused when the ErrorInfo property is set to 3"& _ 
        ".")>  _
    Public ReadOnly Property ErrorResolution() As ULong
        Get
            ' Same null-to-0 rule as the other ULong getters.
            If (curObj("ErrorResolution") Is Nothing) Then
                Return Convert.ToUInt64(0)
            Else
                Return CType(curObj("ErrorResolution"),ULong)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsErrorTimeNull() As Boolean
        Get
            If (curObj("ErrorTime") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The ErrorTime property contains the time that the last memory error occurred. This"& _ 
        " property is valid only when ErrorInfo is not set to 3.")>  _
    Public ReadOnly Property ErrorTime() As System.DateTime
        Get
            ' The value is held as a DMTF string. ToDateTime throws ArgumentOutOfRangeException
            ' when it is not exactly 25 characters or a field fails to parse, so reading this
            ' property can throw. A missing value returns DateTime.MinValue without calling
            ' ToDateTime.
            If (Not (curObj("ErrorTime")) Is Nothing) Then
                Return ToDateTime(CStr(curObj("ErrorTime")))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsErrorTransferSizeNull() As Boolean
        Get
            If (curObj("ErrorTransferSize") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The ErrorTransferSize property specifies the size of the data (containing the last"& _ 
        " error) being transferred. This property is set to 0 if there is no error.")>  _
    Public ReadOnly Property ErrorTransferSize() As UInteger
        Get
            ' UInteger, 0 when missing.
            If (curObj("ErrorTransferSize") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType(curObj("ErrorTransferSize"),UInteger)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (curObj("InstallDate") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The InstallDate property is datetime value indicating when the object was installe"& _ 
        "d. A lack of a value does not indicate that the object is not installed.")>  _
    Public ReadOnly Property InstallDate() As System.DateTime
        Get
            ' Same DMTF parsing and MinValue fallback as ErrorTime, including the shift into the
            ' local zone's offset.
            If (Not (curObj("InstallDate")) Is Nothing) Then
                Return ToDateTime(CStr(curObj("InstallDate")))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsLastErrorCodeNull() As Boolean
        Get
            If (curObj("LastErrorCode") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("LastErrorCode captures the last error code reported by the logical device.")>  _
    Public ReadOnly Property LastErrorCode() As UInteger
        Get
            ' 0 when missing. Use IsLastErrorCodeNull to tell that apart from a stored 0.
            If (curObj("LastErrorCode") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType(curObj("LastErrorCode"),UInteger)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Name property defines the label by which the object is known. When subclassed,"& _ 
        " the Name property can be overridden to be a Key property.")>  _
    Public ReadOnly Property Name() As String
        Get
            ' Returns Nothing when the value is missing.
            Return CStr(curObj("Name"))
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNumberOfBlocksNull() As Boolean
        Get
            If (curObj("NumberOfBlocks") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Total number of consecutive blocks, each block the size of the value contained in "& _ 
        "the BlockSize property, which form this storage extent. Total size of the storag"& _ 
        "e extent can be calculated by multiplying the value of the BlockSize property b"& _ 
        "y the value of this property. If the value of BlockSize is 1, this property is t"& _ 
        "he total size of the storage extent.")>  _
    Public Property NumberOfBlocks() As ULong
        Get
            ' Missing reads as 0. The setter below is the only setter for a WMI value in this
            ' class.
            If (curObj("NumberOfBlocks") Is Nothing) Then
                Return Convert.ToUInt64(0)
            Else
                Return CType(curObj("NumberOfBlocks"),ULong)
            End If
        End Get
        Set
            ' The value goes into curObj first, so the getter sees it at once, even when Put is
            ' skipped or throws.
            curObj("NumberOfBlocks") = value
            ' Put runs only for a live wrapper with AutoCommit True. An embedded wrapper keeps the
            ' change in memory only, and with AutoCommit False the change waits for CommitObject.
            If ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The OtherErrorDescription property provides more information when the ErrorInfo pr"& _ 
        "operty is set to 1.")>  _
    Public ReadOnly Property OtherErrorDescription() As String
        Get
            ' Returned as stored or Nothing.
            Return CStr(curObj("OtherErrorDescription"))
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("Indicates the Win32 Plug and Play device ID of the logical device.  Example: *PNP0"& _ 
        "30b")>  _
    Public ReadOnly Property PNPDeviceID() As String
        Get
            ' Returned as stored or Nothing.
            Return CStr(curObj("PNPDeviceID"))
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("Indicates the specific power-related capabilities of the logical device. The array"& _ 
        " values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-explanatory. T"& _ 
        "he value, 3=""Enabled"" indicates that the power management features are currentl"& _ 
        "y enabled but the exact feature set is unknown or the information is unavailabl"& _ 
        "e. ""Power Saving Modes Entered Automatically"" (4) describes that a device can c"& _ 
        "hange its power state based on usage or other criteria. ""Power State Settable"" ("& _ 
        "5) indicates that the SetPowerState method is supported. ""Power Cycling Support"& _ 
        "ed"" (6) indicates that the SetPowerState method can be invoked with the PowerSt"& _ 
        "ate input variable set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indi"& _ 
        "cates that the SetPowerState method can be invoked with the PowerState input var"& _ 
        "iable set to 5 (""Power Cycle"") and the Time parameter set to a specific date and"& _ 
        " time, or interval, for power-on.")>  _
    Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
        Get
            ' A missing array returns Nothing rather than an empty array. An empty WMI array gives
            ' a zero-length result.
            Dim arrEnumVals As System.Array = CType(curObj("PowerManagementCapabilities"),System.Array)
            If (arrEnumVals Is Nothing) Then
                Return Nothing
            End If
            Dim count As Integer = 0
            ' VB array bounds are upper bounds, hence Length - 1. For Length 0 the upper bound is
            ' -1, which declares an empty array.
            Dim arrEnumNames((arrEnumVals.Length) - 1) As PowerManagementCapabilitiesValues
            count = 0
            Do While (count < arrEnumVals.Length)
                ' Each element is read with GetValue, widened through Convert.ToInt32, then cast
                ' without a range check. Values 0 to 7 map to named members, and any other value
                ' passes through as a number.
                arrEnumNames(count) = CType(Convert.ToInt32(arrEnumVals.GetValue(count)),PowerManagementCapabilitiesValues)
                count = (count + 1)
            Loop
            Return arrEnumNames
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
        Get
            ' PowerManagementSupported reads False both when missing and when stored False, so
            ' this separates the two.
            If (curObj("PowerManagementSupported") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Boolean indicating that the Device can be power managed - ie, put into a power sav"& _ 
        "e state. This boolean does not indicate that power management features are curre"& _ 
        "ntly enabled, or if enabled, what features are supported. Refer to the PowerMana"& _ 
        "gementCapabilities array for this information. If this boolean is false, the int"& _ 
        "eger value 1, for the string, ""Not Supported"", should be the only entry in the Po"& _ 
        "werManagementCapabilities array.")>  _
    Public ReadOnly Property PowerManagementSupported() As Boolean
        Get
            ' A missing value reads as False.
            If (curObj("PowerManagementSupported") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("PowerManagementSupported"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("A free form string describing the media and/or its use.")>  _
    Public ReadOnly Property Purpose() As String
        Get
            ' Returned as stored or Nothing.
            Return CStr(curObj("Purpose"))
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsStartingAddressNull() As Boolean
        Get
            If (curObj("StartingAddress") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The StartingAddress property specifies the beginning address referenced by an appl"& _ 
        "ication or the operating system. This memory address is mapped by a memory cont"& _ 
        "roller for this memory object.")>  _
    Public ReadOnly Property StartingAddress() As ULong
        Get
            ' Same null-to-0 rule as EndingAddress.
            If (curObj("StartingAddress") Is Nothing) Then
                Return Convert.ToUInt64(0)
            Else
                Return CType(curObj("StartingAddress"),ULong)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Status property is a string indicating the current status of the object. Variou"& _ 
        "s operational and non-operational statuses can be defined. Operational statuses "& _ 
        "are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be"& _ 
        " functioning properly but predicting a failure in the near future. An example is"& _ 
        " a SMART-enabled hard drive. Non-operational statuses can also be specified. The"& _ 
        "se are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", coul"& _ 
        "d apply during mirror-resilvering of a disk, reload of a user permissions list, "& _ 
        "or other administrative work. Not all such work is on-line, yet the managed elem"& _ 
        "ent is neither ""OK"" nor in one of the other states.")>  _
    Public ReadOnly Property Status() As String
        Get
            ' Returned as stored or Nothing.
            Return CStr(curObj("Status"))
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsStatusInfoNull() As Boolean
        Get
            If (curObj("StatusInfo") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("StatusInfo is a string indicating whether the logical device is in an enabled (val"& _ 
        "ue = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this pr"& _ 
        "operty does not apply to the logical device, the value, 5 (""Not Applicable""), s"& _ 
        "hould be used.")>  _
    Public ReadOnly Property StatusInfo() As StatusInfoValues
        Get
            If (curObj("StatusInfo") Is Nothing) Then
                ' A missing StatusInfo becomes INVALID_ENUM_VALUE (0).
                Return CType(Convert.ToInt32(0),StatusInfoValues)
            Else
                Return CType(Convert.ToInt32(curObj("StatusInfo")),StatusInfoValues)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The scoping System's CreationClassName.")>  _
    Public ReadOnly Property SystemCreationClassName() As String
        Get
            ' Returned as stored or Nothing.
            Return CStr(curObj("SystemCreationClassName"))
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsSystemLevelAddressNull() As Boolean
        Get
            If (curObj("SystemLevelAddress") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The SystemLevelAddress property indicates whether the address information in the E"& _ 
        "rrorAddress property is a system-level address (TRUE) or a physical address (FAL"& _ 
        "SE). This property is used only when ErrorInfo is not set to 3."&vbLf &"Value"& _ 
        "s: TRUE or FALSE. If TRUE, ErrorAddress contains a system-level address.")>  _
    Public ReadOnly Property SystemLevelAddress() As Boolean
        Get
            ' A missing value reads as False, the same as a physical address.
            If (curObj("SystemLevelAddress") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("SystemLevelAddress"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The scoping System's Name.")>  _
    Public ReadOnly Property SystemName() As String
        Get
            ' Returned as stored or Nothing.
            Return CStr(curObj("SystemName"))
        End Get
    End Property
#End Region
    
#Region "Private helper methods for underlying WMI object initialization"
    ''' <summary>
    ''' First compares the path's ClassName with ManagementClassName, ignoring case under the
    ''' invariant culture. On a mismatch it builds a ManagementObject for the path and uses the
    ''' object check below, which also accepts subclasses through __DERIVATION. A path naming a
    ''' class derived from Win32_SMBIOSMemory fails the first test but passes the second.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' Accepts an exact class match first. Otherwise it walks __DERIVATION, the list of ancestor
    ''' class names, and returns True at the first case-insensitive match. It returns False when the
    ''' array is missing or no entry matches.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Cast to System.Array, and each entry read with GetValue and CStr, so the loop does
            ' not depend on the array's element type.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                Do While (count < parentClasses.Length)
                    If (String.Compare(CStr(parentClasses.GetValue(count)), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return false
    End Function
#End Region
    
#Region "ShouldSerialize<property> - Methods for indicating what properties to serialize"
    ''' <summary>
    ''' A PropertyDescriptor finds these private methods by the ShouldSerialize&lt;Name&gt; naming
    ''' convention. Each returns True exactly when the WMI value is present.
    ''' WMIValueTypeConverter.ConvertTo uses that answer to show an empty string for a missing value
    ''' instead of the 0 or False default.
    ''' </summary>
    Private Function ShouldSerializeAccess() As Boolean
        If (Me.IsAccessNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Keeps a missing Availability from being written or shown as INVALID_ENUM_VALUE.
    ''' </summary>
    Private Function ShouldSerializeAvailability() As Boolean
        If (Me.IsAvailabilityNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeBlockSize() As Boolean
        If (Me.IsBlockSizeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
        If (Me.IsConfigManagerErrorCodeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
        If (Me.IsConfigManagerUserConfigNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeCorrectableError() As Boolean
        If (Me.IsCorrectableErrorNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeEndingAddress() As Boolean
        If (Me.IsEndingAddressNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeErrorAccess() As Boolean
        If (Me.IsErrorAccessNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeErrorAddress() As Boolean
        If (Me.IsErrorAddressNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeErrorCleared() As Boolean
        If (Me.IsErrorClearedNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeErrorDataOrder() As Boolean
        If (Me.IsErrorDataOrderNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeErrorInfo() As Boolean
        If (Me.IsErrorInfoNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeErrorResolution() As Boolean
        If (Me.IsErrorResolutionNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Converts a DMTF datetime string to a System.DateTime object.
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As System.DateTime
        ' Each field starts as the matching part of DateTime.MinValue. A field written as
        ' asterisks, the DMTF wildcard, therefore leaves year 1, month 1, day 1 or a zero time
        ' part.
        Dim year As Integer = System.DateTime.MinValue.Year
        Dim month As Integer = System.DateTime.MinValue.Month
        Dim day As Integer = System.DateTime.MinValue.Day
        Dim hour As Integer = System.DateTime.MinValue.Hour
        Dim minute As Integer = System.DateTime.MinValue.Minute
        Dim second As Integer = System.DateTime.MinValue.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim parsedDate As System.DateTime = System.DateTime.MinValue
        Dim tempString As String = String.Empty
        ' Nothing, empty and wrong-length input all throw the same ArgumentOutOfRangeException.
        ' The layout is exactly 25 characters: 14 digits, a period, 6 microsecond digits, a sign
        ' and 3 offset-minute digits.
        If (dmtf Is Nothing) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (dmtf.Length = 0) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (dmtf.Length <> 25) Then
            Throw New ArgumentOutOfRangeException
        End If
        Try
            ' Fixed positions in that layout: 0-3 year, 4-5 month, 6-7 day, 8-9 hour, 10-11 minute
            ' and 12-13 second. Index 14, the period, is skipped.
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
            ' Microseconds at positions 15-20 become ticks at 10 ticks each, since
            ' TicksPerMillisecond / 1000 is 10. For example, 123456 microseconds give 1234560
            ' ticks.
            tempString = dmtf.Substring(15, 6)
            If ("******" <> tempString) Then
                ' In VB, / is floating-point division, so the product is a Double that CLng rounds
                ' back to Long.
                ticks = CLng(Long.Parse(tempString) * (System.TimeSpan.TicksPerMillisecond / 1000))
            End If
            ' Integer.Parse accepts a leading minus sign, so this rejects fields such as -1 that
            ' parsed but cannot be a date part.
            If ((year < 0) OrElse (month < 0) OrElse (day < 0) OrElse (hour < 0) OrElse (minute < 0) OrElse (minute < 0) OrElse (second < 0) OrElse (ticks < 0)) Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch ex As Exception
            ' Any parse failure, including non-digit text, is thrown again as
            ' ArgumentOutOfRangeException without the inner exception, so callers see one
            ' exception type for all malformed input.
            Throw New ArgumentOutOfRangeException
        End Try
        ' Runs outside the Try, so the DateTime constructor's own range checks apply directly. A
        ' month of 13 passes the sign test above but throws ArgumentOutOfRangeException here.
        parsedDate = New System.DateTime(year, month, day, hour, minute, second, 0)
        parsedDate = parsedDate.AddTicks(ticks)
        ' The local offset is taken for the parsed moment itself, so any daylight-saving shift in
        ' force at that moment is included.
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(parsedDate)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' Whole minutes of the local UTC offset. CLng rounds the Double quotient.
        Dim OffsetMins As Long = CLng(tickOffset.Ticks / System.TimeSpan.TicksPerMinute)
        ' Only the three digits are tested for the wildcard. When they are present, four
        ' characters from index 21 are read so that the sign goes to Integer.Parse as well, as in
        ' +060 or -300.
        tempString = dmtf.Substring(22, 3)
        If (tempString <> "***") Then
            tempString = dmtf.Substring(21, 4)
            Try
                UTCOffset = Integer.Parse(tempString)
            Catch ex As Exception
                Throw New ArgumentOutOfRangeException
            End Try
            ' Moves from the string's offset to the local one. With the string at +060 and the
            ' local zone at +120 minutes, 60 minutes are added, giving the same instant as local
            ' time. A wildcard offset leaves the value as parsed.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            parsedDate = parsedDate.AddMinutes(CType(OffsetToBeAdjusted, Double))
        End If
        ' The result is built without a DateTimeKind, so its Kind is Unspecified even though it
        ' has been moved to local time.
        Return parsedDate
    End Function
    
    ' Converts a System.DateTime object to a DMTF datetime string.
    Public Shared Function ToDmtfDateTime(ByVal [date] As System.DateTime) As String
        ' Builds the same 25-character layout that ToDateTime reads back.
        Dim utcString As String = String.Empty
        ' The offset written into the string is the local zone's offset for this value, taken from
        ' System.TimeZone.CurrentTimeZone.
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CLng(tickOffset.Ticks / System.TimeSpan.TicksPerMinute)
        ' The offset field holds only three digits. An offset beyond 999 minutes is therefore not
        ' written: the value is converted to UTC and stamped +000 instead.
        If (System.Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            ' A non-negative offset is padded to three digits. For example, 60 minutes gives +060.
            If (tickOffset.Ticks >= 0) Then
                utcString = ("+" & (tickOffset.Ticks / System.TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c))
            Else
                ' For a negative offset the minus sign is cut from the text and put back in front
                ' of the padded digits. For example, -60 becomes 60, padded to -060.
                Dim strTemp As String = OffsetMins.ToString
                utcString = ("-" & strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c))
            End If
        End If
        ' Each component is zero-padded to its fixed width so that the positions match the
        ' substrings ToDateTime reads.
        Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, "0"c)
        dmtfDateTime = (dmtfDateTime & [date].Month.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime & [date].Day.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime & [date].Hour.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime & [date].Minute.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime & [date].Second.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime & ".")
        ' dtTemp is the same moment cut to the whole second, so subtracting its ticks leaves only
        ' the fraction below one second.
        Dim dtTemp As System.DateTime = New System.DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Ticks past the whole second, times 1000 over TicksPerMillisecond, is the tick count
        ' divided by 10, which gives microseconds. For example, 1234560 leftover ticks give
        ' 123456. Sub-microsecond ticks are dropped.
        Dim microsec As Long = ((([date].Ticks - dtTemp.Ticks) * 1000) \ System.TimeSpan.TicksPerMillisecond)
        Dim strMicrosec As String = microsec.ToString
        ' The remainder is under one second, so microsec is at most 999999, which is six digits.
        ' The cut only limits the width.
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        dmtfDateTime = (dmtfDateTime & strMicrosec.PadLeft(6, "0"c))
        ' The offset comes last: 14 digits, the period, 6 digits and 4 offset characters make the
        ' 25 that ToDateTime requires.
        dmtfDateTime = (dmtfDateTime & utcString)
        Return dmtfDateTime
    End Function
    
    Private Function ShouldSerializeErrorTime() As Boolean
        If (Me.IsErrorTimeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeErrorTransferSize() As Boolean
        If (Me.IsErrorTransferSizeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeInstallDate() As Boolean
        If (Me.IsInstallDateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeLastErrorCode() As Boolean
        If (Me.IsLastErrorCodeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Also consulted by the designer before ResetNumberOfBlocks is offered, since both follow the
    ''' per-property naming convention.
    ''' </summary>
    Private Function ShouldSerializeNumberOfBlocks() As Boolean
        If (Me.IsNumberOfBlocksNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Follows the Reset&lt;Name&gt; convention that a PropertyDescriptor uses to clear a value. It
    ''' stores Nothing into the property, so IsNumberOfBlocksNull becomes True. It then commits
    ''' under the same rule as the NumberOfBlocks setter.
    ''' </summary>
    Private Sub ResetNumberOfBlocks()
        curObj("NumberOfBlocks") = Nothing
        If ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Function ShouldSerializePowerManagementSupported() As Boolean
        If (Me.IsPowerManagementSupportedNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeStartingAddress() As Boolean
        If (Me.IsStartingAddressNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeStatusInfo() As Boolean
        If (Me.IsStatusInfoNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeSystemLevelAddress() As Boolean
        If (Me.IsSystemLevelAddressNull = false) Then
            Return true
        End If
        Return false
    End Function
#End Region
    
#Region "Method for calling Put() on the embedded object"
    ''' <summary>
    ''' The way to save changes made while AutoCommit is False. On an embedded wrapper it does
    ''' nothing, since there is no ManagementObject to Put.
    ''' </summary>
    <Browsable(true)>  _
    Public Sub CommitObject()
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
#End Region
    
#Region "Static method definitions"
    ''' <summary>
    ''' Joins the namespace and class with a colon, the WMI path form for a class.
    ''' </summary>
    Private Shared Function ConstructPath() As String
        Dim strPath As String = "root\CimV2:Win32_SMBIOSMemory"
        Return strPath
    End Function
    
    ' Enumerates all instances of the current class and returns them in a collection
    Public Shared Function GetInstances() As SMBIOSMemoryCollection
        ' The CType casts pick this overload. A bare Nothing as the second argument would fit the
        ' EnumerationOptions, String and String() overloads alike.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    ' Enumerates all instances that match with the condition specified
    Public Shared Function GetInstances(ByVal condition As String) As SMBIOSMemoryCollection
        ' Forwards to the query overload with no scope and no property list, so the scope falls
        ' back to StaticScope or a new default.
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    ' Enumerates only with the values specified in the selectedProperties array
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As SMBIOSMemoryCollection
        ' A Nothing condition means the query has no WHERE clause, so every instance is returned
        ' with only the listed properties.
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    ' Enumerates only with the values specified in the condition with selectedProperties set
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SMBIOSMemoryCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As SMBIOSMemoryCollection
        ' Scope is chosen in this order: the argument, then StaticScope, then a new scope on
        ' root\CimV2. The new scope is built for this call only and never stored.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath
        pathObj.ClassName = "Win32_SMBIOSMemory"
        pathObj.NamespacePath = "root\CimV2"
        ' Enumerates through a ManagementClass for Win32_SMBIOSMemory instead of a query, so no
        ' condition or property list applies here.
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Options the caller supplies are used as given. Only the default options get
        ' EnsureLocatable True, which asks WMI to return each instance with the path needed to
        ' write it back or delete it.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        ' Results are wrapped lazily: the collection turns each ManagementObject into an
        ' SMBIOSMemory only when it is read through the enumerator or CopyTo.
        Return New SMBIOSMemoryCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As SMBIOSMemoryCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As SMBIOSMemoryCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Builds a WQL SELECT over Win32_SMBIOSMemory. A Nothing condition adds no WHERE clause, and a
    ''' Nothing property list selects all properties.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SMBIOSMemoryCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SMBIOSMemory", condition, selectedProperties))
        ' Unlike the EnumerationOptions overload, the options here are always new with
        ' EnsureLocatable True, and no parameter changes them.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New SMBIOSMemoryCollection(ObjectSearcher.Get)
    End Function
    
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As SMBIOSMemory
        Dim mgmtScope As ManagementScope = Nothing
        ' Same scope choice as GetInstances, but it uses CreatedWmiNamespace for the new scope.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a new, unsaved instance, so nothing exists in WMI
        ' until Put runs, through CommitObject or an auto-committed setter.
        Return New SMBIOSMemory(tmpMgmtClass.CreateInstance)
    End Function
    
    <Browsable(true)>  _
    Public Sub Delete()
        ' Deletes the WMI instance that the wrapped ManagementObject refers to. It has no
        ' isEmbedded check, unlike the other members that use PrivateLateBoundObject.
        PrivateLateBoundObject.Delete
    End Sub
#End Region
    
    ''' <summary>
    ''' On a live wrapper, calls the WMI method Reset with no input parameters and returns its
    ''' ReturnValue as UInteger. An embedded wrapper returns 0 without calling WMI, which looks the
    ''' same as a ReturnValue of 0.
    ''' </summary>
    Public Function Reset() As UInteger
        If (isEmbedded = false) Then
            Dim inParams As ManagementBaseObject = Nothing
            Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Reset", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function
    
    Public Function SetPowerState(ByVal PowerState As UShort, ByVal Time As System.DateTime) As UInteger
        If (isEmbedded = false) Then
            Dim inParams As ManagementBaseObject = Nothing
            ' GetMethodParameters supplies an in-parameter object already shaped for
            ' SetPowerState, so only the two named fields need to be set.
            inParams = PrivateLateBoundObject.GetMethodParameters("SetPowerState")
            inParams("PowerState") = PowerState
            ' WMI takes datetimes as DMTF strings, so Time goes through ToDmtfDateTime with the
            ' local zone's offset for that value.
            inParams("Time") = ToDmtfDateTime(Time)
            Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)
            ' Convert.ToUInt32 turns a missing ReturnValue into 0. As with Reset, an embedded
            ' wrapper also returns 0 without calling WMI.
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function
    
#Region "Enumerator implementation for enumerating instances of the class"
    ''' <summary>
    ''' Keeps the ManagementObjectCollection it is given and presents each element as an
    ''' SMBIOSMemory. Count and IsSynchronized come straight from that collection.
    ''' </summary>
    Public Class SMBIOSMemoryCollection
        Implements ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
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
                ' Returns the wrapper itself, not the SyncRoot of the inner collection, so locking
                ' on it does not coordinate with code that locks the ManagementObjectCollection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' The array first receives ManagementObjects, then each copied slot is replaced by a wrapper.
            ' Its element type must therefore accept both, as Object does.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            ' Covers exactly the Count slots just filled, starting at index, and replaces each
            ' ManagementObject there with a new wrapper. For example, index 2 and Count 3 rewrite
            ' slots 2, 3 and 4.
            Do While (i < (index + ObjectCollection.Count))
                array.SetValue(New SMBIOSMemory(CType(array.GetValue(i),ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Each call wraps a new enumerator over the inner collection, so separate loops do not
            ' share a position.
            Return New SMBIOSMemoryEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        Public Class SMBIOSMemoryEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Every read of Current builds a new SMBIOSMemory and reruns the constructor's
                    ' class check. Two reads at the same position therefore give different wrapper
                    ' objects.
                    Return New SMBIOSMemory(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Advancing and resetting go straight to the inner enumerator; only Current adds
                ' the wrapping.
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
#End Region
    
#Region "TypeConverter implementation for properties with value map qualifier"
    ''' <summary>
    ''' Passes every call to the default converter for the property's type, except ConvertTo, which
    ''' turns a value that should not be serialized into an empty string.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            ' The TypeConverter attribute machinery passes the property's type to this
            ' constructor, so the base converter matches the enum, ULong, Boolean or DateTime
            ' property it decorates.
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overloads Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overloads Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overloads Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overloads Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overloads Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' ShouldSerializeValue reaches the matching private ShouldSerialize method, which
            ' returns False for a missing WMI value. A missing Availability, for example, shows as
            ' blank instead of INVALID_ENUM_VALUE. Without a context, the base conversion always
            ' runs.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
#End Region
    
#Region "ManagementSystemPropertiesHelper class defining system property wrappers"
    ''' <summary>
    ''' Read-only view of the double-underscore WMI system properties of one object, shown as an
    ''' expandable node in a property grid through the ExpandableObjectConverter attribute.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CInt of a missing value gives 0.
                Return CInt(PrivateLateBoundObject("__GENUS"))
            End Get
        End Property
        
        ' Property returns the name of the WMI class.
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CStr(PrivateLateBoundObject("__CLASS"))
            End Get
        End Property
        
        ' Property returns the name of the class's immediate superclass.
        <Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CStr(PrivateLateBoundObject("__SUPERCLASS"))
            End Get
        End Property
        
        ' Property returns the name of the dynasty (base class).
        <Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CStr(PrivateLateBoundObject("__DYNASTY"))
            End Get
        End Property
        
        ' Property returns the relative path to the WMI class.
        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CStr(PrivateLateBoundObject("__RELPATH"))
            End Get
        End Property
        
        ' Property returns the number of properties in the class.
        <Browsable(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CInt(PrivateLateBoundObject("__PROPERTY_COUNT"))
            End Get
        End Property
        
        ' Property returns an array of the system class's base class names.
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The same __DERIVATION array that CheckIfProperClass searches for the class name.
                ' The cast to String() returns Nothing when the value is missing.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        ' Property returns the name of the server hosting the WMI namespace.
        <Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CStr(PrivateLateBoundObject("__SERVER"))
            End Get
        End Property
        
        ' Property returns the name of the WMI namespace.
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CStr(PrivateLateBoundObject("__NAMESPACE"))
            End Get
        End Property
        
        ' Property returns the full path to the WMI object.
        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CStr(PrivateLateBoundObject("__PATH"))
            End Get
        End Property
    End Class
#End Region
    
#Region "Enumerated values for the properties"
    ''' <summary>
    ''' Numeric values match the WMI integers, so casts from raw values line up. Here 0 is Unknown,
    ''' which is also what a missing Access maps to.
    ''' </summary>
    Public Enum AccessValues
        
        Unknown = 0
        
        Readable = 1
        
        Writeable = 2
        
        Read_Write_Supported = 3
        
        Write_Once = 4
    End Enum
    
    ''' <summary>
    ''' The named states start at 1. Zero is only INVALID_ENUM_VALUE, the value that a missing
    ''' Availability produces.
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
    ''' Declared As Long to match the Int64 conversion in ConfigManagerErrorCode. Member names are
    ''' the messages with punctuation replaced by underscores, and the trailing 0 on the member for
    ''' 26 keeps it distinct from 25, whose message is identical.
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
    ''' Zero is INVALID_ENUM_VALUE, the result for a missing ErrorAccess. The named operations start
    ''' at 1.
    ''' </summary>
    Public Enum ErrorAccessValues
        
        Other = 1
        
        Unknown = 2
        
        Read = 3
        
        Write = 4
        
        Partial_Write = 5
        
        INVALID_ENUM_VALUE = 0
    End Enum
    
    ''' <summary>
    ''' Unlike most enums here, 0 is a named member, Unknown, so a missing ErrorDataOrder reads as
    ''' Unknown.
    ''' </summary>
    Public Enum ErrorDataOrderValues
        
        Unknown = 0
        
        Least_Significant_Byte_First = 1
        
        Most_Significant_Byte_First = 2
    End Enum
    
    ''' <summary>
    ''' Zero is INVALID_ENUM_VALUE, the result for a missing ErrorInfo. Per the ErrorInfo
    ''' description, values 12 to 14 are not used by that property; correctability is reported by
    ''' CorrectableError.
    ''' </summary>
    Public Enum ErrorInfoValues
        
        Other = 1
        
        Unknown = 2
        
        OK = 3
        
        Bad_Read = 4
        
        Parity_Error = 5
        
        Single_Bit_Error = 6
        
        Double_Bit_Error = 7
        
        Multi_Bit_Error = 8
        
        Nibble_Error = 9
        
        Checksum_Error = 10
        
        CRC_Error = 11
        
        Corrected_single_bit_error = 12
        
        Corrected_error = 13
        
        Uncorrectable_error = 14
        
        INVALID_ENUM_VALUE = 0
    End Enum
    
    ''' <summary>
    ''' Values of the elements in the PowerManagementCapabilities array. Zero is Unknown.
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
    ''' Zero is INVALID_ENUM_VALUE, the result for a missing StatusInfo. The named states run from 1
    ''' to 5.
    ''' </summary>
    Public Enum StatusInfoValues
        
        Other = 1
        
        Unknown = 2
        
        Enabled = 3
        
        Disabled = 4
        
        Not_Applicable = 5
        
        INVALID_ENUM_VALUE = 0
    End Enum
#End Region
    
End Class
