' Wraps one Win32_MemoryArray object from the WMI namespace root\CimV2 as a Component whose typed
' read-only properties all read through the field curObj. Constructors bind curObj to a live
' ManagementObject that passes a class-name check, or to an embedded ManagementBaseObject, and
' isEmbedded then decides whether scope, path, commit and method calls reach the service. Each
' nullable value property pairs with an Is...Null property and a ShouldSerialize function, which
' WMIValueTypeConverter consults to show absent values blank. Shared factories take a scope from
' the argument, then StaticScope, then a new default. ToDateTime and ToDmtfDateTime convert
' between DMTF strings and DateTime.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom

''' <summary>
''' Instance state lives in private fields, and the class-level converter attribute ties the type to
''' the nested WMIValueTypeConverter. Every wrapper property reads its value afresh from curObj on
''' each access, so nothing is cached between reads.
''' </summary>
<TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public Class MemoryArray
    Inherits System.ComponentModel.Component

    ' Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    ' Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_MemoryArray"

    ' Private member variable to hold the ManagementScope which is used by the various
    ' methods.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    ''' <summary>
    ''' Built in every constructor over the same object that curObj refers to, so the system
    ''' properties it exposes always describe the object that the typed properties read.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties

    ' Underlying lateBound WMI object.
    Private PrivateLateBoundObject As System.Management.ManagementObject

    ' Member variable to store the 'automatic commit' behavior for the class.
    Private AutoCommitProp As Boolean = True

    ' Private variable to hold the embedded property representing the instance.
    Private embeddedObj As System.Management.ManagementBaseObject

    ' The current WMI object used
    Private curObj As System.Management.ManagementBaseObject

    ''' <summary>
    ''' Set to True only by the ManagementBaseObject constructor. In that case
    ''' PrivateLateBoundObject stays Nothing, and Scope and Path return Nothing, their setters do
    ''' nothing, CommitObject writes nothing, and Reset and SetPowerState return 0 without calling
    ''' the service.
    ''' </summary>
    Private isEmbedded As Boolean = False

    '--------------------------------------------------------------------------------
    'Constructor: creates new instance of the class and binds the instance of the underlying WMI object to it.
    '--------------------------------------------------------------------------------
    Public Sub New()
        ' With a Nothing path the full constructor skips the class check and creates a
        ' ManagementObject with no path, so the wrapper starts out not tied to any stored
        ' instance.
        Me.New(Nothing, Nothing, Nothing)
    End Sub


    Public Sub New(ByVal keyDeviceID As String)
        ' ConstructPath turns the key into a full object path, and the full constructor then
        ' checks that the path names this class before binding to it. A Nothing key fails inside
        ' ConstructPath when Replace is called on it.
        Me.New(Nothing, New System.Management.ManagementPath(ConstructPath(keyDeviceID)), Nothing)
    End Sub


    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyDeviceID As String)
        ' Same as the key constructor, but the object is bound within the given scope rather than
        ' a default one.
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyDeviceID)), Nothing)
    End Sub


    ''' <summary>
    ''' Forwards to the full constructor with no scope, so the path and options alone decide where
    ''' the object is looked up.
    ''' </summary>
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub


    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub


    Public Sub New(ByVal path As ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub


    ''' <summary>
    ''' The main constructor that every path-based overload ends in. The class check runs before any
    ''' field is set, while curObj is still Nothing, so ManagementClassName yields the fallback name
    ''' Win32_MemoryArray for the comparison.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        If Not (path Is Nothing) Then
            ' CheckIfProperClass accepts the path at once when its class name matches; otherwise
            ' it binds a temporary ManagementObject and inspects its __CLASS and __DERIVATION
            ' values, which needs the object to exist on the service.
            If (Not (CheckIfProperClass(mgmtScope, path, getOptions) = True)) Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If
        ' The object kept here is separate from the temporary one used for the check, so the
        ' options given apply to this binding as well.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' curObj and the system-properties wrapper now refer to the same live object, and from
        ' here on ManagementClassName reads the real class name from it.
        curObj = PrivateLateBoundObject
    End Sub


    ''' <summary>
    ''' Wraps an existing live object without a path check; the object must report this class in
    ''' __CLASS or list it in __DERIVATION, so instances of derived classes are accepted. VB picks
    ''' this overload whenever the argument's declared type is ManagementObject.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        If CheckIfProperClass(theObject) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub


    ''' <summary>
    ''' Chosen by overload resolution only when the argument's declared type is
    ''' ManagementBaseObject, even if the runtime object is a ManagementObject. The object is held
    ''' as embedded, so the wrapper only reads it and never writes to or calls the service.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        If CheckIfProperClass(theObject) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub


    ''' <summary>
    ''' Returns the fixed namespace text and does not look at the scope the object was actually
    ''' bound in.
    ''' </summary>
    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property


    '--------------------------------------------------------------------------------
    'ManagementClassName gets the most derived class name. If an instance of 
    'a derived class is bound to this object then ManagementClassName returns the
    'actual class name of the instance.
    '--------------------------------------------------------------------------------
    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the fallback name so that an unbound wrapper, or an object whose __CLASS
            ' comes back Nothing or empty, still reports Win32_MemoryArray. For a bound instance
            ' of a derived class the derived name is returned instead.
            Dim strRet As String = CreatedClassName
            If Not (curObj Is Nothing) Then
                If Not (curObj.ClassPath Is Nothing) Then
                    ' Because CheckIfProperClass compares against this property, a wrapper bound
                    ' to a derived-class instance later checks new paths in the Path setter
                    ' against the derived name, not the base name.
                    strRet = CType(curObj("__CLASS"), String)
                    If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property


    ''' <summary>
    ''' Hidden from the property grid, and returns whichever object curObj holds, live or embedded,
    ''' so callers can read WMI properties that have no typed wrapper here.
    ''' </summary>
    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public Property Scope() As ManagementScope
        Get
            ' An embedded object has no PrivateLateBoundObject to ask, so it reports no scope, and
            ' the setter below quietly ignores any assignment.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As ManagementScope)
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Only stores the flag; none of the properties read or written through this wrapper consult
    ''' it.
    ''' </summary>
    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            AutoCommitProp = value
        End Set
    End Property


    <Browsable(True)> Public Property Path() As ManagementPath
        Get
            ' Embedded objects report Nothing here, as they do for Scope.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As ManagementPath)
            If (isEmbedded = False) Then
                ' The new path must pass the same class check as in the constructors, using no
                ' scope and no options, before the live object is repointed. A failing check
                ' leaves the current binding unchanged.
                If (Not (CheckIfProperClass(Nothing, value, Nothing) = True)) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                ' Repointing the path rebinds the same ManagementObject, so curObj and the
                ' system-properties wrapper, which share it, follow the new instance.
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' A shared setting: assigning it changes the default scope used by every later call to
    ''' GetInstances and CreateInstance in the process, but not the scope of wrappers that already
    ''' exist.
    ''' </summary>
    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            statMgmtScope = Value
        End Set
    End Property


    ''' <summary>
    ''' Each Is...Null property reports whether the WMI value is absent. It is needed because the
    ''' matching typed getter turns absence into 0, False or MinValue, which the caller otherwise
    ''' cannot tell from a real value. The ShouldSerialize functions below are built on these
    ''' checks.
    ''' </summary>
    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsAccessNull() As Boolean
        Get
            If curObj("Access") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("Access describes whether the media is readable (value=1), writeable (value=2), or both (value=" & _
     "3). ""Unknown"" (0) and ""Write Once"" (4) can also be defined.")> Public ReadOnly Property Access() As MemoryArray.AccessValues
        Get
            ' Convert.ToInt32 accepts whichever boxed integer type the service returns before the
            ' cast to the enum; casting the boxed value straight to the enum would need it to be
            ' exactly the enum's underlying type. An absent value reads as 0, Unknown.
            If curObj("Access") Is Nothing Then
                Return CType(0, MemoryArray.AccessValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("Access")), MemoryArray.AccessValues)
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The AdditionalErrorData property contains additional error information. An example " & _
     "is ECC Syndrome, or the return of the check bits if a CRC-based ErrorMethodology" & _
     " is used. In the latter case, if a single bit error is recognized and the CRC alg" & _
     "orithm is known, it is possible to determine the exact bit that failed. This typ" & _
     "e of data (ECC Syndrome, Check Bit, Parity Bit data, or other vendor-supplied inf" & _
     "ormation) is included in this field. This property is used only when the ErrorIn" & _
     "fo property is not equal to 3.")> Public ReadOnly Property AdditionalErrorData() As Byte()
        Get
            ' There is no null check: CType of Nothing to Byte() yields Nothing, so an absent
            ' value reads as Nothing rather than an empty array.
            Return CType(curObj("AdditionalErrorData"), Byte())
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsAvailabilityNull() As Boolean
        Get
            If curObj("Availability") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> <Description("The availability and status of the device.  For example, the Availability property " & _
     "indicates that the device is running and has full power (value=3), or is in a war" & _
     "ning (4), test (5), degraded (10) or power save state (values 13-15 and 17). Rega" & _
     "rding the power saving states, these are defined as follows: Value 13 (""Power Sa" & _
     "ve - Unknown"") indicates that the device is known to be in a power save mode, bu" & _
     "t its exact status in this mode is unknown; 14 (""Power Save - Low Power Mode"") i" & _
     "ndicates that the device is in a power save state but still functioning, and may" & _
     " exhibit degraded performance; 15 (""Power Save - Standby"") describes that the de" & _
     "vice is not functioning but could be brought to full power 'quickly'; and value " & _
     "17 (""Power Save - Warning"") indicates that the device is in a warning state, thou" & _
     "gh also in a power save mode.")> Public ReadOnly Property Availability() As MemoryArray.AvailabilityValues
        Get
            ' An absent value reads as 0, which in AvailabilityValues is INVALID_ENUM_VALUE rather
            ' than a real state, so 0 here always means the value was missing.
            If curObj("Availability") Is Nothing Then
                Return CType(0, MemoryArray.AvailabilityValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("Availability")), MemoryArray.AvailabilityValues)
            End If
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsBlockSizeNull() As Boolean
        Get
            If curObj("BlockSize") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> <Description("Size in bytes of the blocks which form this StorageExtent. If variable block size, t" & _
     "hen the maximum block size in bytes should be specified. If the block size is unk" & _
     "nown or if a block concept is not valid (for example, for Aggregate Extents, Memo" & _
     "ry or LogicalDisks), enter a 1.")> Public ReadOnly Property BlockSize() As ULong
        Get
            ' A stored 0 and a missing value both read as 0; only IsBlockSizeNull tells them
            ' apart.
            If curObj("BlockSize") Is Nothing Then
                Return CType(0, ULong)
            Else
                ' With Option Strict Off, CType from Object to ULong converts the boxed value at
                ' run time, so any boxed numeric type in range is accepted.
                Return CType(curObj("BlockSize"), ULong)
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The Caption property is a short textual description (one-line string) of the object" & _
     ".")> Public ReadOnly Property Caption() As String
        Get
            ' The reference-type properties need no Is...Null partner, because an absent string
            ' already reads as Nothing.
            Return CType(curObj("Caption"), String)
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
        Get
            If curObj("ConfigManagerErrorCode") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> <Description("Indicates the Win32 Configuration Manager error code.  The following values may be re" & _
     "turned: " & vbLf & "0" & vbTab & "This device is working properly. " & vbLf & "1" & vbTab & "This device is not configured correctly. " & vbLf & "2" & vbTab & "Windows cannot " & _
     "load the driver for this device. " & vbLf & "3" & vbTab & "The driver for this device might be corrupted, or your system ma" & _
     "y be running low on memory or other resources. " & vbLf & "4" & vbTab & "This device is not working properly. One of " & _
     "its drivers or your registry might be corrupted. " & vbLf & "5" & vbTab & "The driver for this device needs a resou" & _
     "rce that Windows cannot manage. " & vbLf & "6" & vbTab & "The boot configuration for this device conflicts with oth" & _
     "er devices. " & vbLf & "7" & vbTab & "Cannot filter. " & vbLf & "8" & vbTab & "The driver loader for the device is missing. " & vbLf & _
     "9" & vbTab & "This device is not working properly because the controlling firmware is reporting " & _
     "the resources for the device incorrectly. " & vbLf & "10" & vbTab & "This device cannot start. " & vbLf & "11" & vbTab & "This device failed. " & vbLf & "12" & vbTab & _
     "This device cannot find enough free resources that it can use. " & vbLf & "13" & vbTab & "Windows cannot verify this dev" & _
     "ice's resources. " & vbLf & "14" & vbTab & "This device cannot work properly until you restart your computer. " & vbLf & _
     "15" & vbTab & "This device is not working properly because there is probably a re-enumeration prob" & _
     "lem. " & vbLf & "16" & vbTab & "Windows cannot identify all the resources this device uses. " & vbLf & "17" & vbTab & "This device is asking for an un" & _
     "known resource type. " & vbLf & "18" & vbTab & "Reinstall the drivers for this device. " & vbLf & "19" & vbTab & "Your registry might be corr" & _
     "upted. " & vbLf & "20" & vbTab & "Failure using the VxD loader. " & vbLf & "21" & vbTab & "System failure: Try changing the " & _
     "driver for this device. If that does not work, see your hardware documentation. Wi" & _
     "ndows is removing this device. " & vbLf & "22" & vbTab & "This device is disabled. " & vbLf & "23" & vbTab & "System failure: Try changing the " & _
     "driver for this device. If that doesn't work, see your hardware documentation. " & vbLf & "24" & vbTab & "This device is not present, is not " & _
     "working properly, or does not have all its drivers installed. " & vbLf & "25" & vbTab & "Windows is still setting up this device. " & _
     "" & vbLf & "26" & vbTab & "Windows is still setting up this device. " & vbLf & "27" & vbTab & "This device does not have valid " & _
     "log configuration. " & vbLf & "28" & vbTab & "The drivers for this device are not installed. " & vbLf & "29" & vbTab & "This de" & _
     "vice is disabled because the firmware of the device did not give it the required r" & _
     "esources. " & vbLf & "30" & vbTab & "This device is using an Interrupt Request (IRQ) resource that another de" & _
     "vice is using. " & vbLf & "31" & vbTab & "This device is not working properly because Windows cannot load the driver" & _
     "s required for this device.")> Public ReadOnly Property ConfigManagerErrorCode() As MemoryArray.ConfigManagerErrorCodeValues
        Get
            If curObj("ConfigManagerErrorCode") Is Nothing Then
                Return CType(0, MemoryArray.ConfigManagerErrorCodeValues)
            Else
                ' ConfigManagerErrorCodeValues is declared As Long, so the boxed value is widened
                ' through ToInt64 to match the enum's underlying type.
                Return CType(System.Convert.ToInt64(curObj("ConfigManagerErrorCode")), MemoryArray.ConfigManagerErrorCodeValues)
            End If
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
        Get
            If curObj("ConfigManagerUserConfig") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("Indicates whether the device is using a user-defined configuration.")> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public ReadOnly Property ConfigManagerUserConfig() As Boolean
        Get
            If curObj("ConfigManagerUserConfig") Is Nothing Then
                ' CBool(0) is False, so a missing flag and a stored False read the same;
                ' IsConfigManagerUserConfigNull separates them.
                Return CBool(0)
            Else
                Return CBool(curObj("ConfigManagerUserConfig"))
            End If
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsCorrectableErrorNull() As Boolean
        Get
            If curObj("CorrectableError") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("CorrectableError property indicates whether the most recent error was correctable" & _
     ". This property is not used if ErrorInfo is set to 3." & vbLf & "Values: TRUE or FALSE.  If TRUE, the error is correctable.")> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public ReadOnly Property CorrectableError() As Boolean
        Get
            If curObj("CorrectableError") Is Nothing Then
                Return CBool(0)
            Else
                Return CBool(curObj("CorrectableError"))
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("CreationClassName indicates the name of the class or the subclass used in the creat" & _
     "ion of an instance. When used with the other key properties of this class, this p" & _
     "roperty allows all instances of this class and its subclasses to be uniquely iden" & _
     "tified.")> Public ReadOnly Property CreationClassName() As String
        Get
            ' Together with SystemCreationClassName and SystemName, this reads the values that
            ' identify the instance; ConstructPath, however, builds paths from DeviceID alone.
            Return CType(curObj("CreationClassName"), String)
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The Description property provides a textual description of the object. ")> Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The DeviceID property contains a string that uniquely identifies the memory array" & _
     "." & vbLf & "Example: Memory Array 1")> Public ReadOnly Property DeviceID() As String
        Get
            ' The key value: ConstructPath places it between the quotes of a DeviceID path, and it
            ' appears in the RELPATH system property.
            Return CType(curObj("DeviceID"), String)
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsEndingAddressNull() As Boolean
        Get
            If curObj("EndingAddress") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The EndingAddress property specifies the ending address referenced by an application" & _
     " or operating system. This memory address is mapped by a memory controller for th" & _
     "is memory object.")> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public ReadOnly Property EndingAddress() As ULong
        Get
            ' Absent reads as 0, the same as a stored address of 0; check IsEndingAddressNull
            ' first when 0 matters.
            If curObj("EndingAddress") Is Nothing Then
                Return CType(0, ULong)
            Else
                Return CType(curObj("EndingAddress"), ULong)
            End If
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsErrorAccessNull() As Boolean
        Get
            If curObj("ErrorAccess") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The ErrorAccess property indicates the memory access operation that caused the las" & _
     "t error. This property is valid only when ErrorInfo is not set to 3.")> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public ReadOnly Property ErrorAccess() As MemoryArray.ErrorAccessValues
        Get
            ' Absent reads as 0, INVALID_ENUM_VALUE, which is not a value the service defines for
            ' this enum.
            If curObj("ErrorAccess") Is Nothing Then
                Return CType(0, MemoryArray.ErrorAccessValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("ErrorAccess")), MemoryArray.ErrorAccessValues)
            End If
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsErrorAddressNull() As Boolean
        Get
            If curObj("ErrorAddress") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The ErrorAddress property specifies the address of the last memory error. This pro" & _
     "perty is used only when ErrorInfo is not set to 3.")> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public ReadOnly Property ErrorAddress() As ULong
        Get
            ' Like the other ULong addresses, absent reads as 0; SystemLevelAddress says how to
            ' interpret the number.
            If curObj("ErrorAddress") Is Nothing Then
                Return CType(0, ULong)
            Else
                Return CType(curObj("ErrorAddress"), ULong)
            End If
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsErrorClearedNull() As Boolean
        Get
            If curObj("ErrorCleared") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("ErrorCleared is a boolean property indicating that the error reported in LastError" & _
     "Code property is now cleared.")> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public ReadOnly Property ErrorCleared() As Boolean
        Get
            If curObj("ErrorCleared") Is Nothing Then
                Return CBool(0)
            Else
                Return CBool(curObj("ErrorCleared"))
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The ErrorData property contains data captured from the last memory access with an e" & _
     "rror. The data occupies the first n octets of the array necessary to hold the num" & _
     "ber of bits specified by the ErrorTransferSize property. If ErrorTransferSize is " & _
     "0, then this property is not used.")> Public ReadOnly Property ErrorData() As Byte()
        Get
            ' Absent reads as Nothing, since there is no null check before the cast.
            Return CType(curObj("ErrorData"), Byte())
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsErrorDataOrderNull() As Boolean
        Get
            If curObj("ErrorDataOrder") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The ErrorDataOrder property indicates the ordering for data stored in the ErrorData" & _
     " property. This property is used only when ErrorTransferSize is 0.")> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public ReadOnly Property ErrorDataOrder() As MemoryArray.ErrorDataOrderValues
        Get
            ' Absent reads as 0, which here is also the real value Unknown, so
            ' IsErrorDataOrderNull is the only way to tell the two apart.
            If curObj("ErrorDataOrder") Is Nothing Then
                Return CType(0, MemoryArray.ErrorDataOrderValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("ErrorDataOrder")), MemoryArray.ErrorDataOrderValues)
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("ErrorDescription is a free-form string supplying more information about the error " & _
     "recorded in LastErrorCode property, and information on any corrective actions tha" & _
     "t may be taken.")> Public ReadOnly Property ErrorDescription() As String
        Get
            Return CType(curObj("ErrorDescription"), String)
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsErrorGranularityNull() As Boolean
        Get
            If curObj("ErrorGranularity") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The ErrorGranularity identifies the level where the error can be resolved." & _
     vbLf & "Example: Device level.")> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public ReadOnly Property ErrorGranularity() As UShort
        Get
            ' Absent reads as 0 through the same run-time conversion used by the other unsigned
            ' properties.
            If curObj("ErrorGranularity") Is Nothing Then
                Return CType(0, UShort)
            Else
                Return CType(curObj("ErrorGranularity"), UShort)
            End If
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsErrorInfoNull() As Boolean
        Get
            If curObj("ErrorInfo") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The ErrorInfo property contains an integer enumeration describing the type of error" & _
     " that occurred most recently.  The values, 12-14 are not used with this property." & _
     " These values indicate whether an error is correctable but this information is fo" & _
     "und in the CorrectableError property.")> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public ReadOnly Property ErrorInfo() As MemoryArray.ErrorInfoValues
        Get
            ' Absent reads as 0, INVALID_ENUM_VALUE. A value of 3, OK, is the one the descriptions
            ' of several error properties treat as making them unused.
            If curObj("ErrorInfo") Is Nothing Then
                Return CType(0, MemoryArray.ErrorInfoValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("ErrorInfo")), MemoryArray.ErrorInfoValues)
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The ErrorMethodology property specifies the types of error checking used by the mem" & _
     "ory hardware.")> Public ReadOnly Property ErrorMethodology() As String
        Get
            Return CType(curObj("ErrorMethodology"), String)
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsErrorResolutionNull() As Boolean
        Get
            If curObj("ErrorResolution") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The ErrorResolution property specifies the amount of data actually determined to cau" & _
     "se the error. This property is unused when the ErrorInfo property is set to 3.")> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public ReadOnly Property ErrorResolution() As ULong
        Get
            ' Absent reads as 0; a stored 0 reads the same, so use IsErrorResolutionNull to
            ' distinguish them.
            If curObj("ErrorResolution") Is Nothing Then
                Return CType(0, ULong)
            Else
                Return CType(curObj("ErrorResolution"), ULong)
            End If
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsErrorTimeNull() As Boolean
        Get
            If curObj("ErrorTime") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The ErrorTime property contains the time that the last memory error occurred. This p" & _
     "roperty is valid only when ErrorInfo is not set to 3.")> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public ReadOnly Property ErrorTime() As DateTime
        Get
            ' A present value is handed to ToDateTime as a DMTF string and comes back as local
            ' time; a malformed string makes ToDateTime throw ArgumentOutOfRangeException, which
            ' reaches the caller of this property.
            If Not (curObj("ErrorTime") Is Nothing) Then
                Return ToDateTime(CType(curObj("ErrorTime"), String))
            Else
                ' DateTime.MinValue stands for a missing time; IsErrorTimeNull gives the same
                ' answer without any parsing.
                Return DateTime.MinValue
            End If
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsErrorTransferSizeNull() As Boolean
        Get
            If curObj("ErrorTransferSize") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The ErrorTransferSize property specifies the size of the data (containing the last " & _
     "error) being transferred. This property is set to 0 if there is no error.")> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public ReadOnly Property ErrorTransferSize() As UInteger
        Get
            If curObj("ErrorTransferSize") Is Nothing Then
                Return CType(0, UInteger)
            Else
                ' Absent reads as 0, which the property description also uses for no error, so the
                ' two cases look alike unless IsErrorTransferSizeNull is checked.
                Return CType(curObj("ErrorTransferSize"), UInteger)
            End If
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If curObj("InstallDate") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The InstallDate property is datetime value indicating when the object was installe" & _
     "d. A lack of a value does not indicate that the object is not installed.")> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public ReadOnly Property InstallDate() As DateTime
        Get
            ' Parsed through ToDateTime exactly as ErrorTime is, with the same exception for a
            ' badly formed string and MinValue when absent.
            If Not (curObj("InstallDate") Is Nothing) Then
                Return ToDateTime(CType(curObj("InstallDate"), String))
            Else
                Return DateTime.MinValue
            End If
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsLastErrorCodeNull() As Boolean
        Get
            If curObj("LastErrorCode") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("LastErrorCode captures the last error code reported by the logical device.")> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public ReadOnly Property LastErrorCode() As UInteger
        Get
            If curObj("LastErrorCode") Is Nothing Then
                Return CType(0, UInteger)
            Else
                ' Absent reads as 0; IsLastErrorCodeNull separates that from a stored code of 0.
                Return CType(curObj("LastErrorCode"), UInteger)
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The Name property defines the label by which the object is known. When subclassed, t" & _
     "he Name property can be overridden to be a Key property.")> Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"), String)
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsNumberOfBlocksNull() As Boolean
        Get
            If curObj("NumberOfBlocks") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> <Description("Total number of consecutive blocks, each block the size of the value contained in the" & _
     " BlockSize property, which form this storage extent. Total size of the storage ex" & _
     "tent can be calculated by multiplying the value of the BlockSize property by the" & _
     " value of this property. If the value of BlockSize is 1, this property is the tot" & _
     "al size of the storage extent.")> Public ReadOnly Property NumberOfBlocks() As ULong
        Get
            If curObj("NumberOfBlocks") Is Nothing Then
                Return CType(0, ULong)
            Else
                ' Absent reads as 0 through the run-time ULong conversion.
                Return CType(curObj("NumberOfBlocks"), ULong)
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The OtherErrorDescription property provides more information when the ErrorInfo pro" & _
     "perty is set to 1.")> Public ReadOnly Property OtherErrorDescription() As String
        Get
            Return CType(curObj("OtherErrorDescription"), String)
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("Indicates the Win32 Plug and Play device ID of the logical device.  Example: *PNP030" & _
     "b")> Public ReadOnly Property PNPDeviceID() As String
        Get
            Return CType(curObj("PNPDeviceID"), String)
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("Indicates the specific power-related capabilities of the logical device. The array v" & _
     "alues, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-explanatory. The val" & _
     "ue, 3=""Enabled"" indicates that the power management features are currently enabled" & _
     " but the exact feature set is unknown or the information is unavailable. ""Power S" & _
     "aving Modes Entered Automatically"" (4) describes that a device can change its pow" & _
     "er state based on usage or other criteria. ""Power State Settable"" (5) indicates t" & _
     "hat the SetPowerState method is supported. ""Power Cycling Supported"" (6) indicate" & _
     "s that the SetPowerState method can be invoked with the PowerState input variable" & _
     " set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indicates that the Set" & _
     "PowerState method can be invoked with the PowerState input variable set to 5 (""P" & _
     "ower Cycle"") and the Time parameter set to a specific date and time, or interval," & _
     " for power-on.")> Public ReadOnly Property PowerManagementCapabilities() As MemoryArray.PowerManagementCapabilitiesValues()
        Get
            ' The service returns this array with its own element type. Each element is
            ' therefore converted to Int32 and then to the enum one at a time, and every read
            ' of a present value builds a fresh array. An absent value reads as Nothing.
            Dim arrEnumArray As System.Array = CType(curObj("PowerManagementCapabilities"), System.Array)
            If arrEnumArray Is Nothing Then
                Return Nothing
            End If
            ' A VB array declaration gives the upper bound, so Length - 1 makes exactly Length
            ' slots; for an empty source the bound is -1 and the result is an empty array, not
            ' Nothing.
            Dim arrRetEnums(arrEnumArray.Length - 1) As MemoryArray.PowerManagementCapabilitiesValues
            Dim i As Integer
            i = 0
            Do While (i < arrEnumArray.Length)
                ' GetValue returns each element boxed, which Convert.ToInt32 then unboxes whatever
                ' its integer type.
                arrRetEnums(i) = CType(System.Convert.ToInt32(arrEnumArray.GetValue(i)), MemoryArray.PowerManagementCapabilitiesValues)
                i = (i + 1)
            Loop
            Return arrRetEnums
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
        Get
            If curObj("PowerManagementSupported") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("Boolean indicating that the Device can be power managed - ie, put into a power save" & _
     " state. This boolean does not indicate that power management features are current" & _
     "ly enabled, or if enabled, what features are supported. Refer to the PowerManagem" & _
     "entCapabilities array for this information. If this boolean is false, the integer" & _
     " value 1, for the string, ""Not Supported"", should be the only entry in the PowerM" & _
     "anagementCapabilities array.")> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public ReadOnly Property PowerManagementSupported() As Boolean
        Get
            If curObj("PowerManagementSupported") Is Nothing Then
                Return CBool(0)
            Else
                ' CBool turns the boxed service value into a Boolean; absent reads as False, as
                ' with the other flags.
                Return CBool(curObj("PowerManagementSupported"))
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("A free form string describing the media and/or its use.")> Public ReadOnly Property Purpose() As String
        Get
            Return CType(curObj("Purpose"), String)
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsStartingAddressNull() As Boolean
        Get
            If curObj("StartingAddress") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The StartingAddress property specifies the beginning address referenced by an appli" & _
     "cation or the operating system. This memory address is mapped by a memory control" & _
     "ler for this memory object.")> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public ReadOnly Property StartingAddress() As ULong
        Get
            If curObj("StartingAddress") Is Nothing Then
                Return CType(0, ULong)
            Else
                ' Read the same way as EndingAddress; absent reads as 0.
                Return CType(curObj("StartingAddress"), ULong)
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The Status property is a string indicating the current status of the object. Variou" & _
     "s operational and non-operational statuses can be defined. Operational statuses a" & _
     "re ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may b" & _
     "e functioning properly but predicting a failure in the near future. An example is" & _
     " a SMART-enabled hard drive. Non-operational statuses can also be specified. Thes" & _
     "e are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", coul" & _
     "d apply during mirror-resilvering of a disk, reload of a user permissions list, o" & _
     "r other administrative work. Not all such work is on-line, yet the managed elemen" & _
     "t is neither ""OK"" nor in one of the other states.")> Public ReadOnly Property Status() As String
        Get
            ' Absent reads as Nothing; the text is passed through as the service stores it,
            ' without checks against the statuses in the description.
            Return CType(curObj("Status"), String)
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsStatusInfoNull() As Boolean
        Get
            If curObj("StatusInfo") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("StatusInfo is a string indicating whether the logical device is in an enabled (val" & _
     "ue = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this pro" & _
     "perty does not apply to the logical device, the value, 5 (""Not Applicable""), shou" & _
     "ld be used.")> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public ReadOnly Property StatusInfo() As MemoryArray.StatusInfoValues
        Get
            If curObj("StatusInfo") Is Nothing Then
                Return CType(0, MemoryArray.StatusInfoValues)
            Else
                ' Absent reads as 0, INVALID_ENUM_VALUE, which the service's own values 1 to 5
                ' never use.
                Return CType(System.Convert.ToInt32(curObj("StatusInfo")), MemoryArray.StatusInfoValues)
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The scoping System's CreationClassName.")> Public ReadOnly Property SystemCreationClassName() As String
        Get
            Return CType(curObj("SystemCreationClassName"), String)
        End Get
    End Property


    <Browsable(False)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property IsSystemLevelAddressNull() As Boolean
        Get
            If curObj("SystemLevelAddress") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The SystemLevelAddress property indicates whether the address information in the Er" & _
     "rorAddress property is a system-level address (TRUE) or a physical address (FALSE" & _
     "). This property is used only when ErrorInfo is not set to 3." & vbLf & "Values: TRUE or FALSE. If TRUE, ErrorAddress" & _
     " contains a system-level address.")> <TypeConverter(GetType(MemoryArray.WMIValueTypeConverter))> Public ReadOnly Property SystemLevelAddress() As Boolean
        Get
            If curObj("SystemLevelAddress") Is Nothing Then
                Return CBool(0)
            Else
                ' Absent reads as False, the same as the value for a physical address, so check
                ' IsSystemLevelAddressNull when that difference matters.
                Return CBool(curObj("SystemLevelAddress"))
            End If
        End Get
    End Property


    <Browsable(True)> <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> <Description("The scoping System's Name.")> Public ReadOnly Property SystemName() As String
        Get
            Return CType(curObj("SystemName"), String)
        End Get
    End Property

    ''' <summary>
    ''' The quick test compares the path's class name with ManagementClassName ignoring case under
    ''' the invariant culture, so win32_memoryarray matches. On a mismatch it binds a temporary
    ''' object at that path and defers to the object overload, which also accepts derived classes.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If path IsNot Nothing Then
            If String.Compare(path.ClassName, ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0 Then
                Return True
            End If
        End If
        Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
    End Function

    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' The first test looks at the object's own class; the Else branch then checks whether this
        ' class is one of the object's ancestors.
        If (Not (theObj Is Nothing)) AndAlso (String.Compare(CStr(theObj("__CLASS")), ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            Dim parentClasses As System.Array
            ' In WMI, __DERIVATION lists the superclasses from the immediate parent up to the root
            ' class, so any level of inheritance below Win32_MemoryArray is found by the loop.
            parentClasses = CType(theObj("__DERIVATION"), System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim i As Integer = 0
                i = 0
                Do While (i < parentClasses.Length)
                    ' Each ancestor name is compared with the same case-insensitive invariant
                    ' comparison used for __CLASS, and the first match ends the search.
                    If (String.Compare(CStr(parentClasses.GetValue(i)), ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                    i = (i + 1)
                Loop
            End If
        End If
        ' Reached only when neither the class nor any ancestor matches; the callers turn False
        ' into an ArgumentException.
        Return False
    End Function

    ''' <summary>
    ''' The ShouldSerialize functions follow the ComponentModel naming convention, by which a
    ''' property descriptor finds ShouldSerialize plus the property name even when it is private.
    ''' Each returns True exactly when the value is present, and WMIValueTypeConverter.ConvertTo
    ''' uses the answer to decide whether to show the value.
    ''' </summary>
    Private Function ShouldSerializeAccess() As Boolean
        If Not (Me.IsAccessNull) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' When this returns False, a grid shows Availability blank instead of INVALID_ENUM_VALUE.
    ''' </summary>
    Private Function ShouldSerializeAvailability() As Boolean
        If Not (Me.IsAvailabilityNull) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' A missing BlockSize is displayed blank, while a stored 0 is still displayed as 0.
    ''' </summary>
    Private Function ShouldSerializeBlockSize() As Boolean
        If Not (Me.IsBlockSizeNull) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The same presence test, applied to the Long-based error code enum.
    ''' </summary>
    Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
        If Not (Me.IsConfigManagerErrorCodeNull) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
        If Not (Me.IsConfigManagerUserConfigNull) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Lets the grid show a blank instead of False for a missing flag.
    ''' </summary>
    Private Function ShouldSerializeCorrectableError() As Boolean
        If Not (Me.IsCorrectableErrorNull) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeEndingAddress() As Boolean
        If Not (Me.IsEndingAddressNull) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeErrorAccess() As Boolean
        If Not (Me.IsErrorAccessNull) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' A missing address is displayed blank instead of 0.
    ''' </summary>
    Private Function ShouldSerializeErrorAddress() As Boolean
        If Not (Me.IsErrorAddressNull) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeErrorCleared() As Boolean
        If Not (Me.IsErrorClearedNull) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Especially useful here, because an absent ErrorDataOrder and a stored Unknown both read as
    ''' 0.
    ''' </summary>
    Private Function ShouldSerializeErrorDataOrder() As Boolean
        If Not (Me.IsErrorDataOrderNull) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeErrorGranularity() As Boolean
        If Not (Me.IsErrorGranularityNull) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' A missing ErrorInfo is displayed blank instead of INVALID_ENUM_VALUE.
    ''' </summary>
    Private Function ShouldSerializeErrorInfo() As Boolean
        If Not (Me.IsErrorInfoNull) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeErrorResolution() As Boolean
        If Not (Me.IsErrorResolutionNull) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Parses a 25-character DMTF string laid out as yyyymmddHHMMSS.mmmmmmsUUU: year, month, day,
    ''' hour, minute, second, a dot, six digits of microseconds, a sign and three digits of offset
    ''' minutes. Any field made of asterisks keeps its default, and the result is moved from the
    ''' string's offset to the local offset.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As [String]) As DateTime
        Dim initializer As New DateTime
        ' The defaults for fields given as asterisks come from the components of a default
        ' DateTime, which is DateTime.MinValue, so each fresh New DateTime only supplies a
        ' starting value.
        Dim year As Integer = _
            initializer.Year
        initializer = New DateTime
        Dim month As Integer = _
         initializer.Month
        initializer = New DateTime
        Dim day As Integer = _
         initializer.Day
        initializer = New DateTime
        Dim hour As Integer = _
         initializer.Hour
        initializer = New DateTime
        Dim minute As Integer = _
         initializer.Minute
        initializer = New DateTime
        Dim second As Integer = _
         initializer.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim dateResult As New DateTime
        Dim tempString As [String] = [String].Empty
        ' Nothing, empty and wrong-length input all raise the same ArgumentOutOfRangeException
        ' without a message, before any field is parsed.
        If dmtf Is Nothing Then
            Throw New ArgumentOutOfRangeException()

        End If
        If dmtf.Length = 0 Then
            Throw New ArgumentOutOfRangeException()

        End If
        If dmtf.Length <> 25 Then
            Throw New ArgumentOutOfRangeException()

        End If
        Try
            ' The substrings follow the fixed offsets of the layout: 0 to 3 year, 4 to 5 month, 6
            ' to 7 day, 8 to 9 hour, 10 to 11 minute, 12 to 13 second; offset 14 holds the dot and
            ' is never read.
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
            tempString = dmtf.Substring(15, 6)
            If ("******" <> tempString) Then
                ' Six digits of microseconds times 10 gives ticks of 100 nanoseconds; for example
                ' 123456 becomes 1234560 ticks, that is 0.123456 seconds.
                ticks = (System.Int64.Parse(tempString) * _
                 CType((10), Long))
            End If
            ' Rejects negative parts, which Int32.Parse produces from text such as -1 in a
            ' two-digit field.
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
        Catch ex As Exception
            ' Any parse error inside the Try, such as letters in a numeric field, is turned into
            ' the same ArgumentOutOfRangeException, so callers see a single exception type.
            Throw New ArgumentOutOfRangeException()
        End Try
        ' New DateTime itself rejects parts out of range, such as month 13 or hour 24, with an
        ' ArgumentOutOfRangeException, although this call lies outside the Try.
        dateResult = New DateTime(year, month, day, hour, minute, _
         second, 0)
        dateResult = dateResult.AddTicks(ticks)
        ' The local offset is taken at the parsed instant itself, so a daylight-saving rule in
        ' force at that time is included.
        Dim tickOffset As New TimeSpan(System.TimeZone.CurrentTimeZone.GetUtcOffset(dateResult).Ticks)
        Dim OffsetToBeAdjusted As Integer = 0
        ' Dividing by TicksPerMinute with / gives a Double; Option Strict Off lets the rounded
        ' Double be stored in a Long. For a local offset of two hours this yields 120.
        Dim OffsetMins As Long = System.Math.Round((tickOffset.Ticks / TimeSpan.TicksPerMinute))
        ' Asterisks in the three offset digits mean no offset was recorded, and the time is then
        ' returned exactly as written, with no adjustment.
        tempString = dmtf.Substring(22, 3)
        If ("***" <> tempString) Then
            ' The parse covers the sign at offset 21 as well as the three digits, so -300 becomes
            ' -300 and +060 becomes 60.
            tempString = dmtf.Substring(21, 4)
            Try
                OffsetToBeAdjusted = Int32.Parse(tempString)
            Catch ex As Exception
                Throw New ArgumentOutOfRangeException()
            End Try
            ' The shift is local minutes minus the string's minutes. With a local offset of 120
            ' and a string offset of +060, 60 minutes are added; with a string offset of -300 and
            ' a local offset of 60, 360 minutes are added.
            OffsetToBeAdjusted = (OffsetMins - OffsetToBeAdjusted)
            dateResult = dateResult.AddMinutes(OffsetToBeAdjusted)
        End If
        ' The result is in local time, and because it was built with New DateTime without a kind,
        ' its Kind is Unspecified.
        Return dateResult
    End Function


    ''' <summary>
    ''' The inverse of ToDateTime: writes the parts of the date, six digits of microseconds and the
    ''' local UTC offset in minutes, giving 14 + 1 + 6 + 4 = 25 characters, the length ToDateTime
    ''' requires.
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim tempString As String = [String].Empty
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim utcOffset As Long = System.Math.Round((tickOffset.Ticks / TimeSpan.TicksPerMinute))
        Dim strUtcOffset As String
        ' An offset of more than 999 minutes would not fit in three digits, so the date is
        ' converted to universal time and written with the offset +000 instead.
        If System.Math.Abs(utcOffset) > 999 Then
            [date] = [date].ToUniversalTime()
            tempString = "+000"
        Else
            If tickOffset.Ticks >= 0 Then
                ' A positive offset is written as whole minutes padded to three digits; for
                ' example 60 minutes becomes +060 and zero becomes +000.
                tempString = [String].Concat("+", (tickOffset.Ticks / TimeSpan.TicksPerMinute).ToString().PadLeft(3, "0"c))
            Else
                strUtcOffset = utcOffset.ToString()
                ' For a negative offset the minus sign is dropped from the text before padding and
                ' put back in front, so -300 becomes -300 and -30 becomes -030.
                tempString = [String].Concat("-", strUtcOffset.Substring(1, strUtcOffset.Length - 1).PadLeft(3, "0"c))
            End If
        End If
        Dim dmtfDateTime As [String] = [String].Empty
        ' Each part is padded with leading zeros to its fixed width, four digits for the year and
        ' two for the rest, so the field offsets match those ToDateTime reads.
        dmtfDateTime = ([String].Concat(dmtfDateTime, [date].Year.ToString().PadLeft(4, "0"c)))
        dmtfDateTime = ([String].Concat(dmtfDateTime, [date].Month.ToString().PadLeft(2, "0"c)))
        dmtfDateTime = ([String].Concat(dmtfDateTime, [date].Day.ToString().PadLeft(2, "0"c)))
        dmtfDateTime = ([String].Concat(dmtfDateTime, [date].Hour.ToString().PadLeft(2, "0"c)))
        dmtfDateTime = ([String].Concat(dmtfDateTime, [date].Minute.ToString().PadLeft(2, "0"c)))
        dmtfDateTime = ([String].Concat(dmtfDateTime, [date].Second.ToString().PadLeft(2, "0"c)))
        dmtfDateTime += "."
        ' Copying the date without its fraction of a second lets the next step isolate the ticks
        ' that remain below one second.
        Dim truncatedDate As New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, _
         [date].Second, 0)
        ' Ticks times 1000 divided by ticks per millisecond equals ticks divided by ten, which
        ' is microseconds. For example, 1234567 ticks gives 123456, the rest being dropped.
        Dim microsec As Long = ((([date].Ticks - truncatedDate.Ticks) * _
         1000 \ TimeSpan.TicksPerMillisecond))
        Dim strMicrosec As String = microsec.ToString()
        If strMicrosec.Length > 6 Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        ' Leading zeros keep the field six digits wide; for example 42 microseconds are written as
        ' 000042.
        dmtfDateTime = ([String].Concat(dmtfDateTime, strMicrosec.PadLeft(6, "0"c)))
        ' The offset text built at the start closes the string, after the microseconds.
        dmtfDateTime = ([String].Concat(dmtfDateTime, tempString))
        Return dmtfDateTime

    End Function

    ''' <summary>
    ''' A missing ErrorTime is displayed blank instead of DateTime.MinValue.
    ''' </summary>
    Private Function ShouldSerializeErrorTime() As Boolean
        If Not (Me.IsErrorTimeNull) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' A missing transfer size is displayed blank rather than 0.
    ''' </summary>
    Private Function ShouldSerializeErrorTransferSize() As Boolean
        If Not (Me.IsErrorTransferSizeNull) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' A missing InstallDate is displayed blank instead of DateTime.MinValue.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If Not (Me.IsInstallDateNull) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeLastErrorCode() As Boolean
        If Not (Me.IsLastErrorCodeNull) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' A missing block count is displayed blank rather than 0.
    ''' </summary>
    Private Function ShouldSerializeNumberOfBlocks() As Boolean
        If Not (Me.IsNumberOfBlocksNull) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializePowerManagementSupported() As Boolean
        If Not (Me.IsPowerManagementSupportedNull) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeStartingAddress() As Boolean
        If Not (Me.IsStartingAddressNull) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' A missing StatusInfo is displayed blank instead of INVALID_ENUM_VALUE.
    ''' </summary>
    Private Function ShouldSerializeStatusInfo() As Boolean
        If Not (Me.IsStatusInfoNull) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' A missing flag is displayed blank rather than False.
    ''' </summary>
    Private Function ShouldSerializeSystemLevelAddress() As Boolean
        If Not (Me.IsSystemLevelAddressNull) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Put sends the live object's current values back to the service and is needed after
    ''' CreateInstance for the new instance to be stored; for an embedded object nothing is written.
    ''' </summary>
    <Browsable(True)> Public Sub CommitObject()
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub


    '--------------------------------------------------------------------------------
    'ConstructPath is a private shared property that acts as a methodhelper for many
    'of the constructor. It generates a WMI path for the given relative path via
    'concatenation of a unique identifier based on the relative path into a WMI path.
    '--------------------------------------------------------------------------------
    Private Shared Function ConstructPath(ByVal keyDeviceID As String) As String
        ' Builds Namespace:Class.DeviceID="key" with the key inserted between the quotes, its
        ' backslashes and quotes escaped. For example, Memory Array 1 yields
        ' root\CimV2:Win32_MemoryArray.DeviceID="Memory Array 1".
        Dim strPath As [String] = "root\CimV2:Win32_MemoryArray"
        ' Backslashes are doubled before quotes are escaped, so the backslash added in front of a
        ' quote is not doubled again. The key a"b becomes a\"b, and a\b becomes a\\b.
        strPath = [String].Concat(strPath, [String].Concat(".DeviceID=", ([String].Concat("""", ([String].Concat(keyDeviceID.Replace("\", "\\").Replace("""", "\"""), """"))))))
        Return strPath
    End Function


    '--------------------------------------------------------------------------------
    'GetInstances is a public shared function that enumerates all the instances of 
    'this WMI class. It creates an instance of the class for each management object 
    'retrieved and stores it in a MemoryArrayCollection. the scope and enumeration
    'options can be specified to optimize the retrieval of the management object. additionally a collection of selected of properties can be
    'specified to off-load the retrieval of the complete set of properties.
    '--------------------------------------------------------------------------------
    Public Overloads Shared Function GetInstances() As MemoryArrayCollection
        ' Nothing on its own would fit several two-argument overloads, so the CType casts select
        ' the scope-and-options overload, which lists the whole class.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function


    Public Overloads Shared Function GetInstances(ByVal condition As String) As MemoryArrayCollection
        ' There is only one three-argument overload, so the bare Nothing arguments need no casts;
        ' a Nothing condition and property list select every instance with all properties.
        Return GetInstances(Nothing, condition, Nothing)
    End Function


    Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As MemoryArrayCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function


    Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As MemoryArrayCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function


    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As MemoryArrayCollection
        ' The scope comes from the argument first, then from StaticScope, and only then from a new
        ' scope pointed at root\CimV2; the same order is used by the other factory and by
        ' CreateInstance.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath()
        pathObj.ClassName = "Win32_MemoryArray"
        pathObj.NamespacePath = CreatedWmiNamespace
        ' The class object is built from a path that names both the class and the namespace,
        ' within the chosen scope.
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions()
            ' EnsureLocatable asks the service to return objects that carry their paths, so the
            ' wrappers built from them can report Path and can Put, Delete or invoke methods.
            enumOptions.EnsureLocatable = True
        End If
        ' Wrapping is lazy: the collection turns each ManagementObject into a MemoryArray only
        ' when it is enumerated or copied.
        Return New MemoryArrayCollection(clsObject.GetInstances(enumOptions))
    End Function


    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As MemoryArrayCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function


    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As MemoryArrayCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function


    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As MemoryArrayCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds a query on Win32_MemoryArray from the condition as a WHERE clause and
        ' the listed property names; a Nothing condition adds no filter and a Nothing list selects
        ' all properties.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_MemoryArray", condition, selectedProperties))
        Dim enumOptions As New EnumerationOptions()
        enumOptions.EnsureLocatable = True
        ' Unlike the class-listing overload, this one ignores caller options and always enumerates
        ' with EnsureLocatable set.
        ObjectSearcher.Options = enumOptions
        Return New MemoryArrayCollection(ObjectSearcher.Get())
    End Function


    '--------------------------------------------------------------------------------
    'CreateInstance is a public shared property that creates the instance in 
    'the namespace specified by CreateWmiNamespace and returns a class type wrapper
    'after creation.
    '--------------------------------------------------------------------------------
    <Browsable(True)> Public Shared Function CreateInstance() As MemoryArray
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' The path holds only the class name, so the namespace comes from the chosen scope.
        Dim mgmtPath As ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim clsObject As ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns an unsaved ManagementObject, which picks the
        ' live-object constructor; the service holds nothing until CommitObject calls Put.
        Return New MemoryArray(clsObject.CreateInstance())
    End Function

    <Browsable(True)> Public Sub Delete()
        ' Asks the service to remove the bound instance.
        PrivateLateBoundObject.Delete()
    End Sub

    Public Function Reset() As UInt32

        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' Reset takes no input, so Nothing is passed for the parameters, and the returned
            ' object carries the method's ReturnValue.
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Reset", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            ' An embedded object has no live object to call through, so 0 is returned without
            ' contacting the service.
            Return CType(0, UInt32)
        End If
    End Function

    Public Function SetPowerState(ByVal PowerState As UInt16, ByVal Time As DateTime) As UInt32
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' GetMethodParameters returns the method's input template with the right property
            ' names, which is filled in before the call.
            inParams = PrivateLateBoundObject.GetMethodParameters("SetPowerState")
            inParams("PowerState") = PowerState
            ' The Time argument travels as a DMTF string; ToDmtfDateTime writes it with the
            ' machine's local UTC offset.
            inParams("Time") = ToDmtfDateTime(Time)
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return CType(0, UInt32)
        End If
    End Function

    '--------------------------------------------------------------------------------
    'Enumerator implementation for enumerating instances of the class.
    '--------------------------------------------------------------------------------
    Public Class MemoryArrayCollection
        Implements ICollection

        ''' <summary>
        ''' Holds the service's result set; each wrapper is made from it only when an item is read.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub


        ''' <summary>
        ''' Count and IsSynchronized are passed straight through to the underlying collection.
        ''' </summary>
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
                ' The wrapper itself serves as the lock object, not the underlying collection.
                Return Me
            End Get
        End Property


        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' The array first receives raw ManagementObject items, and then every copied slot
            ' is replaced with a MemoryArray wrapper. The array's element type must therefore
            ' accept both, for example Object().
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            ' Covers exactly the slots that CopyTo filled; for an index of 2 and a Count of 3,
            ' slots 2, 3 and 4 are rewrapped.
            For i = index To index + ObjectCollection.Count - 1
                array.SetValue(New MemoryArray(CType(array.GetValue(i), System.Management.ManagementObject)), i)
            Next i
        End Sub


        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Each enumeration gets a fresh wrapper around a fresh enumerator of the underlying
            ' collection.
            Return New MemoryArrayEnumerator(ObjectCollection.GetEnumerator())
        End Function


        Public Class MemoryArrayEnumerator
            Implements System.Collections.IEnumerator
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub


            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Every read of Current builds a new MemoryArray and runs its class check
                    ' again, so two reads of one position give two separate wrappers over the same
                    ' object.
                    Return New MemoryArray(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
                End Get
            End Property


            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Movement and reset are passed straight to the underlying enumerator; only
                ' Current adds wrapping.
                Return ObjectEnumerator.MoveNext()
            End Function


            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub

        End Class
    End Class


    '--------------------------------------------------------------------------------
    'TypeConverter to handle null values for ValueType properties
    '--------------------------------------------------------------------------------
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        ''' <summary>
        ''' The converter that does the real work; every member except ConvertTo simply passes its
        ''' call on to it.
        ''' </summary>
        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As Type)
            MyBase.New()
            ' When the attribute sits on a property, ComponentModel passes that property's type to
            ' a constructor taking a Type, so baseConverter is the normal converter for ULong,
            ' Boolean, DateTime or the enum involved.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub


        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            ' This and the following overrides pass their calls on unchanged, so parsing, standard
            ' values and sub-properties behave exactly as for the underlying type.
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
            ' The property descriptor's ShouldSerializeValue finds the matching private
            ' ShouldSerialize function of MemoryArray; when it reports no value, the text is blank
            ' instead of 0, False or MinValue. Without a context the value is always converted
            ' normally.
            If ((Not (context Is Nothing)) _
                        AndAlso Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance))) Then
                Return ""
            End If
            ' Only values that are present, or reached without a context, get the underlying
            ' converter's normal text.
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class


    '--------------------------------------------------------------------------------
    'Class implementation to expose system properties to the user with 
    'fully qualified, static names for use with intellisense, etc.
    '--------------------------------------------------------------------------------
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> Public Class ManagementSystemProperties
        ''' <summary>
        ''' Refers to the same object as the wrapper's curObj, whether live or embedded, so both
        ''' always describe the same instance.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub


        <Browsable(True)> Public ReadOnly Property GENUS() As Integer
            Get
                ' __GENUS is 1 for a class and 2 for an instance; the boxed value is converted to
                ' Integer at run time.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property


        <Browsable(True)> Public ReadOnly Property [CLASS]() As String
            Get
                ' The same __CLASS value that ManagementClassName and CheckIfProperClass read.
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property


        <Browsable(True)> Public ReadOnly Property SUPERCLASS() As String
            Get
                ' The immediate parent class, which is also the first entry of DERIVATION.
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property


        <Browsable(True)> Public ReadOnly Property DYNASTY() As String
            Get
                ' The top class of the inheritance chain, which is also the last entry of
                ' DERIVATION.
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property


        <Browsable(True)> Public ReadOnly Property RELPATH() As String
            Get
                ' The path relative to the namespace, in the Class.DeviceID="key" form that
                ' ConstructPath writes after the namespace prefix.
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property


        <Browsable(True)> Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' The number of non-system properties the object carries.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property


        <Browsable(True)> Public ReadOnly Property DERIVATION() As String()
            Get
                ' The ancestor list that CheckIfProperClass walks, read here as a string array.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property


        <Browsable(True)> Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property


        <Browsable(True)> Public ReadOnly Property [NAMESPACE]() As String
            Get
                ' The namespace the object was read from, as reported by the service rather than
                ' by OriginatingNamespace.
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property


        <Browsable(True)> Public ReadOnly Property [PATH]() As String
            Get
                ' The full path of the object, including server and namespace.
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property

    End Class


    '--------------------------------------------------------------------------------
    'Enumerated values for given property(s) of the associated WMI class
    '--------------------------------------------------------------------------------
    Public Enum AccessValues
        ''' <summary>
        ''' 0, Unknown, is also what the Access property returns when the value is absent, so check
        ''' IsAccessNull to tell them apart.
        ''' </summary>
        Unknown = 0
        Readable = 1
        Writeable = 2
        Read_Write_Supported = 3
        Write_Once = 4
    End Enum


    '--------------------------------------------------------------------------------
    'Enumerated values for given property(s) of the associated WMI class
    '--------------------------------------------------------------------------------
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
        ''' <summary>
        ''' Not a value the service defines; the Availability getter returns it for an absent value
        ''' because 0 would otherwise have no name.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum


    '--------------------------------------------------------------------------------
    'Enumerated values for given property(s) of the associated WMI class
    '--------------------------------------------------------------------------------
    Public Enum ConfigManagerErrorCodeValues As Long
        ''' <summary>
        ''' Declared As Long to match the ToInt64 conversion in the ConfigManagerErrorCode getter.
        ''' </summary>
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
        ''' <summary>
        ''' Every member has an explicit value, so declaration order has no effect; 19 and 20 keep
        ''' their numbers.
        ''' </summary>
        Failure_using_the_VxD_loader_ = 20
        Your_registry_might_be_corrupted_ = 19
        System_failure_Try_changing_the_driver_for_this_device_If_that_does_not_work_see_your_hardware_documentation_Windows_is_removing_this_device_ = 21
        This_device_is_disabled_ = 22
        System_failure_Try_changing_the_driver_for_this_device_If_that_doesn_t_work_see_your_hardware_documentation_ = 23
        This_device_is_not_present_is_not_working_properly_or_does_not_have_all_its_drivers_installed_ = 24
        Windows_is_still_setting_up_this_device_ = 25
        ''' <summary>
        ''' 25 and 26 share the same descriptive text, so the suffix keeps the second identifier
        ''' distinct.
        ''' </summary>
        Windows_is_still_setting_up_this_device_0 = 26
        This_device_does_not_have_valid_log_configuration_ = 27
        The_drivers_for_this_device_are_not_installed_ = 28
        This_device_is_disabled_because_the_firmware_of_the_device_did_not_give_it_the_required_resources_ = 29
        This_device_is_using_an_Interrupt_Request_IRQ_resource_that_another_device_is_using_ = 30
        This_device_is_not_working_properly_because_Windows_cannot_load_the_drivers_required_for_this_device_ = 31
    End Enum


    '--------------------------------------------------------------------------------
    'Enumerated values for given property(s) of the associated WMI class
    '--------------------------------------------------------------------------------
    Public Enum ErrorAccessValues
        Other = 1
        Unknown = 2
        Read = 3
        Write = 4
        Partial_Write = 5
        ''' <summary>
        ''' Used only for an absent ErrorAccess value, which the getter maps to 0.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum


    '--------------------------------------------------------------------------------
    'Enumerated values for given property(s) of the associated WMI class
    '--------------------------------------------------------------------------------
    Public Enum ErrorDataOrderValues
        ''' <summary>
        ''' 0 is a real service value here, not a placeholder for absence, unlike the enums that
        ''' declare INVALID_ENUM_VALUE.
        ''' </summary>
        Unknown = 0
        Least_Significant_Byte_First = 1
        Most_Significant_Byte_First = 2
    End Enum


    '--------------------------------------------------------------------------------
    'Enumerated values for given property(s) of the associated WMI class
    '--------------------------------------------------------------------------------
    Public Enum ErrorInfoValues
        Other = 1
        Unknown = 2
        ''' <summary>
        ''' 3 is the value the descriptions of CorrectableError, ErrorAddress, ErrorTime and related
        ''' properties treat as making them unused.
        ''' </summary>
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
        ''' <summary>
        ''' Returned by the ErrorInfo getter only when the value is absent.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum


    '--------------------------------------------------------------------------------
    'Enumerated values for given property(s) of the associated WMI class
    '--------------------------------------------------------------------------------
    Public Enum PowerManagementCapabilitiesValues
        ''' <summary>
        ''' Applied to each array element by the PowerManagementCapabilities getter; a value outside
        ''' 0 to 7 still converts, just without a name.
        ''' </summary>
        Unknown = 0
        Not_Supported = 1
        Disabled = 2
        Enabled = 3
        Power_Saving_Modes_Entered_Automatically = 4
        Power_State_Settable = 5
        Power_Cycling_Supported = 6
        Timed_Power_On_Supported = 7
    End Enum


    '--------------------------------------------------------------------------------
    'Enumerated values for given property(s) of the associated WMI class
    '--------------------------------------------------------------------------------
    Public Enum StatusInfoValues
        Other = 1
        Unknown = 2
        Enabled = 3
        Disabled = 4
        Not_Applicable = 5
        ''' <summary>
        ''' Returned by the StatusInfo getter only when the value is absent; the service's own
        ''' values run from 1 to 5.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum

End Class
