Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management

''' <summary>
''' Inheriting Component lets the wrapper sit on a design surface. The Browsable and
''' DesignerSerializationVisibility attributes on its properties control what a property grid shows,
''' and they keep the WMI-backed values out of designer-generated code.
''' </summary>
Public Class Refrigeration
    Inherits System.ComponentModel.Component

    'private class member variables.  These variables are used for
    'the implementation of the properties of the class
    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' This is the bound WMI instance used for scope, path, commit, delete and method calls. It
    ''' stays Nothing when the wrapper was built around an embedded object, which is why those
    ''' members test isEmbedded first.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    ''' <summary>
    ''' Backing field for AutoCommit, set to True by each of the three constructors that do the real
    ''' work.
    ''' </summary>
    Private AutoCommitProp As Boolean

    'Private variable to hold the embedded property representing the instance.
    Private embeddedObj As ManagementBaseObject
    ''' <summary>
    ''' Every property getter indexes this object by WMI property name. It points at
    ''' PrivateLateBoundObject for bound wrappers and at embeddedObj for embedded ones, so the
    ''' getters need not know which kind they serve.
    ''' </summary>
    Private curObj As ManagementBaseObject
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor succeeds. It selects the no-op branches
    ''' in Scope, Path, CommitObject, Reset and SetPowerState.
    ''' </summary>
    Private isEmbedded As Boolean

    'The default namespace that the WMI class is created in.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    'The name of the WMI class that represents this .NET class.
    Private Shared CreatedClassName As String = "Win32_Refrigeration"

    'Private static variable for holding the default WMI path (if any) used by instances 
    ' of this class.
    Private Shared statMgmtScope As ManagementScope = Nothing

    ''' <summary>
    ''' Creates a wrapper around an unbound ManagementObject. With a Nothing path the class check is
    ''' skipped, and no instance is selected until Path is set.
    ''' </summary>
    Public Sub New()
        Me.New(Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Binds to the instance whose DeviceID equals keyDeviceID. ConstructPath quotes and escapes
    ''' the key, and a Nothing key fails there before any WMI access.
    ''' </summary>
    Public Sub New(keyDeviceID As String)
        Me.New(Nothing, New ManagementPath(ConstructPath(keyDeviceID)), Nothing)
    End Sub

    ''' <summary>
    ''' Same as the DeviceID constructor, but the object connects through the given scope instead of
    ''' a Nothing one.
    ''' </summary>
    Public Sub New(mgmtScope As ManagementScope, keyDeviceID As String)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyDeviceID)), Nothing)
    End Sub

    ''' <summary>
    ''' The path-based constructors forward to the three-argument constructor with Nothing for
    ''' whatever was not supplied, so all of them share its class check.
    ''' </summary>
    Public Sub New(path As ManagementPath, getOptions As ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub

    Public Sub New(mgmtScope As ManagementScope, path As ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub

    Public Sub New(path As ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub

    ''' <summary>
    ''' Core constructor for bound wrappers. It validates the class before creating the wrapped
    ''' ManagementObject, so a mismatch throws ArgumentException before any field but AutoCommitProp
    ''' and isEmbedded is set.
    ''' </summary>
    Public Sub New(mgmtScope As ManagementScope, path As ManagementPath, getOptions As ObjectGetOptions)
        MyBase.New()
        AutoCommitProp = True
        isEmbedded = False
        ' ManagementClassName still returns CreatedClassName at this point because curObj has not
        ' been set yet. The path is therefore compared against Win32_Refrigeration itself.
        If (Not (path Is Nothing)) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) = False) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        ' The wrapped object reuses the same scope, path and options. The check above may already
        ' have created and read a separate ManagementObject for the same path.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        ' The system-properties view and curObj both refer to this one bound object, so a later
        ' change of Path is seen by the getters and by SystemProperties alike.
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Wraps an existing ManagementObject, such as a query result, by keeping the passed reference.
    ''' The object must report Win32_Refrigeration or a class derived from it, or ArgumentException
    ''' is thrown.
    ''' </summary>
    Public Sub New(theObject As ManagementObject)
        MyBase.New()
        AutoCommitProp = True
        isEmbedded = False
        If CheckIfProperClass(theObject) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Wraps an embedded object. A ManagementObject argument binds to the more specific overload
    ''' above, so only arguments whose static type is ManagementBaseObject arrive here.
    ''' </summary>
    Public Sub New(theObject As ManagementBaseObject)
        MyBase.New()
        AutoCommitProp = True
        isEmbedded = False
        If CheckIfProperClass(theObject) = True Then
            embeddedObj = theObject
            ' PrivateLateBoundObject stays Nothing on this path. The members that need a bound
            ' object check isEmbedded before touching it.
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Reports the fixed namespace string, whatever scope the wrapper actually uses.
    ''' </summary>
    <BrowsableAttribute(True), _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property

    ''' <summary>
    ''' Prefers the live __CLASS value, so a wrapper over a subclass reports that subclass's name.
    ''' It falls back to CreatedClassName when there is no object, no class path, or an empty or
    ''' missing class name.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(True)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            If (curObj Is Nothing) = False Then
                If (curObj.ClassPath Is Nothing) = False Then
                    Dim strRet As String = CType(curObj("__CLASS"), String)
                    If ((strRet Is Nothing) = False) _
                            AndAlso (strRet = String.Empty) = False Then
                        Return strRet
                    End If
                End If
            End If
            Return CreatedClassName
        End Get
    End Property

    ''' <summary>
    ''' Returns the view created in the constructor. That view reads from the object passed at that
    ''' time, so for embedded wrappers it reflects embeddedObj.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(True)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    ''' <summary>
    ''' Exposes curObj so callers can reach properties this wrapper does not surface. For embedded
    ''' wrappers this is the embedded object, not a ManagementObject.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(False)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property

    ''' <summary>
    ''' Embedded objects have no scope of their own, so the getter returns Nothing and the setter
    ''' ignores the value.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(True)> _
    Public Property Scope() As ManagementScope
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(value As ManagementScope)
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the flag held in AutoCommitProp, which starts as True. Saving to WMI happens
    ''' through CommitObject.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(False)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    ''' <summary>
    ''' Setting a new path rebinds the wrapped object to another instance, so every getter reads
    ''' from the new instance afterwards. Embedded wrappers return Nothing and ignore assignments.
    ''' </summary>
    <BrowsableAttribute(True)> _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(value As ManagementPath)
            If (isEmbedded = False) Then
                ' Unlike the constructor, this check always passes a Nothing scope and options.
                ' When the class names differ, the fallback lookup in CheckIfProperClass binds the
                ' path without the wrapper's scope.
                If (CheckIfProperClass(Nothing, value, Nothing) = False) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changing this affects later GetInstances and CreateInstance calls across the whole process,
    ''' not wrappers that already exist.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(True)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set(value As ManagementScope)
            statMgmtScope = value
        End Set
    End Property

    ''' <summary>
    ''' Each Is...Null property tests whether the WMI value is absent, which the matching typed
    ''' getter cannot show because it substitutes a default. The ShouldSerialize functions further
    ''' down rely on these tests.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(False)> _
    Public ReadOnly Property IsActiveCoolingNull() As Boolean
        Get
            If (curObj("ActiveCooling") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '''<summary>
    '''ActiveCooling is a boolean indicating that the cooling device provides active (as opposed to passive) cooling.
    '''</summary>
    <TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("ActiveCooling is a boolean indicating that the cooling device provides active (as opposed to passive) cooling."), _
     BrowsableAttribute(True), _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ActiveCooling() As Boolean
        Get
            ' A missing value reads as False, the same as a stored False. IsActiveCoolingNull
            ' tells the two apart.
            If (curObj("ActiveCooling") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            End If
            Return CType(curObj("ActiveCooling"), Boolean)
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(False)> _
    Public ReadOnly Property IsAvailabilityNull() As Boolean
        Get
            If (curObj("Availability") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Numeric codes for the Availability property. Codes with no member here are still returned,
    ''' because casting an Integer to an enum does not validate it.
    ''' </summary>
    Public Enum AvailabilityValues As Integer
        Other = 1
        [Unknown] = 2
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
        ''' This is not a WMI code. The Availability getter returns it when the property is missing.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum

    '''<summary>
    '''The availability and status of the device.  For example, the Availability property indicates that the device is running and has full power (value=3), or is in a warning (4), test (5), degraded (10) or power save state (values 13-15 and 17). Regarding the power saving states, these are defined as follows: Value 13 ("Power Save - Unknown") indicates that the device is known to be in a power save mode, but its exact status in this mode is unknown; 14 ("Power Save - Low Power Mode") indicates that the device is in a power save state but still functioning, and may exhibit degraded performance; 15 ("Power Save - Standby") describes that the device is not functioning but could be brought to full power 'quickly'; and value 17 ("Power Save - Warning") indicates that the device is in a warning state, though also in a power save mode.
    '''</summary>
    <TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("The availability and status of the device.  For example, the Availability pr" & _
        "operty indicates that the device is running and has full power (value=3), or is " & _
        "in a warning (4), test (5), degraded (10) or power save state (values 13-15 and " & _
        "17). Regarding the power saving states, these are defined as follows: Value 13 (""" & _
        "Power Save - Unknown"") indicates that the device is known to be in a power save " & _
        "mode, but its exact status in this mode is unknown; 14 (""Power Save - Low Power" & _
        " Mode"") indicates that the device is in a power save state but still functioning" & _
        ", and may exhibit degraded performance; 15 (""Power Save - Standby"") describes t" & _
        "hat the device is not functioning but could be brought to full power 'quickly'; " & _
        "and value 17 (""Power Save - Warning"") indicates that the device is in a warning" & _
        " state, though also in a power save mode."), _
     BrowsableAttribute(True), _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Availability() As AvailabilityValues
        Get
            Dim enumRetVal As AvailabilityValues
            Dim obj As Object = curObj("Availability")
            If (obj Is Nothing) Then
                ' A missing value maps to INVALID_ENUM_VALUE (0). A stored 3, for example,
                ' converts through ToInt32 to Running_Full_Power.
                enumRetVal = CType(System.Convert.ToInt32(0), AvailabilityValues)
            Else
                enumRetVal = CType(System.Convert.ToInt32(obj), AvailabilityValues)
            End If
            Return enumRetVal
        End Get
    End Property

    '''<summary>
    '''The Caption property is a short textual description (one-line string) of the object.
    '''</summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The Caption property is a short textual description (one-line string) of the o" & _
        "bject."), _
     BrowsableAttribute(True)> _
    Public ReadOnly Property Caption() As String
        Get
            ' The string getters return Nothing when the WMI property has no value, and they have
            ' no Is...Null companion.
            Return CType(curObj("Caption"), String)
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(False)> _
    Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
        Get
            If (curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Declared As Long so that the Convert.ToInt64 result in the ConfigManagerErrorCode getter
    ''' casts straight to it.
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

    <BrowsableAttribute(True), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("Indicates the Win32 Configuration Manager error code.  The following values ma" & _
        "y be returned: " & vbLf & _
        "0" & vbTab & "This device is working properly. " & vbLf & _
        "1" & vbTab & "This device is not configured correctly. " & vbLf & _
        "2" & vbTab & "Windows cannot load the driver for this device. " & vbLf & _
        "3" & vbTab & "The driver for this device might be corrupted, or your system may be running low on memory or other resources. " & vbLf & _
        "4" & vbTab & "This device is not working properly. One of its drivers or your registry might be corrupted. " & vbLf & _
        "5" & vbTab & "The driver for this device needs a resource that Windows cannot manage. " & vbLf & _
        "6" & vbTab & "The boot configuration for this device conflicts with other devices. " & vbLf & _
        "7" & vbTab & "Cannot filter. " & vbLf & _
        "8" & vbTab & "The driver loader for the device is missing. " & vbLf & _
        "9" & vbTab & "This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. " & vbLf & _
        "10" & vbTab & "This device cannot start. " & vbLf & _
        "11" & vbTab & "This device failed. " & vbLf & _
        "12" & vbTab & "This device cannot find enough free resources that it can use. " & vbLf & _
        "13" & vbTab & "Windows cannot verify this device's resources. " & vbLf & _
        "14" & vbTab & "This device cannot work properly until you restart your computer. " & vbLf & _
        "15" & vbTab & "This device is not working properly because there is probably a re-enumeration problem. " & vbLf & _
        "16" & vbTab & "Windows cannot identify all the resources this device uses. " & vbLf & _
        "17" & vbTab & "This device is asking for an unknown resource type. " & vbLf & _
        "18" & vbTab & "Reinstall the drivers for this device. " & vbLf & _
        "19" & vbTab & "Your registry might be corrupted. " & vbLf & _
        "20" & vbTab & "Failure using the VxD loader. " & vbLf & _
        "21" & vbTab & "System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. " & vbLf & _
        "22" & vbTab & "This device is disabled. " & vbLf & _
        "23" & vbTab & "System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. " & vbLf & _
        "24" & vbTab & "This device is not present, is not working properly, or does not have all its drivers installed. " & vbLf & _
        "25" & vbTab & "Windows is still setting up this device. " & vbLf & _
        "26" & vbTab & "Windows is still setting up this device. " & vbLf & _
        "27" & vbTab & "This device does not have valid log configuration. " & vbLf & _
        "28" & vbTab & "The drivers for this device are not installed. " & vbLf & _
        "29" & vbTab & "This device is disabled because the firmware of the device did not give it the required resources. " & vbLf & _
        "30" & vbTab & "This device is using an Interrupt Request (IRQ) resource that another device is using. " & vbLf & _
        "31" & vbTab & "This device is not working properly because Windows cannot load the drivers required for this device."), _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
        Get
            Dim enumRetVal As ConfigManagerErrorCodeValues
            Dim obj As Object = curObj("ConfigManagerErrorCode")
            If (obj Is Nothing) Then
                ' A missing value becomes 0, which is This_device_is_working_properly_. Callers
                ' should check IsConfigManagerErrorCodeNull before treating 0 as a real report.
                enumRetVal = CType(System.Convert.ToInt64(0), ConfigManagerErrorCodeValues)
            Else
                enumRetVal = CType(System.Convert.ToInt64(obj), ConfigManagerErrorCodeValues)
            End If
            Return enumRetVal
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(False)> _
    Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
        Get
            If (curObj("ConfigManagerUserConfig") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '''<summary>
    '''Indicates whether the device is using a user-defined configuration.
    '''</summary>
    <TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("Indicates whether the device is using a user-defined configuration."), _
     BrowsableAttribute(True)> _
    Public ReadOnly Property ConfigManagerUserConfig() As Boolean
        Get
            ' A missing value reads as False. IsConfigManagerUserConfigNull distinguishes that
            ' case.
            If (curObj("ConfigManagerUserConfig") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            End If
            Return CType(curObj("ConfigManagerUserConfig"), Boolean)
        End Get
    End Property

    '''<summary>
    '''CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified.
    '''</summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("CreationClassName indicates the name of the class or the subclass used in the c" & _
        "reation of an instance. When used with the other key properties of this class, th" & _
        "is property allows all instances of this class and its subclasses to be uniquely " & _
        "identified."), _
     BrowsableAttribute(True)> _
    Public ReadOnly Property CreationClassName() As String
        Get
            Return CType(curObj("CreationClassName"), String)
        End Get
    End Property

    '''<summary>
    '''The Description property provides a textual description of the object. 
    '''</summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The Description property provides a textual description of the object. "), _
     BrowsableAttribute(True)> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property

    '''<summary>
    '''The DeviceID property contains a string identifying the refrigeration device.
    '''</summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The DeviceID property contains a string identifying the refrigeration device."), _
     BrowsableAttribute(True)> _
    Public ReadOnly Property DeviceID() As String
        Get
            ' DeviceID is the key that ConstructPath quotes into the object path. The value
            ' returned here can be passed to the DeviceID constructors to rebind the same
            ' instance.
            Return CType(curObj("DeviceID"), String)
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(False)> _
    Public ReadOnly Property IsErrorClearedNull() As Boolean
        Get
            If (curObj("ErrorCleared") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '''<summary>
    '''ErrorCleared is a boolean property indicating that the error reported in LastErrorCode property is now cleared.
    '''</summary>
    <TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("ErrorCleared is a boolean property indicating that the error reported in LastE" & _
        "rrorCode property is now cleared."), _
     BrowsableAttribute(True)> _
    Public ReadOnly Property ErrorCleared() As Boolean
        Get
            ' A missing value reads as False, so an absent flag looks like an error that has not
            ' been cleared unless IsErrorClearedNull is checked.
            If (curObj("ErrorCleared") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            End If
            Return CType(curObj("ErrorCleared"), Boolean)
        End Get
    End Property

    '''<summary>
    '''ErrorDescription is a free-form string supplying more information about the error recorded in LastErrorCode property, and information on any corrective actions that may be taken.
    '''</summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("ErrorDescription is a free-form string supplying more information about the er" & _
        "ror recorded in LastErrorCode property, and information on any corrective action" & _
        "s that may be taken."), _
     BrowsableAttribute(True)> _
    Public ReadOnly Property ErrorDescription() As String
        Get
            Return CType(curObj("ErrorDescription"), String)
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(False)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (curObj("InstallDate") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '''<summary>
    '''The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.
    '''</summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("The InstallDate property is datetime value indicating when the object was inst" & _
        "alled. A lack of a value does not indicate that the object is not installed."), _
     BrowsableAttribute(True)> _
    Public ReadOnly Property InstallDate() As Date
        Get
            ' The raw value is a DMTF datetime string. ToDateTime converts it and throws
            ' ArgumentOutOfRangeException if the string is malformed.
            If (curObj("InstallDate") Is Nothing) = False Then
                Return ToDateTime(CType(curObj("InstallDate"), String))
            Else
                ' Returning Nothing from a Date property yields the default DateTime (year 1,
                ' month 1, day 1, midnight), not a null. IsInstallDateNull detects absence.
                Return Nothing
            End If
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(False)> _
    Public ReadOnly Property IsLastErrorCodeNull() As Boolean
        Get
            If (curObj("LastErrorCode") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '''<summary>
    '''LastErrorCode captures the last error code reported by the logical device.
    '''</summary>
    <TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("LastErrorCode captures the last error code reported by the logical device."), _
     BrowsableAttribute(True), _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LastErrorCode() As UInt32
        Get
            ' A missing value reads as 0. IsLastErrorCodeNull tells a real 0 from an absent one.
            If (curObj("LastErrorCode") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(curObj("LastErrorCode"), UInt32)
        End Get
    End Property

    '''<summary>
    '''The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.
    '''</summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The Name property defines the label by which the object is known. When subclas" & _
        "sed, the Name property can be overridden to be a Key property."), _
     BrowsableAttribute(True)> _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"), String)
        End Get
    End Property

    '''<summary>
    '''Indicates the Win32 Plug and Play device ID of the logical device.  Example: *PNP030b
    '''</summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("Indicates the Win32 Plug and Play device ID of the logical device.  Example: *" & _
        "PNP030b"), _
     BrowsableAttribute(True)> _
    Public ReadOnly Property PNPDeviceID() As String
        Get
            Return CType(curObj("PNPDeviceID"), String)
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other enums there is no INVALID_ENUM_VALUE member, because 0 is already Unknown.
    ''' </summary>
    Public Enum PowerManagementCapabilitiesValues As Integer
        [Unknown] = 0
        Not_Supported = 1
        Disabled = 2
        Enabled = 3
        Power_Saving_Modes_Entered_Automatically = 4
        Power_State_Settable = 5
        Power_Cycling_Supported = 6
        Timed_Power_On_Supported = 7
    End Enum

    '''<summary>
    '''Indicates the specific power-related capabilities of the logical device. The array values, 0="Unknown", 1="Not Supported" and 2="Disabled" are self-explanatory. The value, 3="Enabled" indicates that the power management features are currently enabled but the exact feature set is unknown or the information is unavailable. "Power Saving Modes Entered Automatically" (4) describes that a device can change its power state based on usage or other criteria. "Power State Settable" (5) indicates that the SetPowerState method is supported. "Power Cycling Supported" (6) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 ("Power Cycle"). "Timed Power On Supported" (7) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 ("Power Cycle") and the Time parameter set to a specific date and time, or interval, for power-on.
    '''</summary>
    <DescriptionAttribute("Indicates the specific power-related capabilities of the logical device. The ar" & _
        "ray values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-explanatory" & _
        ". The value, 3=""Enabled"" indicates that the power management features are current" & _
        "ly enabled but the exact feature set is unknown or the information is unavailable" & _
        ". ""Power Saving Modes Entered Automatically"" (4) describes that a device can cha" & _
        "nge its power state based on usage or other criteria. ""Power State Settable"" (5)" & _
        " indicates that the SetPowerState method is supported. ""Power Cycling Supported""" & _
        " (6) indicates that the SetPowerState method can be invoked with the PowerState " & _
        "input variable set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indicate" & _
        "s that the SetPowerState method can be invoked with the PowerState input variable" & _
        " set to 5 (""Power Cycle"") and the Time parameter set to a specific date and time" & _
        ", or interval, for power-on."), _
     BrowsableAttribute(True), _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
        Get
            ' Unlike the scalar getters, a missing array yields Nothing rather than a default, so
            ' callers must test for Nothing before iterating.
            Dim arrEnumVals As System.Array
            arrEnumVals = CType(curObj("PowerManagementCapabilities"), System.Array)
            If (arrEnumVals Is Nothing) Then
                Return Nothing
            End If
            Dim iCount As Integer = 0
            Dim retArr() As PowerManagementCapabilitiesValues
            ' The result has the same length as the WMI array. An empty array gives an empty
            ' result, since ReDim with an upper bound of -1 creates zero elements.
            ReDim retArr((arrEnumVals.Length) - 1)
            Dim enumVal As Object

            For Each enumVal In arrEnumVals
                ' Each element is converted on its own, so an array holding 1 and 3 becomes
                ' Not_Supported and Enabled. Unknown codes pass through as unnamed enum values.
                retArr(iCount) = CType(System.Convert.ToInt32(enumVal), PowerManagementCapabilitiesValues)
                iCount += 1
            Next enumVal
            Return retArr
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(False)> _
    Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
        Get
            If (curObj("PowerManagementSupported") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '''<summary>
    '''Boolean indicating that the Device can be power managed - ie, put into a power save state. This boolean does not indicate that power management features are currently enabled, or if enabled, what features are supported. Refer to the PowerManagementCapabilities array for this information. If this boolean is false, the integer value 1, for the string, "Not Supported", should be the only entry in the PowerManagementCapabilities array.
    '''</summary>
    <TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("Boolean indicating that the Device can be power managed - ie, put into a power " & _
        "save state. This boolean does not indicate that power management features are cu" & _
        "rrently enabled, or if enabled, what features are supported. Refer to the PowerM" & _
        "anagementCapabilities array for this information. If this boolean is false, the " & _
        "integer value 1, for the string, ""Not Supported"", should be the only entry in the" & _
        " PowerManagementCapabilities array."), _
     BrowsableAttribute(True), _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PowerManagementSupported() As Boolean
        Get
            ' A missing value reads as False, the same as a device reported as not
            ' power-manageable. IsPowerManagementSupportedNull tells them apart.
            If (curObj("PowerManagementSupported") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            End If
            Return CType(curObj("PowerManagementSupported"), Boolean)
        End Get
    End Property

    '''<summary>
    '''The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are "OK", "Degraded" and "Pred Fail". "Pred Fail" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are "Error", "Starting", "Stopping" and "Service". The latter, "Service", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither "OK" nor in one of the other states.
    '''</summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The Status property is a string indicating the current status of the object. Var" & _
        "ious operational and non-operational statuses can be defined. Operational status" & _
        "es are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element " & _
        "may be functioning properly but predicting a failure in the near future. An exam" & _
        "ple is a SMART-enabled hard drive. Non-operational statuses can also be specified" & _
        ". These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service""," & _
        " could apply during mirror-resilvering of a disk, reload of a user permissions l" & _
        "ist, or other administrative work. Not all such work is on-line, yet the managed" & _
        " element is neither ""OK"" nor in one of the other states."), _
     BrowsableAttribute(True)> _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"), String)
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     BrowsableAttribute(False)> _
    Public ReadOnly Property IsStatusInfoNull() As Boolean
        Get
            If (curObj("StatusInfo") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Enum StatusInfoValues As Integer
        Other = 1
        [Unknown] = 2
        Enabled = 3
        Disabled = 4
        Not_Applicable = 5

        ''' <summary>
        ''' StatusInfo returns this when the property is missing.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum

    '''<summary>
    '''StatusInfo is a string indicating whether the logical device is in an enabled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this property does not apply to the logical device, the value, 5 ("Not Applicable"), should be used.
    '''</summary>
    <TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("StatusInfo is a string indicating whether the logical device is in an enabled (" & _
        "value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this " & _
        "property does not apply to the logical device, the value, 5 (""Not Applicable"")" & _
        ", should be used."), _
     BrowsableAttribute(True)> _
    Public ReadOnly Property StatusInfo() As StatusInfoValues
        Get
            ' Same pattern as Availability: an absent value maps to INVALID_ENUM_VALUE, and a
            ' stored 4 maps to Disabled.
            Dim enumRetVal As StatusInfoValues
            Dim obj As Object = curObj("StatusInfo")
            If (obj Is Nothing) Then
                enumRetVal = CType(System.Convert.ToInt32(0), StatusInfoValues)
            Else
                enumRetVal = CType(System.Convert.ToInt32(obj), StatusInfoValues)
            End If
            Return enumRetVal
        End Get
    End Property

    '''<summary>
    '''The scoping System's CreationClassName.
    '''</summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The scoping System's CreationClassName."), _
     BrowsableAttribute(True)> _
    Public ReadOnly Property SystemCreationClassName() As String
        Get
            ' This is the creation class name of the scoping system, not of this device.
            ' CreationClassName is the one for this object.
            Return CType(curObj("SystemCreationClassName"), String)
        End Get
    End Property

    '''<summary>
    '''The scoping System's Name.
    '''</summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The scoping System's Name."), _
     BrowsableAttribute(True)> _
    Public ReadOnly Property SystemName() As String
        Get
            Return CType(curObj("SystemName"), String)
        End Get
    End Property

    '''<SUMMARY>Helper method to determine if an object is the proper class.
    ''' If the __CLASS property does not match the passed value,
    ''' then a further check is made to see if the object is derived from
    ''' the expected class.</SUMMARY>
    Private Function CheckIfProperClass(mgmtScope As ManagementScope, path As ManagementPath, OptionsParam As ObjectGetOptions) As Boolean
        ' The fast path compares only the class name in the path, ignoring case under the
        ' invariant culture. A path naming Win32_Refrigeration passes without contacting WMI.
        If (Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            CheckIfProperClass = True
            Exit Function
        End If
        ' Otherwise the path is bound to a temporary ManagementObject, and its __CLASS and
        ' __DERIVATION are read, which needs a successful fetch. This is how paths naming a
        ' subclass, or naming no class, are accepted or rejected.
        CheckIfProperClass = CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        Exit Function
    End Function

    '''<SUMMARY>Helper method to determine if an object is the proper class.
    ''' If the __CLASS property does not match the passed value,
    ''' then a further check is made to see if the object is derived from
    ''' the expected class.</SUMMARY>
    Private Function CheckIfProperClass(theObj As ManagementBaseObject) As Boolean
        ' The first test accepts an exact __CLASS match, ignoring case.
        If (Not (theObj) Is Nothing) AndAlso (String.Compare(CType(theObj("__CLASS"), String), ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            CheckIfProperClass = True
            Exit Function
        Else
            ' __DERIVATION lists the ancestor classes of the object. Finding Win32_Refrigeration
            ' anywhere in it accepts an object whose __CLASS is a derived class.
            Dim arrClass As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (Not (arrClass) Is Nothing) Then
                Dim i As Integer = 0
                For i = 0 To arrClass.Length - 1
                    If (String.Compare(CType(arrClass.GetValue(i), String), ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        CheckIfProperClass = True
                        Exit Function
                    End If
                Next i
            End If
        End If
        ' Reached when neither the class name nor any ancestor matches, or when __DERIVATION is
        ' absent.
        CheckIfProperClass = False
        Exit Function
    End Function

    ''' <summary>
    ''' The component model finds ShouldSerialize&lt;Property&gt; methods by name, private ones
    ''' included, and calls them from PropertyDescriptor.ShouldSerializeValue. Returning False for
    ''' absent values lets WMIValueTypeConverter show an empty string instead of the substituted
    ''' default.
    ''' </summary>
    Private Function ShouldSerializeActiveCooling() As Boolean
        If (IsActiveCoolingNull = False) Then
            ShouldSerializeActiveCooling = True
        Else
            ShouldSerializeActiveCooling = False
        End If
    End Function

    Private Function ShouldSerializeAvailability() As Boolean
        If (IsAvailabilityNull = False) Then
            ShouldSerializeAvailability = True
        Else
            ShouldSerializeAvailability = False
        End If
    End Function

    ''' <summary>
    ''' Same rule for ConfigManagerErrorCode, so a missing code is not displayed as 0, the
    ''' working-properly value.
    ''' </summary>
    Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
        If (IsConfigManagerErrorCodeNull = False) Then
            ShouldSerializeConfigManagerErrorCode = True
        Else
            ShouldSerializeConfigManagerErrorCode = False
        End If
    End Function

    Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
        If (IsConfigManagerUserConfigNull = False) Then
            ShouldSerializeConfigManagerUserConfig = True
        Else
            ShouldSerializeConfigManagerUserConfig = False
        End If
    End Function

    Private Function ShouldSerializeErrorCleared() As Boolean
        If (IsErrorClearedNull = False) Then
            ShouldSerializeErrorCleared = True
        Else
            ShouldSerializeErrorCleared = False
        End If
    End Function

    '''<summary>
    ''' Converts a DMTF datetime to a DateTime object.
    '''</summary>
    Public Overloads Shared Function ToDateTime(dmtfDate As String) As DateTime
        ' Every field starts from the default DateTime (year 1, month 1, day 1, midnight). A field
        ' written as asterisks keeps that default instead of being parsed.
        Dim initializer As DateTime = New DateTime
        Dim year As Integer = initializer.Year
        Dim month As Integer = initializer.Month
        Dim day As Integer = initializer.Day
        Dim hour As Integer = initializer.Hour
        Dim minute As Integer = initializer.Minute
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim tempString As String = String.Empty
        Dim dtRet As DateTime = New DateTime
        tempString = dmtfDate
        ' Nothing, empty and wrong-length input all fail with the same
        ' ArgumentOutOfRangeException. The exact-length test guarantees that every Substring below
        ' stays within the string.
        If (tempString Is Nothing) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (tempString.Length = 0) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (tempString.Length <> 25) Then
            Throw New ArgumentOutOfRangeException
        End If
        Try
            ' The 25 characters have a fixed layout: year at 0-3, month 4-5, day 6-7, hour 8-9,
            ' minute 10-11 and second 12-13. A separator sits at 14 and is not checked, followed
            ' by microseconds at 15-20, the sign at 21 and the offset minutes at 22-24.
            tempString = dmtfDate.Substring(0, 4)
            If (("****" = tempString) = False) Then
                year = Int32.Parse(tempString)
            End If
            tempString = dmtfDate.Substring(4, 2)
            If (("**" = tempString) = False) Then
                month = Int32.Parse(tempString)
            End If
            tempString = dmtfDate.Substring(6, 2)
            If (("**" = tempString) = False) Then
                day = Int32.Parse(tempString)
            End If
            tempString = dmtfDate.Substring(8, 2)
            If (("**" = tempString) = False) Then
                hour = Int32.Parse(tempString)
            End If
            tempString = dmtfDate.Substring(10, 2)
            If (("**" = tempString) = False) Then
                minute = Int32.Parse(tempString)
            End If
            tempString = dmtfDate.Substring(12, 2)
            If (("**" = tempString) = False) Then
                second = Int32.Parse(tempString)
            End If
            tempString = dmtfDate.Substring(15, 6)
            If (("******" = tempString) = False) Then
                ' Microseconds become ticks when multiplied by 10, since one tick is 100
                ' nanoseconds. For example, 123456 gives 1234560 ticks.
                ticks = (Int64.Parse(tempString) * 10)
            End If
            ' Int32.Parse accepts a sign, so a two-character field such as -1 parses and has to be
            ' rejected here.
            If (((((((((year < 0) _
                        OrElse (month < 0)) _
                        OrElse (day < 0)) _
                        OrElse (hour < 0)) _
                        OrElse (minute < 0)) _
                        OrElse (minute < 0)) _
                        OrElse (second < 0)) _
                        OrElse (ticks < 0))) Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch e As Exception
            ' Every failure inside the block, parse errors and the explicit throw alike, surfaces
            ' as a bare ArgumentOutOfRangeException. Callers therefore see one exception type for
            ' any malformed input.
            Throw New ArgumentOutOfRangeException
        End Try
        ' This runs outside the Try. Fields that are non-negative but out of range, such as month
        ' 13 or hour 25, throw ArgumentOutOfRangeException from DateTime itself.
        dtRet = New DateTime(year, month, day, hour, minute, second, 0)
        dtRet = dtRet.AddTicks(ticks)
        ' The machine's UTC offset is taken for the parsed date itself, so any daylight saving in
        ' effect on that date is included.
        Dim tempTimeSpan As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dtRet)
        Dim UTC As Integer = 0
        Dim offsetToBeAdjusted As Long = 0
        ' Ticks divided by TicksPerMinute is a Double, which Option Strict Off lets VB narrow to
        ' Long. This gives whole minutes, such as 120 for UTC+2.
        Dim offsetMins As Long = (tempTimeSpan.Ticks / TimeSpan.TicksPerMinute)
        Dim offsetDigits As String = dmtfDate.Substring(22, 3)
        ' Three asterisks mean the offset is unspecified. The time is then returned exactly as
        ' written, with no time-zone adjustment.
        If (("***" = offsetDigits) = False) Then
            ' The four characters parsed include the sign, so +060 becomes 60 and -300 becomes
            ' -300.
            tempString = dmtfDate.Substring(21, 4)
            Try
                UTC = Int32.Parse(tempString)
            Catch e As Exception
                Throw New ArgumentOutOfRangeException
            End Try
            ' Shifts the time from the string's offset to local time. With +060 in the string and
            ' a local offset of 120 minutes, 120 - 60 = 60 minutes are added, so 10:00 written at
            ' +060 becomes 11:00 local.
            offsetToBeAdjusted = (offsetMins - UTC)
            dtRet = dtRet.AddMinutes(CDbl(offsetToBeAdjusted))
        End If
        ToDateTime = dtRet
        Exit Function
    End Function

    '''<summary>
    ''' Converts a DateTime object to DMTF datetime.
    '''</summary>
    Public Overloads Shared Function ToDmtfDateTime([date] As DateTime) As String
        Dim tempString As String = String.Empty
        ' The offset is that of the local time zone on the given date, so the output marks the
        ' value as local time.
        Dim tempTimeSpan As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim offsetMins As Long = (tempTimeSpan.Ticks / TimeSpan.TicksPerMinute)
        ' Offsets too large to write as three digits of minutes cannot be encoded. The date is
        ' converted to UTC instead and tagged +000.
        If (Math.Abs(offsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            tempString = "+000"
        ElseIf (tempTimeSpan.Ticks >= 0) Then
            ' A non-negative offset is written as + followed by the minute count padded to three
            ' digits, so 60 minutes gives +060.
            tempString = ("+" + (tempTimeSpan.Ticks / TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c))
        Else
            Dim strTemp As String = offsetMins.ToString
            ' A negative offset drops the minus sign from the text, pads the digits and puts the
            ' sign back in front. So -300 gives -300, and -60 gives -060.
            tempString = ("-" + strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c))
        End If
        ' Each component is zero-padded to a fixed width, so the result has the same layout that
        ' ToDateTime parses.
        Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, "0"c)
        dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ".")
        ' dtTemp is the date truncated to whole seconds, so the tick difference below is the
        ' sub-second part.
        Dim dtTemp As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Leftover ticks times 1000, integer-divided by 10000 ticks per millisecond, equals ticks
        ' divided by 10, which is microseconds. For example, 1234567 ticks gives 123456.
        Dim microsec As Long = (([date].Ticks - dtTemp.Ticks) * 1000) _
                    \ TimeSpan.TicksPerMillisecond
        Dim strMicrosec As String = microsec.ToString
        ' The sub-second part is under one second, so it has at most six digits. The trim and the
        ' left padding keep the field exactly six characters wide, so 42 becomes 000042.
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        dmtfDateTime = (dmtfDateTime + strMicrosec.PadLeft(6, "0"c))
        ' With the four-character offset appended, the string holds 25 characters for four-digit
        ' years, the length ToDateTime requires.
        dmtfDateTime = (dmtfDateTime + tempString)
        ToDmtfDateTime = dmtfDateTime
        Exit Function
    End Function

    ''' <summary>
    ''' InstallDate and the remaining ShouldSerialize functions follow the same rule: serialize, and
    ''' display through the converter, only when WMI holds a value.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (IsInstallDateNull = False) Then
            ShouldSerializeInstallDate = True
        Else
            ShouldSerializeInstallDate = False
        End If
    End Function

    Private Function ShouldSerializeLastErrorCode() As Boolean
        If (IsLastErrorCodeNull = False) Then
            ShouldSerializeLastErrorCode = True
        Else
            ShouldSerializeLastErrorCode = False
        End If
    End Function

    Private Function ShouldSerializePowerManagementSupported() As Boolean
        If (IsPowerManagementSupportedNull = False) Then
            ShouldSerializePowerManagementSupported = True
        Else
            ShouldSerializePowerManagementSupported = False
        End If
    End Function

    Private Function ShouldSerializeStatusInfo() As Boolean
        If (IsStatusInfoNull = False) Then
            ShouldSerializeStatusInfo = True
        Else
            ShouldSerializeStatusInfo = False
        End If
    End Function

    '''<summary>
    '''Commits the object to persistent storage.
    '''</summary>
    <BrowsableAttribute(True)> _
    Public Sub CommitObject()
        ' Put sends the wrapped object's current state to WMI. Embedded wrappers have no bound
        ' object, so the call does nothing for them.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' A Nothing key throws NullReferenceException at the first Replace call, before any path is
    ''' built.
    ''' </summary>
    Private Shared Function ConstructPath(keyDeviceID As String) As String
        Dim strPath As String
        ' Builds an object path keyed on DeviceID, with the key quoted and its backslashes and
        ' quotes escaped. For example, "ABC" gives root\CimV2:Win32_Refrigeration.DeviceID="ABC".
        strPath = "root\CimV2:Win32_Refrigeration"
        strPath = (((strPath + ".DeviceID=") _
                    + """") _
                    + (keyDeviceID.Replace("\", "\\").Replace("""", "\""") + """"))
        ConstructPath = strPath
        Exit Function
    End Function

    ''' <summary>
    ''' Nothing is cast to a type here because several two-argument overloads exist, and a bare
    ''' Nothing would not choose among them.
    ''' </summary>
    Public Overloads Shared Function GetInstances() As RefrigerationCollection
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    ''' <summary>
    ''' The shorthand overloads forward to the query-based overload with Nothing for the scope and
    ''' anything else omitted. A Nothing condition means no filter.
    ''' </summary>
    Public Overloads Shared Function GetInstances(condition As String) As RefrigerationCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    ''' <summary>
    ''' A non-Nothing selectedProperties limits which values the query returns for each instance.
    ''' </summary>
    Public Overloads Shared Function GetInstances(selectedProperties() As String) As RefrigerationCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Overloads Shared Function GetInstances(condition As String, selectedProperties() As String) As RefrigerationCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    ''' <summary>
    ''' Enumerates the class directly instead of running a query. The scope resolves to the argument
    ''' first, then StaticScope, then a new default scope pointed at root\CimV2.
    ''' </summary>
    Public Overloads Shared Function GetInstances(mgmtScope As ManagementScope, enumOptions As EnumerationOptions) As RefrigerationCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath
        pathObj.ClassName = "Win32_Refrigeration"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Options passed in are used as given. Only the default options created here set
        ' EnsureLocatable, which makes WMI fill in system properties such as __PATH so the
        ' returned objects can be rebound and committed.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = True
        End If
        ' The raw collection is wrapped without being enumerated. Each item becomes a
        ' Refrigeration only when it is enumerated or copied.
        Return New RefrigerationCollection(clsObject.GetInstances(enumOptions))
    End Function

    Public Overloads Shared Function GetInstances(mgmtScope As ManagementScope, condition As String) As RefrigerationCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Overloads Shared Function GetInstances(mgmtScope As ManagementScope, selectedProperties() As String) As RefrigerationCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    ''' <summary>
    ''' Query-based enumeration. It resolves the scope the same way, then selects
    ''' Win32_Refrigeration instances matching condition, which is the body of a WQL WHERE clause,
    ''' and returns only selectedProperties when they are given.
    ''' </summary>
    Public Overloads Shared Function GetInstances(mgmtScope As ManagementScope, condition As String, selectedProperties() As String) As RefrigerationCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_Refrigeration", condition, selectedProperties))
        ' The options are always created here, so this overload always requests locatable objects
        ' and accepts no other enumeration options.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New RefrigerationCollection(ObjectSearcher.Get)
    End Function

    ''' <summary>
    ''' Creates a new instance of the class in the resolved scope that has not yet been saved. It
    ''' exists in WMI only after CommitObject calls Put.
    ''' </summary>
    <BrowsableAttribute(True)> _
    Public Shared Function CreateInstance() As Refrigeration
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' This path holds only the class name, so the namespace comes from the scope.
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' CreateInstance returns a ManagementObject, so the bound-object constructor runs. Its
        ' class check passes because the new instance's __CLASS is the class itself.
        Return New Refrigeration(tmpMgmtClass.CreateInstance)
    End Function

    ''' <summary>
    ''' Removes the instance that PrivateLateBoundObject is bound to from WMI.
    ''' </summary>
    <BrowsableAttribute(True)> _
    Public Sub Delete()
        PrivateLateBoundObject.Delete()
    End Sub

    ''' <summary>
    ''' Invokes the WMI method named Reset and returns its ReturnValue. It is unrelated to the
    ''' enumerator's Reset further down.
    ''' </summary>
    Public Function Reset() As UInt32
        If (isEmbedded = False) Then
            Dim inParams As ManagementBaseObject = Nothing
            ' Reset takes no input, so Nothing is passed for the parameters object.
            Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Reset", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            ' Embedded wrappers cannot invoke methods, so 0 is returned without contacting WMI.
            ' That result cannot be told apart from a method result of 0.
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    ''' <summary>
    ''' Calls the WMI method SetPowerState with the power state code and a time. It returns
    ''' ReturnValue, or 0 for embedded wrappers.
    ''' </summary>
    Public Function SetPowerState(PowerState As UInt16, Time As DateTime) As UInt32
        If (isEmbedded = False) Then
            Dim inParams As ManagementBaseObject = Nothing
            ' GetMethodParameters supplies an object holding the method's declared inputs, which
            ' are then filled in by name.
            inParams = PrivateLateBoundObject.GetMethodParameters("SetPowerState")
            inParams("PowerState") = PowerState
            ' Time is passed as a DMTF string built with the local offset, the format that
            ' ToDateTime reads back.
            inParams("Time") = ToDmtfDateTime(Time)
            Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    '''<summary>
    '''The enumerated type that represents the collection of objects
    '''</summary>
    Public Class RefrigerationCollection
        Implements ICollection

        ''' <summary>
        ''' The underlying query result. Count, IsSynchronized, CopyTo and enumeration all delegate
        ''' to it.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(objCollection As ManagementObjectCollection)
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

        ''' <summary>
        ''' Returns the wrapper itself rather than the SyncRoot of the underlying collection.
        ''' Locking on it therefore does not coordinate with other users of the raw collection.
        ''' </summary>
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' The array must have room for Count elements starting at index. After the call each slot
        ''' in that range holds a new Refrigeration, so later reads of those slots give the
        ''' wrappers, not the raw objects.
        ''' </summary>
        Public Sub CopyTo(array As System.Array, index As Integer) Implements ICollection.CopyTo
            Dim i As Integer
            ObjectCollection.CopyTo(array, index)
            ' The range from index to index + Count - 1 covers exactly the slots that the raw copy
            ' filled.
            For i = index To index + ObjectCollection.Count - 1
                ' The raw ManagementObjects are copied first, then each copied slot is replaced with
                ' a Refrigeration wrapper. The array's element type must therefore accept
                ' both, as Object does.
                array.SetValue(New Refrigeration(CType(array.GetValue(i), ManagementObject)), i)
            Next i
        End Sub

        ''' <summary>
        ''' Wraps the underlying enumerator, so a For Each over the collection receives
        ''' Refrigeration objects rather than ManagementObject values.
        ''' </summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            GetEnumerator = New RefrigerationEnumerator(ObjectCollection.GetEnumerator)
        End Function

        '''<summary>
        '''Enumerator implementation for enumerating instances of the class.
        '''</summary>
        Public Class RefrigerationEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            ''' <summary>
            ''' Every read builds a new Refrigeration around the current object, so two reads of
            ''' Current give different wrappers over the same ManagementObject. An item whose class
            ''' does not match throws ArgumentException here.
            ''' </summary>
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    Return New Refrigeration(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            ''' <summary>
            ''' MoveNext and Reset delegate to the underlying enumerator, so its position and
            ''' restart rules apply unchanged.
            ''' </summary>
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    '''<summary>
    '''ValueType Property Converter.  
    '''</summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        ''' <summary>
        ''' This is the converter for the property's own type, obtained from TypeDescriptor. Every
        ''' member except ConvertTo forwards to it unchanged.
        ''' </summary>
        Private baseConverter As TypeConverter

        ''' <summary>
        ''' When a converter named in TypeConverterAttribute has a constructor taking a Type, the
        ''' component model passes it the property type. This is how each property gets the
        ''' converter for Boolean, UInt32, its enum, and so on.
        ''' </summary>
        Public Sub New(baseType As Type)
            MyBase.New()
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, srcType As Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function CreateInstance(context As ITypeDescriptorContext, dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overrides Function GetCreateInstanceSupported(context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overrides Function GetProperties(context As ITypeDescriptorContext, value As Object, attributeVar() As Attribute) As PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overrides Function GetPropertiesSupported(context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        ''' <summary>
        ''' When the property's ShouldSerialize function reports no value, the converter displays an
        ''' empty string. An absent WMI value then shows as blank instead of False, 0 or
        ''' INVALID_ENUM_VALUE.
        ''' </summary>
        Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As Type) As Object
            ' Without a context, as in direct calls from code, conversion always goes to the base
            ' converter.
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    '''<summary>
    '''Represents WMI system properties that are specific to each instance of the managed object.
    '''</summary>
    <TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        ''' <summary>
        ''' The object whose system properties are read. Each getter indexes it on every access
        ''' instead of caching the value.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ManagedObject As ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [GENUS]() As Integer
            Get
                ' System property names carry two leading underscores, and each getter casts the
                ' value to the type its property declares.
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
        Public ReadOnly Property [SUPERCLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [DYNASTY]() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [RELPATH]() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [PROPERTY_COUNT]() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [DERIVATION]() As String()
            Get
                ' __DERIVATION holds the ancestor class names. CheckIfProperClass reads the same
                ' value as a System.Array to accept subclasses.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [SERVER]() As String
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
        Public ReadOnly Property [PATH]() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class
End Class
