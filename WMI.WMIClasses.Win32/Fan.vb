' Wraps one instance of the WMI Win32_Fan class in the root\CimV2 namespace as a Component, so a
' bound ManagementObject or an embedded ManagementBaseObject can be read through typed properties.
' Every property getter reads its value by name from curObj at call time. Value-type getters turn
' a null WMI value into a default, while the matching Is...Null and ShouldSerialize... members
' tell a real value from that default, which WMIValueTypeConverter uses to show nulls as blank.
' Instances come from the constructors, from the shared GetInstances overloads through
' FanCollection and its enumerator, or from CreateInstance, and the last two fall back to the
' shared StaticScope when no scope is given. Reset, SetPowerState, SetSpeed and CommitObject act
' only on non-embedded instances, and ToDateTime and ToDmtfDateTime convert between 25-character
' DMTF strings and Date values.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization


''' <summary>
''' Every constructor either sets curObj or throws, so the getters below can index curObj directly.
''' Non-embedded instances keep the same ManagementObject in both PrivateLateBoundObject and curObj.
''' Embedded instances leave PrivateLateBoundObject as Nothing and set isEmbedded, which is why the
''' members that need a bound object test that flag first.
''' </summary>
Public Class Fan
    Inherits System.ComponentModel.Component
    
    ' Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ' Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_Fan"
    
    ' Private member variable to hold the ManagementSystemProperties object.
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ' Underlying lateBound WMI object.
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ' Member variable to store the 'automatic commit' behavior for the class.
    Private AutoCommitProp As Boolean = true
    
    ' Private variable to hold the embedded property representing the instance.
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ' The current WMI object used
    Private curObj As System.Management.ManagementBaseObject
    
    'Flag to indicate if the instance is an embedded object.
    Private isEmbedded As Boolean = false
    
    ' Static variable to hold the scope in which the object was created.
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    ' Published property to get CreatedWmiNamespace name. Read Only.
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns a fixed literal instead of reading curObj, so embedded and unbound instances
            ' report the same namespace as bound ones.
            Return "root\CimV2"
        End Get
    End Property
    
    ' Published property to get CreatedWmiClass name. Read Only.
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starting from CreatedClassName means a null curObj, or one without a class path,
            ' still yields Win32_Fan. That is the case inside the constructors, which call
            ' CheckIfProperClass before curObj is assigned, so those checks always compare against
            ' Win32_Fan.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    ' Reads the __CLASS system property, so for an instance of a subclass this
                    ' returns the subclass name, and a later Path assignment is then checked
                    ' against that name instead of Win32_Fan.
                    strRet = CStr(curObj("__CLASS"))
                    ' An absent or empty __CLASS, as on an object that carries no class data yet,
                    ' falls back to the fixed class name instead of returning Nothing.
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    ' Published property to get the ManagementSystemProperties object.
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' Created in every constructor from the same object that curObj refers to, so the
            ' system properties always describe the wrapped object.
            Return PrivateSystemProperties
        End Get
    End Property
    
    ' Published property to get underlying lateBound object.
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' For an embedded instance this is the embedded ManagementBaseObject, and otherwise
            ' the bound ManagementObject itself, not a copy made here.
            Return curObj
        End Get
    End Property
    
    ' Published property to get and set the current scope of a lateBound object.
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
            ' PrivateLateBoundObject is Nothing for embedded instances, so the flag is tested
            ' before dereferencing it, and callers get Nothing instead of an exception.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' For embedded instances the assignment is silently dropped, so reading Scope back
                ' still gives Nothing.
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    ' Property to show the commit behavior for the Class.
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    ' Property returns the namespace and path of this object.
    <Browsable(true)>  _
    Public Property Path() As ManagementPath
        Get
            ' Uses the same embedded guard as Scope, so an embedded instance has no path to
            ' report.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' The new path is checked before it is stored. If its class name matches, it
                ' passes at once. Otherwise CheckIfProperClass binds a new ManagementObject to the
                ' path in the default scope and inspects __CLASS and __DERIVATION, which can mean
                ' a WMI round trip. On a mismatch the ArgumentException leaves the old path in
                ' place.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    ' Public static scope property which is used by the various methods.
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' Shared by all Fan instances. GetInstances and CreateInstance read it when given no
            ' scope, but the constructors pass their own scope argument and never consult it.
            Return statMgmtScope
        End Get
        Set
            ' Assigning Nothing makes later GetInstances and CreateInstance calls build a fresh
            ' root\CimV2 scope each time.
            statMgmtScope = value
        End Set
    End Property
    
    ''' <summary>
    ''' True when the WMI property holds no value. ShouldSerializeActiveCooling negates this, and
    ''' the converter uses that result to decide whether ActiveCooling is shown or left blank.
    ''' </summary>
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsActiveCoolingNull() As Boolean
        Get
            If (Me.curObj("ActiveCooling") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The TypeConverterAttribute routes display through WMIValueTypeConverter, which renders an
    ''' empty string when the value is null. In a property grid, a null then differs from the False
    ''' the getter returns.
    ''' </summary>
    <Browsable(true), _
     DescriptionAttribute("ActiveCooling is a boolean indicating that the cooling device provides acti"& _
        "ve (as opposed to passive) cooling."), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ActiveCooling() As Boolean
        Get
            ' A null value reads as False, indistinguishable from a stored False unless
            ' IsActiveCoolingNull is checked.
            If (Me.curObj("ActiveCooling") Is Nothing) Then
                Return false
            Else
                ' With Option Strict Off, CType converts the boxed WMI value at run time, and a
                ' value of an unconvertible type throws InvalidCastException.
                Return CType(Me.curObj("ActiveCooling"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsAvailabilityNull() As Boolean
        Get
            ' Same null test as the other Is...Null properties, backing
            ' ShouldSerializeAvailability and the converter's blank display.
            If (Me.curObj("Availability") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Values 1 to 21 are the documented codes. INVALID_ENUM_VALUE = 0 exists so the getter's null
    ''' default still maps to a named member.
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
    
    <Browsable(true), _
     DescriptionAttribute("The availability and status of the device.  For example, the Availability p"& _
        "roperty indicates that the device is running and has full power (value=3), or is "& _
        "in a warning (4), test (5), degraded (10) or power save state (values 13-15 and 1"& _
        "7). Regarding the power saving states, these are defined as follows: Value 13 (""P"& _
        "ower Save - Unknown"") indicates that the device is known to be in a power save m"& _
        "ode, but its exact status in this mode is unknown; 14 (""Power Save - Low Power M"& _
        "ode"") indicates that the device is in a power save state but still functioning, a"& _
        "nd may exhibit degraded performance; 15 (""Power Save - Standby"") describes that "& _
        "the device is not functioning but could be brought to full power 'quickly'; and v"& _
        "alue 17 (""Power Save - Warning"") indicates that the device is in a warning state"& _
        ", though also in a power save mode."), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Availability() As AvailabilityValues
        Get
            If (Me.curObj("Availability") Is Nothing) Then
                ' A null value becomes 0, which is INVALID_ENUM_VALUE, so callers can detect a
                ' missing availability without calling IsAvailabilityNull.
                Return CType(System.Convert.ToInt32(0),AvailabilityValues)
            Else
                ' Convert.ToInt32 accepts whichever integer type WMI boxed the value as. A number
                ' not listed, such as 22, is cast without a check and becomes an unnamed enum
                ' value instead of an error.
                Return CType(System.Convert.ToInt32(Me.curObj("Availability")),AvailabilityValues)
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DescriptionAttribute("The Caption property is a short textual description (one-line string) of the "& _
        "object."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Caption() As String
        Get
            ' Reference-type properties have no default: a null WMI value comes back as Nothing,
            ' so they need no Is...Null companion.
            Return CType(Me.curObj("Caption"),String)
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
        Get
            ' Backs ShouldSerializeConfigManagerErrorCode. This check matters most here because
            ' the getter's null default is indistinguishable from a real code.
            If (Me.curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DescriptionAttribute("Indicates the Win32 Configuration Manager error code.  The following value"& _
        "s may be returned: "&Global.Microsoft.VisualBasic.ChrW(10)&"0"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is working properly. "&Global.Microsoft.VisualBasic.ChrW(10)&"1"&Global.Microsoft.VisualBasic.ChrW(9)&"T"& _
        "his device is not configured correctly. "&Global.Microsoft.VisualBasic.ChrW(10)&"2"&Global.Microsoft.VisualBasic.ChrW(9)&"Windows cannot load the driver for this device. "&Global.Microsoft.VisualBasic.ChrW(10)&"3"&Global.Microsoft.VisualBasic.ChrW(9)&"The driver for"& _
        " this device might be corrupted, or your system may be running low on memory or "& _
        "other resources. "&Global.Microsoft.VisualBasic.ChrW(10)&"4"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is not working properly. One of its drivers or your registr"& _
        "y might be corrupted. "&Global.Microsoft.VisualBasic.ChrW(10)&"5"&Global.Microsoft.VisualBasic.ChrW(9)&"The driver for this device needs a resource that Windows cannot manag"& _
        "e. "&Global.Microsoft.VisualBasic.ChrW(10)&"6"&Global.Microsoft.VisualBasic.ChrW(9)&"The boot configuration for this device conflicts with other devices. "&Global.Microsoft.VisualBasic.ChrW(10)&"7"&Global.Microsoft.VisualBasic.ChrW(9)&"Cannot filter. "&Global.Microsoft.VisualBasic.ChrW(10)&"8"&Global.Microsoft.VisualBasic.ChrW(9)&"The dri"& _
        "ver loader for the device is missing. "&Global.Microsoft.VisualBasic.ChrW(10)&"9"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is not working properly because the controlling firmware i"& _
        "s reporting the resources for the device incorrectly. "&Global.Microsoft.VisualBasic.ChrW(10)&"10"&Global.Microsoft.VisualBasic.ChrW(9)&"This device cannot start. "&Global.Microsoft.VisualBasic.ChrW(10)&"11"&Global.Microsoft.VisualBasic.ChrW(9)&"Thi"& _
        "s device failed. "&Global.Microsoft.VisualBasic.ChrW(10)&"12"&Global.Microsoft.VisualBasic.ChrW(9)&"This device cannot find enough free resources that it can use. "&Global.Microsoft.VisualBasic.ChrW(10)&"13"&Global.Microsoft.VisualBasic.ChrW(9)&"Windows cannot verify this devic"& _
        "e's resources. "&Global.Microsoft.VisualBasic.ChrW(10)&"14"&Global.Microsoft.VisualBasic.ChrW(9)&"This device cannot work properly until you restart your computer. "&Global.Microsoft.VisualBasic.ChrW(10)&"15"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is not work"& _
        "ing properly because there is probably a re-enumeration problem. "&Global.Microsoft.VisualBasic.ChrW(10)&"16"&Global.Microsoft.VisualBasic.ChrW(9)&"Windows cannot identify all the resources this device uses. "&Global.Microsoft.VisualBasic.ChrW(10)&"17"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is asking f"& _
        "or an unknown resource type. "&Global.Microsoft.VisualBasic.ChrW(10)&"18"&Global.Microsoft.VisualBasic.ChrW(9)&"Reinstall the drivers for this device. "&Global.Microsoft.VisualBasic.ChrW(10)&"19"&Global.Microsoft.VisualBasic.ChrW(9)&"Your registry might be corrupted. "&Global.Microsoft.VisualBasic.ChrW(10)&"20"&Global.Microsoft.VisualBasic.ChrW(9)&"Failure using"& _
        " the VxD loader. "&Global.Microsoft.VisualBasic.ChrW(10)&"21"&Global.Microsoft.VisualBasic.ChrW(9)&"System failure: Try changing the driver for this device. If that does not "& _
        "work, see your hardware documentation. Windows is removing this device. "&Global.Microsoft.VisualBasic.ChrW(10)&"22"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is disabled. "&Global.Microsoft.VisualBasic.ChrW(10)&"23"&Global.Microsoft.VisualBasic.ChrW(9)&"System fai"& _
        "lure: Try changing the driver for this device. If that doesn't work, see your ha"& _
        "rdware documentation. "&Global.Microsoft.VisualBasic.ChrW(10)&"24"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is not present, is not working properly, or does not have all "& _
        "its drivers installed. "&Global.Microsoft.VisualBasic.ChrW(10)&"25"&Global.Microsoft.VisualBasic.ChrW(9)&"Windows is still setting up this device. "&Global.Microsoft.VisualBasic.ChrW(10)&"26"&Global.Microsoft.VisualBasic.ChrW(9)&"Windows is still setting up thi"& _
        "s device. "&Global.Microsoft.VisualBasic.ChrW(10)&"27"&Global.Microsoft.VisualBasic.ChrW(9)&"This device does not have valid log configuration. "&Global.Microsoft.VisualBasic.ChrW(10)&"28"&Global.Microsoft.VisualBasic.ChrW(9)&"The drivers for this device a"& _
        "re not installed. "&Global.Microsoft.VisualBasic.ChrW(10)&"29"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is disabled because the firmware of the device did not give i"& _
        "t the required resources. "&Global.Microsoft.VisualBasic.ChrW(10)&"30"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is using an Interrupt Request (IRQ) resource that anoth"& _
        "er device is using. "&Global.Microsoft.VisualBasic.ChrW(10)&"31"&Global.Microsoft.VisualBasic.ChrW(9)&"This device is not working properly because Windows cannot load the drive"& _
        "rs required for this device."), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
        Get
            ' A null code becomes 0, which is This_device_is_working_properly_, so a missing code
            ' reads as a healthy device. IsConfigManagerErrorCodeNull is the only way to tell the
            ' two apart.
            If (Me.curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return CType(System.Convert.ToInt64(0),ConfigManagerErrorCodeValues)
            Else
                ' The enum is backed by Long, so Convert.ToInt64 widens any integer type WMI
                ' returns before the cast.
                Return CType(System.Convert.ToInt64(Me.curObj("ConfigManagerErrorCode")),ConfigManagerErrorCodeValues)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Member values are explicit, so their order in the declaration has no effect on the mapping.
    ''' For example, 19 still maps to Your_registry_might_be_corrupted_ even though it is declared
    ''' after 20.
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
        
        ''' <summary>
        ''' Codes 25 and 26 have the same description text, so the second name carries a 0 suffix to
        ''' keep the member names unique.
        ''' </summary>
        Windows_is_still_setting_up_this_device_0 = 26
        
        This_device_does_not_have_valid_log_configuration_ = 27
        
        The_drivers_for_this_device_are_not_installed_ = 28
        
        This_device_is_disabled_because_the_firmware_of_the_device_did_not_give_it_the_required_resources_ = 29
        
        This_device_is_using_an_Interrupt_Request_IRQ_resource_that_another_device_is_using_ = 30
        
        This_device_is_not_working_properly_because_Windows_cannot_load_the_drivers_required_for_this_device_ = 31
    End Enum
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
        Get
            ' Backs ShouldSerializeConfigManagerUserConfig for the converter's blank display.
            If (Me.curObj("ConfigManagerUserConfig") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("Indicates whether the device is using a user-defined configuration.")>  _
    Public ReadOnly Property ConfigManagerUserConfig() As Boolean
        Get
            ' A null value reads as False, so a device with no reported setting looks the same as
            ' one not using a user-defined configuration.
            If (Me.curObj("ConfigManagerUserConfig") Is Nothing) Then
                Return false
            Else
                Return CType(Me.curObj("ConfigManagerUserConfig"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DescriptionAttribute("CreationClassName indicates the name of the class or the subclass used in th"& _
        "e creation of an instance. When used with the other key properties of this class,"& _
        " this property allows all instances of this class and its subclasses to be unique"& _
        "ly identified."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property CreationClassName() As String
        Get
            ' Returned as stored, or Nothing when the property has no value.
            Return CType(Me.curObj("CreationClassName"),String)
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The Description property provides a textual description of the object. ")>  _
    Public ReadOnly Property Description() As String
        Get
            ' Returned as stored, or Nothing when the property has no value.
            Return CType(Me.curObj("Description"),String)
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsDesiredSpeedNull() As Boolean
        Get
            ' Backs ShouldSerializeDesiredSpeed, which lets the converter show a missing speed as
            ' blank instead of 0.
            If (Me.curObj("DesiredSpeed") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DescriptionAttribute("DesiredSpeed is the currently requested fan speed, defined in revolutions pe"& _
        "r minute, when a variable speed fan is supported (VariableSpeed boolean = TRUE). "& _
        "The current speed is determined via a sensor (CIM_Tachometer) that is associated"& _
        " with the fan using the CIM_AssociatedSensor relationship."), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property DesiredSpeed() As ULong
        Get
            ' A null speed reads as 0 RPM. Use IsDesiredSpeedNull to tell it from a real zero
            ' request.
            If (Me.curObj("DesiredSpeed") Is Nothing) Then
                Return CType(0,UInt64)
            Else
                ' DirectCast unboxes only a value that is exactly UInt64, so a value boxed as any
                ' other numeric type throws InvalidCastException instead of being converted.
                Return DirectCast(Me.curObj("DesiredSpeed"),UInt64)
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DescriptionAttribute("The DeviceID property contains a string identifying the fan device."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property DeviceID() As String
        Get
            ' The key property: the key constructors build their object path from this value
            ' through ConstructPath.
            Return CType(Me.curObj("DeviceID"),String)
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsErrorClearedNull() As Boolean
        Get
            ' Backs ShouldSerializeErrorCleared for the converter's blank display.
            If (Me.curObj("ErrorCleared") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DescriptionAttribute("ErrorCleared is a boolean property indicating that the error reported in Las"& _
        "tErrorCode property is now cleared."), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ErrorCleared() As Boolean
        Get
            ' A null value reads as False, meaning "not cleared", unless IsErrorClearedNull is
            ' checked.
            If (Me.curObj("ErrorCleared") Is Nothing) Then
                Return false
            Else
                Return CType(Me.curObj("ErrorCleared"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DescriptionAttribute("ErrorDescription is a free-form string supplying more information about the "& _
        "error recorded in LastErrorCode property, and information on any corrective acti"& _
        "ons that may be taken."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ErrorDescription() As String
        Get
            ' Returned as stored, or Nothing when the property has no value.
            Return CType(Me.curObj("ErrorDescription"),String)
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            ' Backs ShouldSerializeInstallDate. The getter's null default is Date.MinValue, which
            ' this lets callers tell apart from a parsed date.
            If (Me.curObj("InstallDate") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DescriptionAttribute("The InstallDate property is datetime value indicating when the object was in"& _
        "stalled. A lack of a value does not indicate that the object is not installed."), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property InstallDate() As Date
        Get
            If (Not (Me.curObj("InstallDate")) Is Nothing) Then
                ' The stored value is a DMTF string, and ToDateTime converts it to local time.
                ' ToDateTime throws ArgumentOutOfRangeException when the string is not exactly 25
                ' characters or a field fails to parse.
                Return ToDateTime(CType(Me.curObj("InstallDate"),String))
            Else
                ' A missing install date becomes Date.MinValue instead of Nothing, because Date is
                ' a value type.
                Return Date.MinValue
            End If
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsLastErrorCodeNull() As Boolean
        Get
            ' Backs ShouldSerializeLastErrorCode, since the getter maps null to 0.
            If (Me.curObj("LastErrorCode") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DescriptionAttribute("LastErrorCode captures the last error code reported by the logical device."), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LastErrorCode() As UInt32
        Get
            ' A null code reads as 0, which the getter cannot distinguish from a reported 0.
            If (Me.curObj("LastErrorCode") Is Nothing) Then
                Return CType(0,UInt32)
            Else
                ' As with DesiredSpeed, DirectCast requires the boxed value to be exactly UInt32,
                ' and any other boxed type throws InvalidCastException.
                Return DirectCast(Me.curObj("LastErrorCode"),UInt32)
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DescriptionAttribute("The Name property defines the label by which the object is known. When subcl"& _
        "assed, the Name property can be overridden to be a Key property."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Name() As String
        Get
            ' Returned as stored, or Nothing when the property has no value.
            Return CType(Me.curObj("Name"),String)
        End Get
    End Property
    
    <Browsable(true), _
     DescriptionAttribute("Indicates the Win32 Plug and Play device ID of the logical device.  Example:"& _
        " *PNP030b"), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property PNPDeviceID() As String
        Get
            ' Returned as stored, or Nothing when the property has no value.
            Return CType(Me.curObj("PNPDeviceID"),String)
        End Get
    End Property
    
    <Browsable(true), _
     DescriptionAttribute("Indicates the specific power-related capabilities of the logical device. The "& _
        "array values, 0="&Global.Microsoft.VisualBasic.ChrW(34)&"Unknown"&Global.Microsoft.VisualBasic.ChrW(34)&", 1="&Global.Microsoft.VisualBasic.ChrW(34)&"Not Supported"&Global.Microsoft.VisualBasic.ChrW(34)&" and 2="&Global.Microsoft.VisualBasic.ChrW(34)&"Disabled"&Global.Microsoft.VisualBasic.ChrW(34)&" are self-explanatory. The value, "& _
        "3="&Global.Microsoft.VisualBasic.ChrW(34)&"Enabled"&Global.Microsoft.VisualBasic.ChrW(34)&" indicates that the power management features are currently enabled but the e"& _
        "xact feature set is unknown or the information is unavailable. "&Global.Microsoft.VisualBasic.ChrW(34)&"Power Saving Modes Entered Automatically"&Global.Microsoft.VisualBasic.ChrW(34)&" (4) describes that "& _
        "a device can change its power state based on usage or other criteria. "&Global.Microsoft.VisualBasic.ChrW(34)&"Power State Settable"&Global.Microsoft.VisualBasic.ChrW(34)&" (5) indicates tha"& _
        "t the SetPowerState method is supported. "&Global.Microsoft.VisualBasic.ChrW(34)&"Power Cycling Supported"&Global.Microsoft.VisualBasic.ChrW(34)&" (6) indicates that the SetPowerState "& _
        "method can be invoked with the PowerState input variable set to 5 ("&Global.Microsoft.VisualBasic.ChrW(34)&"Power Cycle"&Global.Microsoft.VisualBasic.ChrW(34)&"). "& _
        """Timed Power On Supported"" (7) indicates that the SetPowerState method can be"& _
        " invoked with the PowerState input variable set to 5 ("&Global.Microsoft.VisualBasic.ChrW(34)&"Power Cycle"&Global.Microsoft.VisualBasic.ChrW(34)&") and the Time parameter set to a specific "& _
        "date and time, or interval, for power-on."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
        Get
            ' A null array comes back as Nothing, not an empty array, so callers must test for
            ' Nothing before reading Length.
            Dim arrEnumVals As System.Array = CType(Me.curObj("PowerManagementCapabilities"),System.Array)
            If (arrEnumVals Is Nothing) Then
                Return Nothing
            End If
            Dim i As Integer
            ' A VB array bound is the upper index, so Length - 1 gives the same length as the
            ' source. An empty source gives a bound of -1 and an empty result.
            Dim retEnumVals(arrEnumVals.Length - 1) As PowerManagementCapabilitiesValues
            For i = 0 To (arrEnumVals.Length - 1)
                ' Each element is converted one at a time, so a source of {1, 4} becomes
                ' {Not_Supported, Power_Saving_Modes_Entered_Automatically}. Unknown numbers pass
                ' through as unnamed enum values.
                retEnumVals(i) = CType(System.Convert.ToInt32(arrEnumVals.GetValue(i)),PowerManagementCapabilitiesValues)
            Next i
            Return retEnumVals
        End Get
    End Property
    
    ''' <summary>
    ''' Unlike the other enums, 0 is the real code Unknown here, not a null marker. A null array is
    ''' reported by the getter returning Nothing instead.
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
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
        Get
            ' Backs ShouldSerializePowerManagementSupported for the converter's blank display.
            If (Me.curObj("PowerManagementSupported") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DescriptionAttribute("Boolean indicating that the Device can be power managed - ie, put into a pow"& _
        "er save state. This boolean does not indicate that power management features are"& _
        " currently enabled, or if enabled, what features are supported. Refer to the Pow"& _
        "erManagementCapabilities array for this information. If this boolean is false, th"& _
        "e integer value 1, for the string, "&Global.Microsoft.VisualBasic.ChrW(34)&"Not Supported"&Global.Microsoft.VisualBasic.ChrW(34)&", should be the only entr"& _
        "y in the PowerManagementCapabilities array."), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property PowerManagementSupported() As Boolean
        Get
            ' A null value reads as False, the same as a device reporting that it cannot be power
            ' managed.
            If (Me.curObj("PowerManagementSupported") Is Nothing) Then
                Return false
            Else
                Return CType(Me.curObj("PowerManagementSupported"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The Status property is a string indicating the current status of the object. "& _
        "Various operational and non-operational statuses can be defined. Operational stat"& _
        "uses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an eleme"& _
        "nt may be functioning properly but predicting a failure in the near future. An ex"& _
        "ample is a SMART-enabled hard drive. Non-operational statuses can also be specif"& _
        "ied. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Serv"& _
        "ice"", could apply during mirror-resilvering of a disk, reload of a user permissi"& _
        "ons list, or other administrative work. Not all such work is on-line, yet the man"& _
        "aged element is neither ""OK"" nor in one of the other states.")>  _
    Public ReadOnly Property Status() As String
        Get
            ' Returned as stored, or Nothing when the property has no value.
            Return CType(Me.curObj("Status"),String)
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsStatusInfoNull() As Boolean
        Get
            ' Backs ShouldSerializeStatusInfo, since the getter maps null to INVALID_ENUM_VALUE.
            If (Me.curObj("StatusInfo") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Codes 1 to 5 are the documented states. INVALID_ENUM_VALUE = 0 gives the getter's null
    ''' default a named member.
    ''' </summary>
    Public Enum StatusInfoValues
        
        Other = 1
        
        Unknown = 2
        
        Enabled = 3
        
        Disabled = 4
        
        Not_Applicable = 5
        
        INVALID_ENUM_VALUE = 0
    End Enum
    
    <Browsable(true), _
     DescriptionAttribute("StatusInfo is a string indicating whether the logical device is in an enabl"& _
        "ed (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If "& _
        "this property does not apply to the logical device, the value, 5 ("&Global.Microsoft.VisualBasic.ChrW(34)&"Not Applicable"&Global.Microsoft.VisualBasic.ChrW(34)&"), should be "& _
        "used."), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property StatusInfo() As StatusInfoValues
        Get
            If (Me.curObj("StatusInfo") Is Nothing) Then
                ' A null value becomes 0, which is INVALID_ENUM_VALUE.
                Return CType(System.Convert.ToInt32(0),StatusInfoValues)
            Else
                ' Any integer type WMI boxes the value as is accepted, and numbers outside 1 to 5
                ' become unnamed enum values.
                Return CType(System.Convert.ToInt32(Me.curObj("StatusInfo")),StatusInfoValues)
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The scoping System's CreationClassName.")>  _
    Public ReadOnly Property SystemCreationClassName() As String
        Get
            ' Returned as stored, or Nothing when the property has no value.
            Return CType(Me.curObj("SystemCreationClassName"),String)
        End Get
    End Property
    
    <Browsable(true), _
     DescriptionAttribute("The scoping System's Name."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemName() As String
        Get
            ' Returned as stored, or Nothing when the property has no value.
            Return CType(Me.curObj("SystemName"),String)
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsVariableSpeedNull() As Boolean
        Get
            ' Backs ShouldSerializeVariableSpeed for the converter's blank display.
            If (Me.curObj("VariableSpeed") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DescriptionAttribute("Indication of whether the fan supports variable speeds."), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property VariableSpeed() As Boolean
        Get
            ' A null value reads as False, meaning fixed speed, unless IsVariableSpeedNull is
            ' checked.
            If (Me.curObj("VariableSpeed") Is Nothing) Then
                Return false
            Else
                Return CType(Me.curObj("VariableSpeed"),Boolean)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Wraps the raw ManagementObjectCollection returned by a query and creates Fan wrappers only
    ''' as items are read, through CopyTo or the enumerator, so nothing is wrapped until it is used.
    ''' </summary>
    Public Class FanCollection
        Implements ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        ' Initializes a new instance of the Fancollection  class.
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ' The collection is stored as given, and Count, IsSynchronized and enumeration all
            ' forward to it.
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
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' The raw ManagementObjects are copied into the array first, so the array's element
            ' type must accept both ManagementObject and Fan, for example an Object array.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            ' Every slot just filled is then replaced with a Fan wrapping it. For example, index 2
            ' with a Count of 3 rewrites slots 2, 3 and 4. Each Fan constructor repeats the class
            ' check and throws ArgumentException on a mismatch.
            For i = index To (index + ObjectCollection.Count - 1)
                array.SetValue(New Fan(CType(array.GetValue(i),System.Management.ManagementObject)), i)
            Next i
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements ICollection.GetEnumerator
            ' Hands the underlying enumerator to a FanEnumerator, which does the wrapping.
            Return New FanEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        Public Class FanEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            ' Initializes a new instance of the FanEnumerator class.
            ' Used internally.
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new Fan is built, and its class checked, on every read of Current, so two
                    ' reads at the same position return different wrapper objects over the same
                    ' ManagementObject.
                    Return New Fan(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            ' Moves to the next item in the collection.
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Position handling belongs entirely to the underlying ManagementObjectEnumerator,
                ' and this only forwards the result.
                Return ObjectEnumerator.MoveNext
            End Function
            
            ' Moves to the first item in the collection.
            Public Sub Reset() Implements IEnumerator.Reset
                ' Forwards to the underlying enumerator, so any limits on rewinding come from that
                ' enumerator.
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ' TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        ''' <summary>
        ''' The converter for the property's underlying type. Every override except ConvertTo
        ''' forwards to it unchanged.
        ''' </summary>
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As Type)
            ' baseType selects the converter being wrapped. For a Boolean property, for example,
            ' this is the standard Boolean converter from TypeDescriptor.
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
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
        
        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' When a descriptor context is available, the property's ShouldSerializeValue decides
            ' first. For Fan's value-type properties, that comes from the matching private
            ' ShouldSerialize... function, which is False when the WMI value is null.
            If context IsNot Nothing Then
                If Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
                    ' Returning an empty string displays a null WMI value as blank instead of the
                    ' getter's substituted default, such as False or 0.
                    Return ""
                End If
            End If
            ' Non-null values, and calls with no context, are formatted by the wrapped converter
            ' as usual.
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand the SystemProperties object into its
    ''' fields. Each getter reads a double-underscore system property from the wrapped object at
    ''' call time, so it reflects the object's current state.
    ''' </summary>
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            ' Holds the same object as the owning Fan's curObj, not a copy.
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' With Option Strict Off, CType converts the boxed system value to Integer at run
                ' time.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                ' The same __CLASS value that ManagementClassName and CheckIfProperClass read.
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' Converted to Integer the same way as GENUS.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The ancestor chain of the object's class. CheckIfProperClass walks this array to
                ' accept subclasses of Win32_Fan.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' The full object path as a string, distinct from Fan.Path, which returns a
                ' ManagementPath.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
    Public Sub New()
        ' With a null path the class check is skipped, so this yields an unbound ManagementObject
        ' with default scope and options.
        Me.New(Nothing, Nothing, Nothing)
    End Sub
    
    ' Constructor taking the key values for the class.
    Public Sub New(ByVal keyDeviceID As String)
        ' ConstructPath turns the DeviceID key into a root\CimV2:Win32_Fan path, and the main
        ' constructor then validates it and binds to it.
        Me.New(Nothing, New ManagementPath(ConstructPath(keyDeviceID)), Nothing)
    End Sub
    
    ' Constructor taking the key values for the class.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyDeviceID As String)
        ' Same as the key-only constructor but binds within the given scope, which the class check
        ' also uses.
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyDeviceID)), Nothing)
    End Sub
    
    ' Constructor taking the path and GetOptions.
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        ' Delegates with no scope, so ManagementObject and the class check use their defaults, not
        ' StaticScope.
        Me.New(Nothing, path, getOptions)
    End Sub
    
    ' Constructor taking the scope and path.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        ' Delegates with no get options, so the defaults apply.
        Me.New(mgmtScope, path, Nothing)
    End Sub
    
    ' Constructor taking the path.
    Public Sub New(ByVal path As ManagementPath)
        ' Delegates with no scope and no options, so only the path is validated and bound.
        Me.New(Nothing, path, Nothing)
    End Sub
    
    ' Constructor taking the scope, path and getOptions. Useful for reuse of scope.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        ' The class check runs only when a path is given, since an empty ManagementObject has no
        ' class to compare yet.
        If ( Not (path) Is Nothing) Then
            ' Runs before curObj is set, so the comparison is against the fixed name Win32_Fan.
            ' The same scope and options are reused if the check must fetch the object.
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If
        ' The scope, path and options go straight to ManagementObject, and the shared StaticScope
        ' is not consulted here.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' For bound instances, curObj and PrivateLateBoundObject refer to the same object, and
        ' isEmbedded stays False.
        curObj = PrivateLateBoundObject
    End Sub
    
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        ' Accepts an object whose __CLASS is Win32_Fan or whose __DERIVATION lists it, compared
        ' without regard to case.
        If (CheckIfProperClass(theObject) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Overload resolution picks this constructor only when the argument's static type is
    ''' ManagementBaseObject. Such an object is treated as embedded even if it is really a
    ''' ManagementObject at run time, so scope, path, Put and the method wrappers are then
    ''' unavailable.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        If (CheckIfProperClass(theObject) = true) Then
            ' PrivateLateBoundObject stays Nothing here, which is why the members that use it
            ' check isEmbedded first.
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ' Helper function to compare the ClassName.
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ( Not (path) Is Nothing) Then
            ' A matching class name on the path itself is accepted without contacting WMI. The
            ' comparison ignores case and uses the invariant culture, so win32_fan matches.
            If (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                Return true
            End If
        End If
        ' Otherwise, including a path that names no class, the object is bound through a new
        ' ManagementObject and its own __CLASS and __DERIVATION decide, so a path naming a
        ' subclass of Win32_Fan is accepted.
        Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
    End Function
    
    ' Helper function to compare the ClassName.
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' An exact class match, ignoring case, returns at once without reading __DERIVATION.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Walks the ancestor list so instances of classes derived from Win32_Fan are accepted.
            ' A class with no such ancestor falls through to False, and the constructors turn that
            ' into ArgumentException.
            Dim arrClassNames As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If ( Not (arrClassNames) Is Nothing) Then
                Dim i As Integer
                For i = 0 To (arrClassNames.Length - 1)
                    If (String.Compare(CType(arrClassNames.GetValue(i),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next i
            End If
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' The component model finds private ShouldSerialize&lt;Name&gt; functions by naming
    ''' convention. WMIValueTypeConverter.ConvertTo relies on this result to blank out null values.
    ''' </summary>
    Private Function ShouldSerializeActiveCooling() As Boolean
        If (Me.IsActiveCoolingNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' True only when Availability has a value, as decided by IsAvailabilityNull.
    ''' </summary>
    Private Function ShouldSerializeAvailability() As Boolean
        If (Me.IsAvailabilityNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' True only when ConfigManagerErrorCode has a value. This keeps a missing code from being
    ''' shown as the working-properly code 0.
    ''' </summary>
    Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
        If (Me.IsConfigManagerErrorCodeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' True only when ConfigManagerUserConfig has a value.
    ''' </summary>
    Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
        If (Me.IsConfigManagerUserConfigNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' True only when DesiredSpeed has a value, so a missing speed is not shown as 0.
    ''' </summary>
    Private Function ShouldSerializeDesiredSpeed() As Boolean
        If (Me.IsDesiredSpeedNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' True only when ErrorCleared has a value.
    ''' </summary>
    Private Function ShouldSerializeErrorCleared() As Boolean
        If (Me.IsErrorClearedNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' ToDateTime(String dmtfDate) method converts DMTF datetime to System.DateTime.
    '   dmtfDate - string that represents DMTF datetime 
    '
    ' Retrun Values:
    '   returns System.DateTime
    '   
    ' Throws: 
    '   ArgumentOutOfRangeException  - if dmtfDate is not a valid DMTF string.
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As Date
        ' Each field starts from Date.MinValue's parts (year 1, month 1, day 1, 00:00:00), so a
        ' field given as asterisks keeps that default.
        Dim initializer As Date = Date.MinValue
        Dim year As Integer = initializer.Year
        Dim month As Integer = initializer.Month
        Dim day As Integer = initializer.Day
        Dim hour As Integer = initializer.Hour
        Dim minute As Integer = initializer.Minute
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim tempString As String = dmtfDate
        Dim dtmRet As Date = Date.MinValue
        Dim strVal As String = String.Empty
        ' Null, empty and wrong-length input all raise the same ArgumentOutOfRangeException. A
        ' valid string has the layout yyyymmddHHMMSS.mmmmmmsUUU, exactly 25 characters.
        If (tempString Is Nothing) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (tempString.Length = 0) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (Not (tempString.Length) = 25) Then
            Throw New ArgumentOutOfRangeException
        End If
        Try 
            ' Fixed positions: 0-3 year, 4-5 month, 6-7 day, 8-9 hour, 10-11 minute, 12-13 second,
            ' 14 the dot, 15-20 microseconds, 21 the offset sign, 22-24 offset minutes.
            strVal = tempString.Substring(0, 4)
            If ("****" <> strVal) Then
                year = Int32.Parse(strVal)
            End If
            strVal = tempString.Substring(4, 2)
            If ("**" <> strVal) Then
                month = Int32.Parse(strVal)
            End If
            strVal = tempString.Substring(6, 2)
            If ("**" <> strVal) Then
                day = Int32.Parse(strVal)
            End If
            strVal = tempString.Substring(8, 2)
            If ("**" <> strVal) Then
                hour = Int32.Parse(strVal)
            End If
            strVal = tempString.Substring(10, 2)
            If ("**" <> strVal) Then
                minute = Int32.Parse(strVal)
            End If
            strVal = tempString.Substring(12, 2)
            If ("**" <> strVal) Then
                second = Int32.Parse(strVal)
            End If
            strVal = tempString.Substring(15, 6)
            If ("******" <> strVal) Then
                ' One tick is 100 ns, so microseconds times 10 gives ticks. For example, 000150
                ' becomes 150 µs, which is 1500 ticks.
                ticks = (Long.Parse(strVal)  _
                            * 10)
            End If
            ' Int32.Parse accepts a leading sign, so a field such as -1 parses. This range check
            ' rejects it.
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
            ' Any parse failure, and the range exception thrown just above, surfaces to callers as
            ' a new ArgumentOutOfRangeException.
            Throw New ArgumentOutOfRangeException
        End Try
        ' This runs outside the Try block. Out-of-range parts, such as month 13, make the Date
        ' constructor throw its own ArgumentOutOfRangeException.
        dtmRet = New Date(year, month, day, hour, minute, second, 0)
        dtmRet = dtmRet.AddTicks(ticks)
        ' The local zone's offset at that moment, converted to whole minutes just below. For
        ' UTC+2, for example, OffsetMins is 120.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dtmRet)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        Dim OffsetMins As Long = CType((tickOffset.Ticks / TimeSpan.TicksPerMinute),Long)
        strVal = tempString.Substring(22, 3)
        ' Asterisks in the three offset digits mean no zone was given, and the time is then
        ' returned unshifted.
        If (Not (strVal = "***") = true) Then
            strVal = tempString.Substring(21, 4)
            Try 
                ' Reads sign and digits together, so +060 becomes 60 and -300 becomes -300.
                UTCOffset = Int32.Parse(strVal)
            Catch e As Exception
                Throw New ArgumentOutOfRangeException
            End Try
            ' Shifts from the string's zone to local time. With a source of +060 and a local
            ' offset of 120, 60 minutes are added.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            dtmRet = dtmRet.AddMinutes(CType(OffsetToBeAdjusted,Double))
        End If
        Return dtmRet
    End Function
    
    ' ToDmtfDateTime(DateTime date) method converts System.DateTime to DMTF datetime.
    '   date - DateTime object to be converted
    '
    ' Return Values:
    '   returns string that represents DMTF datetime
    ' 
    Public Shared Function ToDmtfDateTime(ByVal [date] As Date) As String
        ' The local zone's offset for this date, so daylight saving at that date is taken into
        ' account.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim dmtfDateTime As String = String.Empty
        Dim utcString As String = String.Empty
        Dim tempDate As Date = Date.MinValue
        Dim microsec As Long = 0
        Dim strMicrosec As String
        Dim UTCOffset As Long = CType((tickOffset.Ticks / TimeSpan.TicksPerMinute),Long)
        Dim UTCOffsetAbs As Long = Math.Abs(UTCOffset)
        ' The DMTF offset field holds only three digits, so a local offset above 999 minutes
        ' converts the date to UTC and writes +000 instead.
        If (UTCOffsetAbs > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                ' A positive offset is written in minutes padded to three digits, so 60 becomes
                ' +060.
                utcString = ("+"  _
                            + CType((tickOffset.Ticks / TimeSpan.TicksPerMinute),String).PadLeft(3, "0"c))
            Else
                ' The minus sign is stripped from the number's text before padding, so -300
                ' becomes -300 and -60 becomes -060.
                Dim strTemp As String = UTCOffset.ToString
                utcString = ("-"  _
                            + strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c))
            End If
        End If
        ' Every field is zero-padded to its fixed width, and Date years stop at 9999, so the
        ' result fits ToDateTime's 25-character layout.
        dmtfDateTime = [date].Year.ToString.PadLeft(4, "0"c)
        dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ".")
        ' tempDate is the same moment truncated to the whole second, so the tick difference is the
        ' sub-second part.
        tempDate = New Date([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Ticks times 1000 divided by TicksPerMillisecond (10000) equals ticks divided by 10,
        ' which is microseconds. For example, 1500 ticks gives 150 and then 000150.
        microsec = (((([date].Ticks - tempDate.Ticks)  _
                    * 1000)  _
                    \ TimeSpan.TicksPerMillisecond))
        strMicrosec = microsec.ToString
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        dmtfDateTime = (dmtfDateTime + strMicrosec.PadLeft(6, "0"c))
        ' Appending the four-character offset completes the 25-character string, such as a .000150
        ' fraction followed by +060.
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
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
    
    Private Function ShouldSerializePowerManagementSupported() As Boolean
        If (Me.IsPowerManagementSupportedNull = false) Then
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
    
    Private Function ShouldSerializeVariableSpeed() As Boolean
        If (Me.IsVariableSpeedNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' ComEnablerHelper method to commit the changes made to the instance onto the physical device.
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' Put writes the whole bound object back to WMI. An embedded instance has no bound object,
        ' so the call is skipped and nothing is written.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ' Helper method to construct ManagementPath from the keys passed.
    Private Shared Function ConstructPath(ByVal keyDeviceID As String) As String
        ' A null keyDeviceID makes the Replace call throw NullReferenceException, so the key
        ' constructors need a non-null key.
        Dim strPath As String = "root\CimV2:Win32_Fan"
        ' The key is wrapped in double quotes, with backslashes and quotes escaped. For example,
        ' ABC gives root\CimV2:Win32_Fan.DeviceID="ABC".
        strPath = (strPath + (".DeviceID="  _
                        + ("""" + (keyDeviceID.Replace("\", "\\").Replace("""", "\""") + """"))))
        Return strPath
    End Function
    
    ' Enumerates all the instances of the WMI class.
    Public Shared Function GetInstances() As FanCollection
        ' The typed Nothing values select the (ManagementScope, EnumerationOptions) overload, so
        ' an untyped Nothing cannot make the call ambiguous among the two-argument overloads.
        Return GetInstances(CType(Nothing,ManagementScope), CType(Nothing,EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As FanCollection
        ' Routes through the three-argument overload, which builds a query, instead of plain class
        ' enumeration.
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As FanCollection
        ' Also uses the query overload, with no condition, to limit which properties are fetched.
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As FanCollection
        ' Uses the query overload with both a condition and a property list, and the default scope
        ' resolution.
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As FanCollection
        ' The scope is chosen in order: the argument, then the shared StaticScope, then a new
        ' scope for root\CimV2 built on each call.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath
        ' The class and namespace are fixed on the path, so the result lists Win32_Fan instances
        ' whatever scope was resolved.
        pathObj.ClassName = "Win32_Fan"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Default options set EnsureLocatable so each returned object carries the path information
        ' that Put, Delete and InvokeMethod need. Options supplied by a caller are used unchanged.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New FanCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As FanCollection
        ' Passes no property list, so the query fetches all properties.
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As FanCollection
        ' Passes no condition, so the query covers every instance in the scope.
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As FanCollection
        ' Scope resolution follows the same order as the enumeration overload: argument, then
        ' StaticScope, then a new root\CimV2 scope.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds a WQL select over Win32_Fan, turning condition into its WHERE clause.
        ' For example, VariableSpeed = TRUE keeps only variable-speed fans.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_Fan", condition, selectedProperties))
        Dim enumOptions As New EnumerationOptions
        ' Unlike the enumeration overload, these options are always created here, since no options
        ' parameter is accepted.
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New FanCollection(ObjectSearcher.Get)
    End Function
    
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As Fan
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' Takes no scope argument: it uses StaticScope, or else a new scope for
        ' CreatedWmiNamespace.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the bound constructor is
        ' chosen, not the embedded one. The new instance stays local until CommitObject writes it
        ' with Put.
        Return New Fan(tmpMgmtClass.CreateInstance)
    End Function
    
    ' Deletes this instance from the WMI repository.
    <Browsable(true)>  _
    Public Sub Delete()
        ' Acts on the bound ManagementObject and removes the instance its path identifies.
        PrivateLateBoundObject.Delete
    End Sub
    
    Public Function Reset() As UInt32
        If (isEmbedded = false) Then
            Dim inParams As ManagementBaseObject = Nothing
            ' Reset takes no inputs, so no parameter object is fetched, and Nothing is passed for
            ' the input parameters.
            Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Reset", inParams, Nothing)
            ' The method's ReturnValue is converted to UInt32. An embedded instance skips the call
            ' and also returns 0, so a 0 alone does not show that the call ran.
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return CType(0,UInt32)
        End If
    End Function
    
    ' Method to set the state of a logical device to a power save state.
    Public Function SetPowerState(ByVal PowerState As UInt16, ByVal Time As Date) As UInt32
        If (isEmbedded = false) Then
            Dim inParams As ManagementBaseObject = Nothing
            ' GetMethodParameters supplies the method's input signature, so the named inputs can
            ' be set on it before invoking.
            inParams = PrivateLateBoundObject.GetMethodParameters("SetPowerState")
            inParams("PowerState") = PowerState
            ' WMI expects dates as DMTF strings, so Time is converted into the 25-character form
            ' with the local zone offset.
            inParams("Time") = ToDmtfDateTime(Time)
            Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)
            ' Returns the method's ReturnValue as UInt32. Embedded instances return 0 without
            ' calling WMI.
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return CType(0,UInt32)
        End If
    End Function
    
    Public Function SetSpeed(ByVal DesiredSpeed As UInt64) As UInt32
        If (isEmbedded = false) Then
            Dim inParams As ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("SetSpeed")
            ' The requested speed is passed as a UInt64 in the DesiredSpeed input. The result is
            ' the method's ReturnValue, or 0 for an embedded instance, which makes no call.
            inParams("DesiredSpeed") = DesiredSpeed
            Dim outParams As ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetSpeed", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return CType(0,UInt32)
        End If
    End Function
End Class
