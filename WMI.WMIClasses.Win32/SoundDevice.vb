' Wraps one instance of the WMI class Win32_SoundDevice in a designer-friendly Component, so
' callers read its WMI properties as typed .NET values. A wrapper is either bound to a
' ManagementObject, reached by path or DeviceID key, which supports Put, Delete and method calls,
' or holds a ManagementBaseObject treated as embedded, for which Scope, Path, CommitObject, Reset
' and SetPowerState skip the WMI work. The WMI property getters read through curObj, which points
' to whichever of the two objects is in use. The shared GetInstances and CreateInstance methods
' take their scope from an argument, then from StaticScope, then from a fresh root\CimV2 scope,
' and they hand back results wrapped by the nested collection and enumerator. Value-type getters
' turn a WMI null into 0, False or DateTime.MinValue; the Is...Null properties, the
' ShouldSerialize functions and WMIValueTypeConverter let tools tell those defaults apart from
' real values.
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

''' <summary>
''' Inherits Component so the wrapper can be placed on a designer surface. The Browsable attributes
''' decide what a property grid shows, and the Hidden serialization visibility keeps property values
''' out of designer-generated code.
''' </summary>
Public Class SoundDevice
    Inherits System.ComponentModel.Component

    ' Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    ' Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_SoundDevice"

    ' Private member variable to hold the ManagementScope which is used by the various methods.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    ' Underlying lateBound WMI object.
    Private PrivateLateBoundObject As System.Management.ManagementObject

    ''' <summary>
    ''' Built once per constructor from the bound or embedded object. It stores a reference to that
    ''' same object rather than a copy of its values, so it always reads whatever that object
    ''' currently holds.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties

    ''' <summary>
    ''' Backing field for AutoCommit; each constructor that does real work starts it at True.
    ''' </summary>
    Private AutoCommitProp As Boolean

    ' Save off the underlying ManagementBaseObject in case the instance represents an embedded object.
    Private embeddedObj As System.Management.ManagementBaseObject

    ' The current WMI object used
    Private curObj As System.Management.ManagementBaseObject

    ' Flag to indicate if the instance is an embedded object.
    Private isEmbedded As Boolean = False

#Region "Constructors"

    ' Different overloads of constructor to initialize an instance of Sound device class
    Public Sub New()
        ' Creates an unbound wrapper. A null path skips the class check and yields a
        ' ManagementObject with no path, which can be given one later through the Path property.
        Me.New(Nothing, Nothing, Nothing)
    End Sub

    Public Sub New(ByVal keyDeviceID As String)
        ' Builds a DeviceID key path with ConstructPath. Its class name is Win32_SoundDevice, so
        ' the class check succeeds by comparing names alone, without a round trip to WMI.
        Me.New(Nothing, New System.Management.ManagementPath(ConstructPath(keyDeviceID)), Nothing)
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyDeviceID As String)
        ' Builds the same key path as the key-only overload, but binds it against the supplied
        ' scope instead of passing Nothing.
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyDeviceID)), Nothing)
    End Sub

    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' The path-based overloads all funnel into the three-argument constructor and fill the
        ' missing scope or options with Nothing.
        Me.New(Nothing, path, getOptions)
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub

    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub

    ''' <summary>
    ''' Central constructor. It validates the class before it creates the ManagementObject, so a
    ''' path to a different class fails with ArgumentException instead of producing a wrapper over
    ''' the wrong class.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        AutoCommitProp = True
        ' A null path skips validation entirely and leaves an unbound object.
        If (Not (path) Is Nothing) Then
            ' curObj is still Nothing at this point, so ManagementClassName yields the constant
            ' Win32_SoundDevice. When the path names another class, CheckIfProperClass fetches
            ' that object to inspect its derivation, which contacts WMI.
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If
        ' Validation may already have created and fetched a separate ManagementObject. The one
        ' created here is the object the wrapper keeps.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' From here on ManagementClassName reports the bound object's __CLASS instead of the
        ' constant, and later Path assignments are checked against that name.
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Wraps an object already obtained from WMI, such as the objects returned by GetInstances and
    ''' CreateInstance. The class check accepts Win32_SoundDevice itself or any class whose
    ''' derivation includes it.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        AutoCommitProp = True
        ' ManagementClassName is still the constant here because curObj has not been assigned yet.
        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Embedded constructor. The object is only read and never bound, so Scope and Path return
    ''' Nothing, CommitObject does nothing, and Reset and SetPowerState return 0 without running.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New()
        AutoCommitProp = True
        If (CheckIfProperClass(theObject) = True) Then
            embeddedObj = theObject
            ' The system properties are read from the embedded object itself, because no bound
            ' object exists.
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
#End Region

#Region "Properties"
    ' Namespace of the WMI class.
    <System.ComponentModel.BrowsableAttribute(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A fixed literal rather than CreatedWmiNamespace or the object's __NAMESPACE, so it
            ' reports root\CimV2 whatever scope the object came from.
            Return "root\CimV2"
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the constant so that a result is defined before anything is bound.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                ' An object without a ClassPath has no class to read, so the constant stays.
                If (Not (curObj.ClassPath) Is Nothing) Then
                    ' For an instance of a derived class this returns the derived name, and
                    ' CheckIfProperClass then compares against that name.
                    strRet = CType(curObj("__CLASS"), String)
                    ' An empty __CLASS is treated the same as a missing one.
                    If ((strRet Is Nothing) _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' The same instance for the whole life of the wrapper; it is created in the
            ' constructor.
            Return PrivateSystemProperties
        End Get
    End Property

#Region "Class Properties"

    ' Underlying lateBound WMI object.
    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns the embedded object for embedded instances and the bound ManagementObject
            ' otherwise. This gives callers access to WMI properties that this wrapper does not
            ' expose.
            Return curObj
        End Get
    End Property

    ' ManagementScope of the object.
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope of their own, so Nothing is returned.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            ' For embedded instances an assignment is ignored rather than raising an error.
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    ' Path of the underlying WMI object.
    <BrowsableAttribute(True)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' Returns Nothing for embedded objects, in the same way as Scope.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementPath)
            If (isEmbedded = False) Then
                ' The check runs with no scope or options. If the new path names another class,
                ' that object may be fetched from WMI so its __DERIVATION can be inspected. A
                ' mismatch throws before the assignment, so the current path stays in place.
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                ' The same ManagementObject instance receives the new path, so curObj and
                ' SystemProperties keep referring to it.
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    ' Public static scope property which is used by the various methods.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <BrowsableAttribute(True)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' A null value here makes GetInstances and CreateInstance fall back to a new
            ' root\CimV2 scope.
            Return statMgmtScope
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            ' Affects every later GetInstances and CreateInstance call in the process that passes
            ' no scope. Wrappers that already exist keep the scope they were created with.
            statMgmtScope = value
        End Set
    End Property

    ''' <summary>
    ''' Lets callers, and ShouldSerializeAvailability, tell a missing value apart from the 0 that
    ''' Availability returns for null.
    ''' </summary>
    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsAvailabilityNull() As Boolean
        Get
            If curObj("Availability") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
    System.ComponentModel.BrowsableAttribute(True), _
    System.ComponentModel.Description("The availability and status of the device.  For example, the Availabilit" & _
      "y property indicates that the device is running and has full power (value=3), or" & _
      " is in a warning (4), test (5), degraded (10) or power save state (values 13-15 " & _
      "and 17). Regarding the power saving states, these are defined as follows: Value " & _
      "13 (""Power Save - Unknown"") indicates that the device is known to be in a power " & _
      "save mode, but its exact status in this mode is unknown; 14 (""Power Save - Low P" & _
      "ower Mode"") indicates that the device is in a power save state but still function" & _
      "ing, and may exhibit degraded performance; 15 (""Power Save - Standby"") describe" & _
      "s that the device is not functioning but could be brought to full power 'quickly" & _
      "'; and value 17 (""Power Save - Warning"") indicates that the device is in a warni" & _
      "ng state, though also in a power save mode."), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
      Public ReadOnly Property Availability() As AvailabilityValues
        Get
            ' A null value maps to 0, the INVALID_ENUM_VALUE member, so only IsAvailabilityNull
            ' shows that nothing was reported.
            If (curObj("Availability") Is Nothing) Then
                Return CType(0, AvailabilityValues)
            Else
                ' Convert.ToInt32 accepts whichever integer type WMI boxed. For example, a stored
                ' 3 becomes 3 and casts to Running_Full_Power. A number outside the enum is kept
                ' as a plain value, because the cast does not validate it.
                Return CType(System.Convert.ToInt32(curObj("Availability")), AvailabilityValues)
            End If
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Description("The Caption property is a short textual description (one-line string) of " & _
    "the object.")> _
    Public ReadOnly Property Caption() As String
        Get
            ' String getters need no null handling, because CType of Nothing to String yields
            ' Nothing.
            Return CType(curObj("Caption"), String)
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
        Get
            If curObj("ConfigManagerErrorCode") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <System.ComponentModel.Description("Indicates the Win32 Configuration Manager error code." & _
    "  The following values may be returned: " & vbLf & "0" & vbTab & "This device is working properly. " & vbLf & "1" & vbTab & "This device is not configured correc" & _
    "tly. " & vbLf & "2" & vbTab & "Windows cannot load the driver for this device. " & vbLf & "3" & vbTab & "The driver for this device might be corrupted, or yo" & _
    "ur system may be running low on memory or other resources. " & vbLf & "4" & vbTab & "This device is not working properly. One of its drivers or your " & _
    "registry might be corrupted. " & vbLf & "5" & vbTab & "The driver for this device needs a resource that Windows cannot" & _
    " manage. " & vbLf & "6" & vbTab & "The boot configuration for this device conflicts with other devices. " & vbLf & "7" & vbTab & "Cannot filter. " & vbLf & "8" & vbTab & "The driver loa" & _
    "der for the device is missing. " & vbLf & "9" & vbTab & "This device is not working properly because the controlling firmware is " & _
    "reporting the resources for the device incorrectly. " & vbLf & "10" & vbTab & "This device cannot start. " & vbLf & "11" & vbTab & "This device failed. " & vbLf & "12" & vbTab & "This dev" & _
    "ice cannot find enough free resources that it can use. " & vbLf & "13" & vbTab & "Windows cannot verify this device's resources. " & vbLf & "14" & vbTab & "This device cannot wor" & _
    "k properly until you restart your computer. " & vbLf & "15" & vbTab & "This device is not working properly because there is probably a re-enumeratio" & _
    "n problem. " & vbLf & "16" & vbTab & "Windows cannot identify all the resources this device uses. " & vbLf & "17" & vbTab & "This device is asking for an unknown resou" & _
    "rce type. " & vbLf & "18" & vbTab & "Reinstall the drivers for this device. " & vbLf & "19" & vbTab & "Your registry might be corrupted. " & vbLf & "20" & vbTab & "Failure using the VxD loader. " & vbLf & _
    "21" & vbTab & "System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this " & _
    "device. " & vbLf & "22" & vbTab & "This device is disabled. " & vbLf & "23" & vbTab & "System failure: Try changing the driver for this device. If that doesn't w" & _
    "ork, see your hardware documentation. " & vbLf & "24" & vbTab & "This device is not present, is not working properly, or does not have all its drivers install" & _
    "ed. " & vbLf & "25" & vbTab & "Windows is still setting up this device. " & vbLf & "26" & vbTab & "Windows is still setting up this device. " & vbLf & "27" & vbTab & "This device does not hav" & _
    "e valid log configuration. " & vbLf & "28" & vbTab & "The drivers for this device are not installed. " & vbLf & "29" & vbTab & "This device is disabled because the firmwar" & _
    "e of the device did not give it the required resources. " & vbLf & "30" & vbTab & "This device is using an Interrupt Request (IRQ) resource that another device" & _
    " is using. " & vbLf & "31" & vbTab & "This device is not working properly because Windows cannot load the drivers required for this device.")> _
    <System.ComponentModel.BrowsableAttribute(True), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
        Get
            ' A null value maps to 0, which this enum names This_device_is_working_properly_. Only
            ' IsConfigManagerErrorCodeNull shows whether a code was actually reported.
            If (curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return CType(0, ConfigManagerErrorCodeValues)
            Else
                ' The value is converted through Int64 because the enum's underlying type is Long.
                Return CType(System.Convert.ToInt64(curObj("ConfigManagerErrorCode")), ConfigManagerErrorCodeValues)
            End If
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
        Get
            If curObj("ConfigManagerUserConfig") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <System.ComponentModel.Description("Indicates whether the device is using a user-defined configuration."), _
    System.ComponentModel.BrowsableAttribute(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property ConfigManagerUserConfig() As Boolean
        Get
            ' A null value reads as False through Convert.ToBoolean(0), which looks like a real
            ' False unless IsConfigManagerUserConfigNull is checked.
            If curObj("ConfigManagerUserConfig") Is Nothing Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("ConfigManagerUserConfig"), Boolean)
            End If
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Description("CreationClassName indicates the name of the class or the subclass used i" & _
    "n the creation of an instance. When used with the other key properties of this c" & _
    "lass, this property allows all instances of this class and its subclasses to be " & _
    "uniquely identified.")> _
    Public ReadOnly Property CreationClassName() As String
        Get
            Return CType(curObj("CreationClassName"), String)
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
    System.ComponentModel.Description("The Description property provides a textual description of the object. "), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.BrowsableAttribute(True), _
    System.ComponentModel.Description("The DeviceID property contains information that uniquely identifies the " & _
    "sound device.")> _
    Public ReadOnly Property DeviceID() As String
        Get
            ' DeviceID is the key that ConstructPath writes into object paths, so this value can
            ' be passed back into New(keyDeviceID) to reach the same instance.
            Return CType(curObj("DeviceID"), String)
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDMABufferSizeNull() As Boolean
        Get
            If curObj("DMABufferSize") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
    System.ComponentModel.Description("The DMABufferSize property indicates the size of the Direct Memory Acces" & _
    "s buffer." & vbLf & "Example: 4"), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property DMABufferSize() As UShort
        Get
            ' Convert.ToUInt16(0) supplies the default for null.
            If curObj("DMABufferSize") Is Nothing Then
                Return System.Convert.ToUInt16(0)
            Else
                ' DirectCast unboxes without converting, so the boxed WMI value must already be a
                ' UShort; a boxed value of any other type would raise InvalidCastException.
                Return DirectCast(curObj("DMABufferSize"), UShort)
            End If
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsErrorClearedNull() As Boolean
        Get
            If curObj("ErrorCleared") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <System.ComponentModel.Description("ErrorCleared is a boolean property indicating that the error reported in " & _
    "LastErrorCode property is now cleared."), _
    System.ComponentModel.BrowsableAttribute(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property ErrorCleared() As Boolean
        Get
            ' A null value reads as False, like the other Boolean getters; IsErrorClearedNull
            ' separates the two cases.
            If curObj("ErrorCleared") Is Nothing Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("ErrorCleared"), Boolean)
            End If
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Description("ErrorDescription is a free-form string supplying more information about t" & _
    "he error recorded in LastErrorCode property, and information on any corrective " & _
    "actions that may be taken.")> _
    Public ReadOnly Property ErrorDescription() As String
        Get
            Return CType(curObj("ErrorDescription"), String)
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If curObj("InstallDate") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <System.ComponentModel.Description("The InstallDate property is datetime value indicating when the object wa" & _
    "s installed. A lack of a value does not indicate that the object is not installe" & _
    "d."), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.BrowsableAttribute(True), _
    TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property InstallDate() As DateTime
        Get
            If (Not (curObj("InstallDate")) Is Nothing) Then
                ' The raw value is a DMTF datetime string. ToDateTime converts it to local time
                ' and throws ArgumentOutOfRangeException when the string is not 25 characters long
                ' or a field fails to parse, so a malformed value surfaces from this getter.
                Return ToDateTime(CType(curObj("InstallDate"), String))
            Else
                ' MinValue stands in for null; IsInstallDateNull confirms which case applies.
                Return DateTime.MinValue
            End If
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsLastErrorCodeNull() As Boolean
        Get
            If curObj("LastErrorCode") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    System.ComponentModel.Description("LastErrorCode captures the last error code reported by the logical device." & _
    "")> _
    Public ReadOnly Property LastErrorCode() As UInteger
        Get
            If curObj("LastErrorCode") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            Else
                ' The same unboxing rule as DMABufferSize applies, here for UInteger.
                Return DirectCast(curObj("LastErrorCode"), UInteger)
            End If
        End Get
    End Property

    <System.ComponentModel.Description("The Manufacturer property names the manufacturer of the sound device." & vbLf & "Example: Creative Labs"), _
    System.ComponentModel.BrowsableAttribute(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Manufacturer() As String
        Get
            Return CType(curObj("Manufacturer"), String)
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMPU401AddressNull() As Boolean
        Get
            If curObj("MPU401Address") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Description("The MPU401Address property indicates the starting I/O address assigned t" & _
    "o the MPU-401 port of the sound device." & vbLf & "Example: 300"), _
    System.ComponentModel.BrowsableAttribute(True), _
    TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property MPU401Address() As UInteger
        Get
            If curObj("MPU401Address") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            Else
                ' The same unboxing rule applies; a null value reads as 0.
                Return DirectCast(curObj("MPU401Address"), UInteger)
            End If
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
    System.ComponentModel.Description("The Name property defines the label by which the object is known. When su" & _
    "bclassed, the Name property can be overridden to be a Key property."), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"), String)
        End Get
    End Property

    ' Win32 Plug and Play device ID of the logical device.  Example: *PNP030b
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Description("Indicates the Win32 Plug and Play device ID of the logical device.  Exam" & _
    "ple: *PNP030b"), _
    System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property PNPDeviceID() As String
        Get
            Return CType(curObj("PNPDeviceID"), String)
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.BrowsableAttribute(True), _
    System.ComponentModel.Description("Indicates the specific power-related capabilities of the logical device. " & _
    "The array values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-expl" & _
    "anatory. The value, 3=""Enabled"" indicates that the power management features are" & _
    " currently enabled but the exact feature set is unknown or the information is un" & _
    "available. ""Power Saving Modes Entered Automatically"" (4) describes that a devic" & _
    "e can change its power state based on usage or other criteria. ""Power State Sett" & _
    "able"" (5) indicates that the SetPowerState method is supported. ""Power Cycling S" & _
    "upported"" (6) indicates that the SetPowerState method can be invoked with the Pow" & _
    "erState input variable set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7)" & _
    " indicates that the SetPowerState method can be invoked with the PowerState input" & _
    " variable set to 5 (""Power Cycle"") and the Time parameter set to a specific date" & _
    " and time, or interval, for power-on.")> _
    Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
        Get
            ' CType to System.Array leaves Nothing when the property is null, and that Nothing is
            ' returned as is instead of an empty array.
            Dim arrData As System.Array = CType(curObj("PowerManagementCapabilities"), System.Array)
            If (arrData Is Nothing) Then
                Return Nothing
            End If
            ' Sized to match the source. An empty WMI array gives Length - 1 = -1, which VB treats
            ' as a zero-length array, so the result is empty rather than Nothing.
            Dim arrEnumValues(arrData.Length - 1) As PowerManagementCapabilitiesValues
            Dim intCounter As Integer = 0
            intCounter = 0
            Do While (intCounter < arrData.Length)
                ' Each element goes through Int32 before the enum cast; for example, a stored 5
                ' becomes Power_State_Settable.
                arrEnumValues(intCounter) = CType(System.Convert.ToInt32(arrData.GetValue(intCounter)), PowerManagementCapabilitiesValues)
                intCounter = (intCounter + 1)
            Loop
            Return arrEnumValues
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
        Get
            If curObj("PowerManagementSupported") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
    System.ComponentModel.Description("Boolean indicating that the Device can be power managed - ie, put into a p" & _
    "ower save state. This boolean does not indicate that power management features " & _
    "are currently enabled, or if enabled, what features are supported. Refer to the " & _
    "PowerManagementCapabilities array for this information. If this boolean is false" & _
    ", the integer value 1, for the string, ""Not Supported"", should be the only entry" & _
    " in the PowerManagementCapabilities array."), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property PowerManagementSupported() As Boolean
        Get
            If curObj("PowerManagementSupported") Is Nothing Then
                Return System.Convert.ToBoolean(0)
            Else
                ' A non-null value is converted with CType; a null value falls back to False
                ' above.
                Return CType(curObj("PowerManagementSupported"), Boolean)
            End If
        End Get
    End Property

    ' Product name of the sound device
    <System.ComponentModel.BrowsableAttribute(True), _
    System.ComponentModel.Description("The ProductName property indicates the product name of the sound device." & _
    vbLf & "Example: Creative Labs SoundBlaster AWE64PNP"), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ProductName() As String
        Get
            Return CType(curObj("ProductName"), String)
        End Get
    End Property

    ' String indicating the current status of the object
    <System.ComponentModel.BrowsableAttribute(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Description("The Status property is a string indicating the current status of the obje" & _
    "ct. Various operational and non-operational statuses can be defined. Operationa" & _
    "l statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an " & _
    "element may be functioning properly but predicting a failure in the near future." & _
    " An example is a SMART-enabled hard drive. Non-operational statuses can also be " & _
    "specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter" & _
    ", ""Service"", could apply during mirror-resilvering of a disk, reload of a user p" & _
    "ermissions list, or other administrative work. Not all such work is on-line, yet" & _
    " the managed element is neither ""OK"" nor in one of the other states.")> _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"), String)
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsStatusInfoNull() As Boolean
        Get
            If curObj("StatusInfo") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <System.ComponentModel.Description("StatusInfo is a string indicating whether the logical device is in an en" & _
    "abled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. " & _
    "If this property does not apply to the logical device, the value, 5 (""Not Appl" & _
    "icable""), should be used."), _
    System.ComponentModel.BrowsableAttribute(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property StatusInfo() As StatusInfoValues
        Get
            ' A null value gives INVALID_ENUM_VALUE (0), while the named states start at Other =
            ' 1.
            If curObj("StatusInfo") Is Nothing Then
                Return CType(0, StatusInfoValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("StatusInfo")), StatusInfoValues)
            End If
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Description("The scoping System's CreationClassName.")> _
    Public ReadOnly Property SystemCreationClassName() As String
        Get
            Return CType(curObj("SystemCreationClassName"), String)
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Description("The scoping System's Name.")> _
    Public ReadOnly Property SystemName() As String
        Get
            Return CType(curObj("SystemName"), String)
        End Get
    End Property
#End Region
#End Region

    ' Checks if the class passed is of the appropriate class type.
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' Fast path: compares the class name in the path text case-insensitively with invariant
        ' culture, so win32_sounddevice matches without contacting WMI.
        If ((Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' Otherwise a ManagementObject is built from the same arguments, and the object
            ' overload reads its __CLASS and __DERIVATION, which requires fetching the instance. A
            ' path that names a subclass of Win32_SoundDevice is accepted this way.
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ' Checks if the class passed is of the appropriate class type.
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' An exact class match, ignoring case, is accepted first.
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"), String), ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' __DERIVATION lists the object's ancestor classes. Any entry equal to
            ' ManagementClassName accepts the object, so instances of derived classes can be
            ' wrapped as well.
            Dim parentArray As System.Array = CType(theObj("__DERIVATION"), System.Array)
            ' A missing derivation array falls through to False.
            If (Not (parentArray) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parentArray.Length)
                    If (String.Compare(CType(parentArray.GetValue(count), String), ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        ' Reached when neither the class nor any ancestor matches. Each constructor, and the Path
        ' setter, turns this result into an ArgumentException.
        Return False
    End Function

    '''/////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Description:
    '''//      Check if any Availability enumeration value is null
    '''// Input Parameters:
    '''//      NONE
    '''// Output Parameters:
    '''//      True            - No enumeration value is 'null'
    '''//      False           - Enumeration value is 'null' (i.e. not set)
    Private Function ShouldSerializeAvailability() As Boolean
        ' The component model finds methods named ShouldSerialize plus a property name by
        ' reflection, including private ones. Returning False marks the value as unset, which
        ' makes WMIValueTypeConverter.ConvertTo display an empty string.
        If (Me.IsAvailabilityNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''/////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Description:
    '''//      Check if any ConfigManagerErrorCode enumeration value is null
    '''// Input Parameters:
    '''//      NONE
    '''// Output Parameters:
    '''//      True            - No enumeration value is 'null'
    '''//      False           - Enumeration value is 'null' (i.e. not set)
    Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
        ' Without this, a null ConfigManagerErrorCode would display as
        ' This_device_is_working_properly_, because the getter maps null to 0.
        If (Me.IsConfigManagerErrorCodeNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''/////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Description:
    '''//      Check if any ConfigManagerUserConfig enumeration value is null
    '''// Input Parameters:
    '''//      NONE
    '''// Output Parameters:
    '''//      True            - No enumeration value is 'null'
    '''//      False           - Enumeration value is 'null' (i.e. not set)
    Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
        ' Needed because the getter reports a null ConfigManagerUserConfig as False.
        If (Me.IsConfigManagerUserConfigNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''/////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Description:
    '''//      Check if any DMABufferSize enumeration value is null
    '''// Input Parameters:
    '''//      NONE
    '''// Output Parameters:
    '''//      True            - No enumeration value is 'null'
    '''//      False           - Enumeration value is 'null' (i.e. not set)
    Private Function ShouldSerializeDMABufferSize() As Boolean
        ' Separates a null DMABufferSize from a real size of 0.
        If (Me.IsDMABufferSizeNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''/////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Description:
    '''//      Check if any ErrorCleared enumeration value is null
    '''// Input Parameters:
    '''//      NONE
    '''// Output Parameters:
    '''//      True            - No enumeration value is 'null'
    '''//      False           - Enumeration value is 'null' (i.e. not set)
    Private Function ShouldSerializeErrorCleared() As Boolean
        ' Separates a null ErrorCleared from a reported False.
        If (Me.IsErrorClearedNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''/////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Description:
    '''//      Routine used to convert from WMI format to System.DateTime format, taking into account
    '''//      whether datetime is represented as a date and time, or as a time interval.
    '''// Input Parameters:
    '''//      dmtfDate - WMI datetime value
    '''//      returns a DateTime value reflecting the WMI time
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' Each component starts from DateTime.MinValue (year 1, month 1, day 1, time 00:00:00). A
        ' field written as asterisks in the DMTF string therefore keeps that default.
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
        ' Holds the fraction of a second in 100-nanosecond ticks; it stays 0 when the microsecond
        ' field is asterisks.
        Dim ticks As Long = 0
        Dim tempString As String = dmtfDate
        Dim returnValue As DateTime = DateTime.MinValue
        Dim tempDate As String = String.Empty

        ' Null, empty and any length other than 25 all throw, because the fixed offsets below
        ' assume the full layout yyyymmddHHMMSS.mmmmmmsUUU.
        If tempString Is Nothing Then
            Throw New ArgumentOutOfRangeException
        End If

        If tempString.Length = 0 Then
            Throw New ArgumentOutOfRangeException
        End If

        If tempString.Length <> 25 Then
            Throw New ArgumentOutOfRangeException
        End If

        Try
            ' Characters 0-3 are the year. The next fields take 2 characters each, at offsets 4,
            ' 6, 8, 10 and 12, and the dot at offset 14 is skipped.
            tempDate = tempString.Substring(0, 4)
            If "****" <> tempDate Then
                year = Int32.Parse(tempDate)
            End If

            tempDate = tempString.Substring(4, 2)
            If "**" <> tempDate Then
                month = Int32.Parse(tempDate)
            End If

            tempDate = tempString.Substring(6, 2)
            If "**" <> tempDate Then
                day = Int32.Parse(tempDate)
            End If

            tempDate = tempString.Substring(8, 2)
            If "**" <> tempDate Then
                hour = Int32.Parse(tempDate)
            End If

            tempDate = tempString.Substring(10, 2)
            If "**" <> tempDate Then
                minute = Int32.Parse(tempDate)
            End If

            tempDate = tempString.Substring(12, 2)
            If "**" <> tempDate Then
                second = Int32.Parse(tempDate)
            End If

            ' Characters 15-20 are microseconds, and multiplying by 10 gives ticks; for example,
            ' 123456 microseconds becomes 1234560 ticks.
            tempDate = tempString.Substring(15, 6)
            If "******" <> tempDate Then
                ticks = Int64.Parse(tempDate) * 10
            End If

            ' Int32.Parse accepts a leading minus sign, so this rejects fields such as -1 that
            ' parse but are negative.
            If year < 0 OrElse month < 0 OrElse day < 0 OrElse hour < 0 OrElse minute < 0 OrElse minute < 0 OrElse second < 0 OrElse ticks < 0 Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch ex As Exception
            ' Any parse failure, and the negative check above, is rethrown as a bare
            ' ArgumentOutOfRangeException, so callers see one exception type.
            Throw New System.ArgumentOutOfRangeException
        End Try

        ' This runs outside the Try. An impossible component, such as month 13 or day 32, makes
        ' the DateTime constructor throw its own ArgumentOutOfRangeException.
        returnValue = New DateTime(year, month, day, hour, minute, second, 0)
        returnValue = returnValue.AddTicks(ticks)

        ' Takes the local UTC offset that applies at that moment, so daylight saving for the given
        ' date is taken into account.
        Dim tempSpan As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(returnValue)

        Dim tickOffset As Integer = 0
        Dim tickOffsetLong As Long = 0
        ' Converted to whole minutes to match the DMTF offset unit; integer division drops any
        ' remainder.
        Dim offsetToBeAdjusted As Long = tempSpan.Ticks \ TimeSpan.TicksPerMinute

        ' Characters 22-24 hold the offset in minutes. When they are asterisks, no time-zone
        ' adjustment is made and the value is returned as parsed.
        tempDate = tempString.Substring(22, 3)
        If "***" <> tempDate Then
            ' Re-reads the offset from position 21 so that the sign is included; for example, +060
            ' parses to 60 and -300 parses to -300.
            tempDate = tempString.Substring(21, 4)

            Try
                tickOffset = Int32.Parse(tempDate)
            Catch ex As Exception
                Throw New ArgumentOutOfRangeException
            End Try

            ' Shifts the value from the string's zone into local time. With a local offset of 120
            ' and a string offset of +060, the result moves 60 minutes later; with equal offsets
            ' it is unchanged.
            tickOffsetLong = offsetToBeAdjusted - tickOffset
            returnValue = returnValue.AddMinutes(CType(tickOffsetLong, Double))
        End If

        Return returnValue
    End Function

    '''/////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Description:
    '''//      Routine used to convert from System.DateTime format to WMI format, to set properties
    '''//      of DateTime type.
    '''// Input Parameters:
    '''//      date - date to be converted
    '''//      returns a String value in WMI format
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim tempDmtfDate As String = String.Empty

        ' The local UTC offset for this value, including daylight saving, becomes the DMTF offset
        ' suffix.
        Dim tempSpan As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim offsetToBeAdjusted As Long = tempSpan.Ticks \ TimeSpan.TicksPerMinute
        Dim utcString As String = String.Empty

        ' The suffix holds only three digits, so an offset beyond 999 minutes is handled by
        ' converting the time to UTC and writing +000.
        If Math.Abs(offsetToBeAdjusted) > 999 Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If tempSpan.Ticks >= 0 Then
                ' Positive offsets, and zero, are padded to three digits; for example, 60 minutes
                ' becomes +060 and 0 becomes +000.
                utcString = String.Concat("+", CType(tempSpan.Ticks \ TimeSpan.TicksPerMinute, String).PadLeft(3, "0"c))
            Else
                ' For a negative offset the minus sign is stripped from the text, the digits are
                ' padded, and the sign is put back. For example, -60 becomes -060 and -300 stays
                ' -300.
                utcString = offsetToBeAdjusted.ToString
                utcString = String.Concat("-", utcString.Substring(1, utcString.Length - 1).PadLeft(3, "0"c))
            End If
        End If

        ' Fixed-width fields keep the result at exactly the 25 characters ToDateTime requires: 4
        ' for the year, 2 each for month, day, hour, minute and second, a dot, 6 for microseconds
        ' and 4 for the offset.
        tempDmtfDate = [date].Year.ToString.PadLeft(4, "0"c)
        tempDmtfDate = String.Concat(tempDmtfDate, [date].Month.ToString.PadLeft(2, "0"c))
        tempDmtfDate = String.Concat(tempDmtfDate, [date].Day.ToString.PadLeft(2, "0"c))
        tempDmtfDate = String.Concat(tempDmtfDate, [date].Hour.ToString.PadLeft(2, "0"c))
        tempDmtfDate = String.Concat(tempDmtfDate, [date].Minute.ToString.PadLeft(2, "0"c))
        tempDmtfDate = String.Concat(tempDmtfDate, [date].Second.ToString.PadLeft(2, "0"c))
        tempDmtfDate = String.Concat(tempDmtfDate, ".")

        Dim initializer As DateTime = [date]
        ' Create a DateTime using only up to the 'Second' part, so that fractional seconds
        ' can be extracted, eg: "MilliSeconds"
        Dim dummyDate As New DateTime(initializer.Year, initializer.Month, initializer.Day, initializer.Hour, initializer.Minute, initializer.Second, 0)
        ' Using only the millisecond part avoids the possibilty of overflow, since
        ' .net ticks are a bigger range than DMTF interval format.
        Dim microsec As Long = ([date].Ticks - dummyDate.Ticks) * 1000 \ TimeSpan.TicksPerMillisecond
        ' The leftover ticks times 1000, divided by TicksPerMillisecond (10000), equals the ticks
        ' divided by 10, which is microseconds. For example, 1234567 leftover ticks give 123456.
        Dim strMicrosec As String = microsec.ToString

        ' The leftover is less than one second, so the value stays below 1000000; the cut keeps
        ' the field at six digits.
        If strMicrosec.Length > 6 Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If

        ' Left-padding keeps leading zeros; for example, 42 microseconds is written as 000042.
        tempDmtfDate = String.Concat(tempDmtfDate, strMicrosec.PadLeft(6, "0"c))
        tempDmtfDate = String.Concat(tempDmtfDate, utcString)

        Return tempDmtfDate
    End Function

    '''/////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Description:
    '''//      Check if any InstallDate enumeration value is null
    '''// Input Parameters:
    '''//      NONE
    '''// Output Parameters:
    '''//      True            - No enumeration value is 'null'
    '''//      False           - Enumeration value is 'null' (i.e. not set)
    Private Function ShouldSerializeInstallDate() As Boolean
        ' Keeps a null InstallDate from being shown as DateTime.MinValue.
        If (Me.IsInstallDateNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''/////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Description:
    '''//      Check if any LastErrorCode enumeration value is null
    '''// Input Parameters:
    '''//      NONE
    '''// Output Parameters:
    '''//      True            - No enumeration value is 'null'
    '''//      False           - Enumeration value is 'null' (i.e. not set)
    Private Function ShouldSerializeLastErrorCode() As Boolean
        ' Separates a null LastErrorCode from a reported code of 0.
        If (Me.IsLastErrorCodeNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''/////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Description:
    '''//      Check if any MPU401Address enumeration value is null
    '''// Input Parameters:
    '''//      NONE
    '''// Output Parameters:
    '''//      True            - No enumeration value is 'null'
    '''//      False           - Enumeration value is 'null' (i.e. not set)
    Private Function ShouldSerializeMPU401Address() As Boolean
        ' Separates a null MPU401Address from a real address of 0.
        If (Me.IsMPU401AddressNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''/////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Description:
    '''//      Check if any PowerManagementSupported enumeration value is null
    '''// Input Parameters:
    '''//      NONE
    '''// Output Parameters:
    '''//      True            - No enumeration value is 'null'
    '''//      False           - Enumeration value is 'null' (i.e. not set)
    Private Function ShouldSerializePowerManagementSupported() As Boolean
        ' Needed because the getter reports a null PowerManagementSupported as False.
        If (Me.IsPowerManagementSupportedNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''/////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Description:
    '''//      Check if any StatusInfo enumeration value is null
    '''// Input Parameters:
    '''//      NONE
    '''// Output Parameters:
    '''//      True            - No enumeration value is 'null'
    '''//      False           - Enumeration value is 'null' (i.e. not set)
    Private Function ShouldSerializeStatusInfo() As Boolean
        ' Separates a null StatusInfo from the INVALID_ENUM_VALUE that the getter returns for it.
        If (Me.IsStatusInfoNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''/////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Description:
    '''//      Commits the underlying Managed Object to the WMI instance representing this object
    <BrowsableAttribute(True)> Public Sub CommitObject()
        ' Put writes the bound object's current property values back to WMI. For embedded objects
        ' there is no instance to write to, so the call does nothing.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    '''/////////////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Builds the WMI object path from the key property value.
    Private Shared Function ConstructPath(ByVal keyDeviceID As String) As String
        ' Escaping runs in a fixed order: backslashes are doubled before quotes receive a
        ' backslash, so the backslashes added in front of quotes are not doubled again.
        Dim strPath As String = "root\CimV2:Win32_SoundDevice"
        ' The key is placed between double quotes, with backslashes and quotes escaped. For
        ' example, keyDeviceID X gives root\CimV2:Win32_SoundDevice.DeviceID="X".
        strPath = String.Concat(strPath, String.Concat(".DeviceID=", String.Concat("""", String.Concat(keyDeviceID.Replace("\", "\\").Replace("""", "\"""), """"))))
        Return strPath
    End Function

    '''/////////////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Different overloads of GetInstances() help in enumerating instances of the WMI class.
    Public Shared Overloads Function GetInstances() As SoundDeviceCollection
        ' Casting Nothing to ManagementScope and EnumerationOptions picks the class-enumeration
        ' overload. Two bare Nothing arguments would match several two-argument overloads.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    Public Shared Overloads Function GetInstances(ByVal condition As String) As SoundDeviceCollection
        ' Routes to the query-based overload with no scope and no property list.
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    Public Shared Overloads Function GetInstances(ByVal selectedProperties() As String) As SoundDeviceCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Shared Overloads Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SoundDeviceCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    Public Shared Overloads Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As SoundDeviceCollection
        ' Scope order: the argument first, then StaticScope, then a new scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' The class path is fixed to Win32_SoundDevice in root\CimV2, and GetInstances on the
        ' ManagementClass enumerates its instances.
        Dim pathObj As New ManagementPath
        pathObj.ClassName = "Win32_SoundDevice"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Caller-supplied options are used unchanged. The default options set EnsureLocatable, so
        ' returned objects keep the path data needed for later Put, Delete and method calls.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = True
        End If
        ' Results are wrapped lazily: each ManagementObject becomes a SoundDevice only when it is
        ' enumerated or copied.
        Return New SoundDeviceCollection(clsObject.GetInstances(enumOptions))
    End Function

    Public Shared Overloads Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As SoundDeviceCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Shared Overloads Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As SoundDeviceCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    Public Shared Overloads Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SoundDeviceCollection
        ' Uses the same scope order as the class-enumeration overload.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds a WQL SELECT on Win32_SoundDevice, using condition as the WHERE text
        ' and selectedProperties as the column list.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SoundDevice", condition, selectedProperties))
        ' Unlike the class-enumeration overload, this one always uses fresh options with
        ' EnsureLocatable set, and callers cannot supply their own.
        Dim enumOptions As New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New SoundDeviceCollection(ObjectSearcher.Get)
    End Function

    '''/////////////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Creates a new instance of the WMI class.
    <BrowsableAttribute(True)> _
    Public Shared Function CreateInstance() As SoundDevice
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' Uses the same order as GetInstances, minus the argument: StaticScope, or else a new
        ' scope on CreatedWmiNamespace.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim tmpPath As New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New System.Management.ManagementClass(mgmtScope, tmpPath, Nothing)
        ' ManagementClass.CreateInstance returns a new in-memory ManagementObject, which selects
        ' the non-embedded constructor. Nothing exists in WMI until CommitObject calls Put.
        Return New SoundDevice(tmpMgmtClass.CreateInstance)
    End Function

    '''/////////////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Deletes the WMI instance represented by this object.
    <BrowsableAttribute(True)> _
    Public Sub Delete()
        ' Calls Delete on the bound ManagementObject, which removes the WMI instance that its path
        ' points to.
        PrivateLateBoundObject.Delete()
    End Sub

    Public Function Reset() As UInteger
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim outParams As System.Management.ManagementBaseObject
            ' Reset takes no input, so Nothing is passed as the in-parameters object; the WMI
            ' result code comes back in ReturnValue.
            outParams = PrivateLateBoundObject.InvokeMethod("Reset", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            ' Embedded objects cannot be invoked, so 0 is returned without calling WMI.
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    Public Function SetPowerState(ByVal PowerState As UShort, ByVal Time As DateTime) As UInteger
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' GetMethodParameters returns an object shaped like the method's input signature, and
            ' its fields are filled by name.
            inParams = PrivateLateBoundObject.GetMethodParameters("SetPowerState")
            inParams("PowerState") = PowerState
            ' Time is sent as a DMTF string in local time with the local offset, as produced by
            ' ToDmtfDateTime.
            inParams("Time") = ToDmtfDateTime(Time)
            Dim outParams As System.Management.ManagementBaseObject
            outParams = PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)
            ' ReturnValue carries the method's result code, converted to UInteger.
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    '''/////////////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Enumerated values for the properties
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
        ''' <summary>
        ''' The _0 suffix separates 26 from 25, which share the same description.
        ''' </summary>
        Windows_is_still_setting_up_this_device_0 = 26
        This_device_does_not_have_valid_log_configuration_ = 27
        The_drivers_for_this_device_are_not_installed_ = 28
        This_device_is_disabled_because_the_firmware_of_the_device_did_not_give_it_the_required_resources_ = 29
        This_device_is_using_an_Interrupt_Request_IRQ_resource_that_another_device_is_using_ = 30
        This_device_is_not_working_properly_because_Windows_cannot_load_the_drivers_required_for_this_device_ = 31
    End Enum

    ''' <summary>
    ''' INVALID_ENUM_VALUE = 0 is what StatusInfo returns for a null value.
    ''' </summary>
    Public Enum StatusInfoValues
        INVALID_ENUM_VALUE = 0
        Other = 1
        Unknown = 2
        Enabled = 3
        Disabled = 4
        Not_Applicable = 5
    End Enum

    ''' <summary>
    ''' INVALID_ENUM_VALUE = 0 is what Availability returns for a null value.
    ''' </summary>
    Public Enum AvailabilityValues
        INVALID_ENUM_VALUE = 0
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
    End Enum

    ''' <summary>
    ''' No member is reserved for null, because PowerManagementCapabilities returns Nothing when the
    ''' array is null.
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

    '''/////////////////////////////////////////////////////////////////////////////////////////////////////////
    '''// TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter

        ''' <summary>
        ''' Converter for the property's own type. Every override other than ConvertTo passes
        ''' straight through to it.
        ''' </summary>
        Private baseConverter As System.ComponentModel.TypeConverter

        ''' <summary>
        ''' The component model supplies the property's type when it creates a converter named in a
        ''' TypeConverter attribute that has a Type constructor. Each property therefore gets a
        ''' converter for its own type, such as Boolean or UShort.
        ''' </summary>
        Public Sub New(ByVal baseType As Type)
            MyBase.New()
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
            Return Me.baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When the property's ShouldSerialize method returns False, meaning the WMI value is
            ' null, the text is an empty string instead of a default such as 0 or False. Without a
            ' context the base converter is used.
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    '''/////////////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Enumerator implementation to enable looping over SoundDevice Collection.
    Public Class SoundDeviceCollection
        Implements System.Collections.ICollection

        ''' <summary>
        ''' Holds the raw WMI results; items are wrapped in SoundDevice only on demand.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            Me.ObjectCollection = objCollection
        End Sub

        ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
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
                ' The collection itself serves as the lock object.
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' Works in two passes. ManagementObjects are copied first, then each copied slot from
        ''' index onward is replaced by a SoundDevice built from it, so the target array must accept
        ''' both types, for example Object(). With index 2 and three results, slots 2, 3 and 4 end
        ''' up holding wrappers.
        ''' </summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            Dim lastIndex As Integer = (index + Me.ObjectCollection.Count)
            Do While (i < lastIndex)
                array.SetValue(New SoundDevice(CType(array.GetValue(i), System.Management.ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Enumeration wraps the underlying enumerator rather than copying the results.
            Return New SoundDeviceEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function

        Public Class SoundDeviceEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                Me.ObjectEnumerator = objEnum
            End Sub

            ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new SoundDevice is created on every read of Current, so two reads give two
                    ' wrappers over the same ManagementObject, and the constructor's class check
                    ' runs each time.
                    Return New SoundDevice(CType(Me.ObjectEnumerator.Current, System.Management.ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Advancing and resetting delegate to the WMI enumerator, so the wrapper keeps no
                ' position of its own.
                Return Me.ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    '''/////////////////////////////////////////////////////////////////////////////////////////////////////////
    '''// Represents the WMI system properties which are inherited by every management object.
    <TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        ''' <summary>
        ''' Refers to the same object as the owning wrapper's curObj. Each property reads one
        ''' double-underscore system property when it is asked for.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub

        <BrowsableAttribute(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CType converts the boxed WMI integer; a null value gives 0.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Cast to a String array, which is the same list that CheckIfProperClass walks
                ' when it matches derived classes.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property PATH() As String
            Get
                ' The full object path as WMI reports it; RELPATH above is the relative form
                ' without server and namespace.
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class
End Class
