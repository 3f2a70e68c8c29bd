' Wraps one Win32_FloppyDrive instance from the root\CimV2 WMI namespace as a designer-friendly
' component with typed, read-only properties. Static helpers enumerate or create instances and
' convert CIM datetime strings. Every property getter reads curObj, which the constructors point
' either at a bound ManagementObject or at an embedded ManagementBaseObject; in embedded mode,
' scope, path, commit and WMI method calls are bypassed. Each nullable value property has an
' Is...Null check and a ShouldSerialize function, which WMIValueTypeConverter consults to show
' nulls as blank text. GetInstances returns a FloppyDriveCollection that wraps each
' ManagementObject on demand.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom

''' <summary>
''' Holds no snapshot of WMI data. Every getter reads the wrapped object at the moment it is called,
''' so values track whatever that object currently holds.
''' </summary>
Public Class FloppyDrive
    Inherits System.ComponentModel.Component
    
    ' Private variables to hold the embedded property representing the WMI object (namespace = root\CimV2)
    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' Bound WMI object behind non-embedded instances. It stays Nothing when the
    ''' ManagementBaseObject constructor is used. Scope, Path, CommitObject, Delete, Reset and
    ''' SetPowerState all act through it.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    Private AutoCommitProp As Boolean = True
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor, which also points curObj at it.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' The object every property getter and ManagementClassName read from. It is the same reference
    ''' as PrivateLateBoundObject or embeddedObj, depending on which constructor ran. Until a
    ''' constructor assigns it, it is Nothing, so class checks made during construction compare
    ''' against the static class name.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor. It makes Scope and Path return Nothing
    ''' and ignore assignments, makes CommitObject do nothing, and makes Reset and SetPowerState
    ''' return 0 without calling WMI.
    ''' </summary>
    Private isEmbedded As Boolean = False
    
    ' The Namespace property returns the namespace of the WMI class.
    ' Value:	<b>"root\CimV2"</b><br>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String 
        Get
            ' Fixed text that does not depend on where the wrapped object actually came from; it
            ' equals CreatedWmiNamespace.
            Return "root\CimV2"
        End Get
    End Property
    
    ' The ManagementClassName property returns the name the of WMI class that
    '		represents FloppyDrive the class
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String 
        Get
            ' Starts from the static class name, so a result exists even while curObj is still
            ' Nothing, as during the constructor's class checks.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing)  Then
                ' __CLASS is read only when the object has a class path; otherwise the static name
                ' is returned unchanged.
                If (Not (curObj.ClassPath) Is Nothing)  Then
                    ' __CLASS is the object's actual class. For an instance of a derived class,
                    ' this returns the derived name rather than Win32_FloppyDrive.
                    ' CheckIfProperClass compares against whatever this property returns.
                    strRet = CType(curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        ' A missing or empty __CLASS falls back to Win32_FloppyDrive, so the
                        ' property never returns an empty name.
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    ' Property returns the namespace or the Path to the WMI object that is instantiated as this class
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' Built once in the constructor around the same object as curObj, so it reports the
            ' system properties of the wrapped instance.
            Return PrivateSystemProperties
        End Get
    End Property
    
    ' The property that represents the embedded WMI object
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Hands out curObj itself. Callers can read properties this class does not wrap, and
            ' any change they make is seen by every getter here.
            Return curObj
        End Get
    End Property
    
    ' The property that provides access to the WMI's scope.
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' For an embedded object there is no bound object, so Nothing is returned rather than
            ' dereferencing the empty PrivateLateBoundObject field.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            End If
            Return Nothing
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' Assigning a scope to an embedded instance is silently ignored.
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    ' The property that defines if an embedded object gets persisted automatically when put.
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            ' Returns the last value assigned, initially True.
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    ' Property for the class path.  We have to set the new class path but also control which objects
    '		are allowed.  In this case we want to allow only FloppyDrive.
    <Browsable(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (Me.isEmbedded = false) Then
                ' Same rule as Scope: embedded instances report no path.
                Return Me.PrivateLateBoundObject.Path
            End If
            Return Nothing
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' Validation runs before assignment, so a path of the wrong class never reaches
                ' the bound object. No scope or options are passed. If the path's class name
                ' differs from the current class name, the check builds an object from that path
                ' and inspects its class and ancestors.
                If (Not (Me.CheckIfProperClass(Nothing, value, Nothing)) = true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                ' curObj is the same reference as the bound object, so later getters read through
                ' it under the new path.
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    ' Static scope property for class by which new instances are created.
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Shared Public Property StaticScope() As System.Management.ManagementScope 
        Get
            ' Shared by every FloppyDrive and every static helper. Nothing means the helpers build
            ' a fresh scope on root\CimV2.
            Return statMgmtScope
        End Get
        Set
            ' Affects later GetInstances and CreateInstance calls that pass no scope. Objects
            ' already created keep the scope they were built with.
            statMgmtScope = value
        End Set
    End Property
    
    ' Property for checking if the Availability property value is null
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsAvailabilityNull() As Boolean 
        Get
            ' The indexer yields Nothing for a WMI null. This check is therefore the only way to
            ' tell a null from the 0 that the Availability getter substitutes.
            If (Not (curObj("Availability")) Is Nothing)  Then
                Return false
            End If
            Return true
        End Get
    End Property
    
    ' Property for the Availability value and its TypeConverter
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     Browsable(true),  _
     Description("The availability and status of the device.  For example, the Availabilit"& _ 
        "y property indicates that the device is running and has full power (value=3), or "& _ 
        "is in a warning (4), test (5), degraded (10) or power save state (values 13-15 an"& _ 
        "d 17). Regarding the power saving states, these are defined as follows: Value 13 "& _ 
        "(""Power Save - Unknown"") indicates that the device is known to be in a power sa"& _ 
        "ve mode, but its exact status in this mode is unknown; 14 (""Power Save - Low Pow"& _ 
        "er Mode"") indicates that the device is in a power save state but still functioni"& _ 
        "ng, and may exhibit degraded performance; 15 (""Power Save - Standby"") describes "& _ 
        "that the device is not functioning but could be brought to full power 'quickly'; "& _ 
        "and value 17 (""Power Save - Warning"") indicates that the device is in a warning "& _ 
        "state, though also in a power save mode."),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Availability() As AvailabilityValues 
        Get
            ' Convert.ToInt32 accepts whichever integer type WMI boxes, so a raw 3 becomes
            ' Running_Full_Power. A number outside the enum is still cast and kept as a plain
            ' number.
            If (Me.IsAvailabilityNull = false) Then
                Return CType(System.Convert.ToInt32(curObj("Availability")),AvailabilityValues)
            Else
                ' A null reads as 0, which is INVALID_ENUM_VALUE rather than a real device state.
                Return CType(System.Convert.ToInt32(0),AvailabilityValues)
            End If
        End Get
    End Property
    
    ' Property array for the Capabilities value
    <Description("Capabilities of the media access device.  For example, the device may suppor"& _ 
        "t ""Random Access"", removable media and ""Automatic Cleaning"".  In this case, the"& _ 
        " values 3, 7 and 9 would be written to the array. "&ChrW(10)&"Severa"& _ 
        "l of the enumerated values require some explanation: 1) Value 11, Supports Dual "& _ 
        "Sided Media, distinguishes a Device that can access both sides of dual sided Medi"& _ 
        "a, from a Device that reads only a single side and requires the Media to be flipp"& _ 
        "ed; and, 2) Value 12, Predismount Eject Not Required, indicates that Media does n"& _ 
        "ot have to be explicitly ejected from the Device before being accessed by a Picker"& _ 
        "Element."),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Capabilities() As CapabilitiesValues()
        Get
            ' A null WMI array returns Nothing. An empty array yields a zero-length result,
            ' because the upper bound Length - 1 is then -1.
            Dim arrCapabilities As Array = CType(curObj("Capabilities"),Array)
            If (arrCapabilities Is Nothing) Then
                Return Nothing
            End If
            Dim arrEnumCapabilities(arrCapabilities.Length - 1) As CapabilitiesValues
            Dim arrCounter As Integer
            For arrCounter = 0 To arrCapabilities.Length - 1
                ' Each element goes through Convert.ToInt32, so any boxed integer width works. An
                ' array holding 3, 7 and 9 yields Random_Access, Supports_Removeable_Media and
                ' Automatic_Cleaning.
                arrEnumCapabilities(arrCounter) = CType(System.Convert.ToInt32(arrCapabilities.GetValue(arrCounter)),CapabilitiesValues)
            Next 
            Return arrEnumCapabilities
        End Get
    End Property
    
    ' Property for the CapabilityDescriptions value
    <Browsable(true),  _
     Description("An array of free-form strings providing more detailed explanations for any "& _ 
        "of the access device features indicated in the Capabilities array. Note, each entr"& _ 
        "y of this array is related to the entry in the Capabilities array that is located"& _ 
        " at the same index."),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property CapabilityDescriptions() As String()
        Get
            ' Cast directly, with no per-element conversion. A null array returns Nothing. Entries
            ' pair by index with the Capabilities array.
            Return CType(curObj("CapabilityDescriptions"),String())
        End Get
    End Property
    
    ' Property for the Caption value
    <Browsable(true),  _
     Description("The Caption property is a short textual description (one-line string) of th"& _ 
        "e object."),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Caption() As String
        Get
            ' String properties need no separate null check, because CType of Nothing to String
            ' yields Nothing.
            Return CType(curObj("Caption"),String)
        End Get
    End Property
    
    ' Property for the CompressionMethod value
    <Browsable(true),  _
     Description("A free form string indicating the algorithm or tool used by the device to s"& _ 
        "upport compression. If it is not possible or not desired to describe the compress"& _ 
        "ion scheme (perhaps because it is not known), recommend using the following words"& _ 
        ": ""Unknown"" to represent that it is not known whether the device supports compre"& _ 
        "ssion capabilities or not, ""Compressed"" to represent that the device supports co"& _ 
        "mpression capabilities but either its compression scheme is not known or not disc"& _ 
        "losed, and ""Not Compressed"" to represent that the devices does not support compr"& _ 
        "ession capabilities."),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property CompressionMethod() As String
        Get
            Return CType(curObj("CompressionMethod"),String)
        End Get
    End Property
    
    ' Property for checking if the ConfigManagerErrorCode property value is null
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean 
        Get
            ' Same null test as IsAvailabilityNull. ConfigManagerErrorCode substitutes 0 when this
            ' is True.
            If (Not (curObj("ConfigManagerErrorCode")) Is Nothing)  Then
                Return false
            End If
            Return true
        End Get
    End Property
    
    ' Property for the ConfigManagerErrorCode value and its TypeConverter
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Indicates the Win32 Configuration Manager error code.  The following value"& _ 
        "s may be returned: "&ChrW(10)&"0"&ChrW(9)&"This d"& _ 
        "evice is working properly. "&ChrW(10)&"1"&ChrW(9)& _ 
        "This device is not configured correctly. "&ChrW(10)&"2"&ChrW(9)& _ 
        "Windows cannot load the driver for this device. "&ChrW(10)&"3"&ChrW(9)& _ 
        "The driver for this device might be corrupted, or your system may be running low "& _ 
        "on memory or other resources. "&ChrW(10)&"4"&ChrW(9)& _ 
        "This device is not working properly. One of its drivers or your registry might be"& _ 
        " corrupted. "&ChrW(10)&"5"&ChrW(9)&"The driver for this "& _ 
        "device needs a resource that Windows cannot manage. "&ChrW(10)&"6"&ChrW(9)& _ 
        "The boot configuration for this device conflicts with other devices. "&ChrW(10)&"7"& _ 
        ChrW(9)&"Cannot filter. "&ChrW(10)&"8"&ChrW(9)&"The driver loader for the "& _ 
        "device is missing. "&ChrW(10)&"9"&ChrW(9)&"This device is not working prope"& _ 
        "rly because the controlling firmware is reporting the resources for the device in"& _ 
        "correctly. "&ChrW(10)&"10"&ChrW(9)&"This device cannot start. "&ChrW(10)&"11"&ChrW(9)& _ 
        "This device failed. "&ChrW(10)&"12"&ChrW(9)&"This device cannot find e"& _ 
        "nough free resources that it can use. "&ChrW(10)&"13"&ChrW(9)& _ 
        "Windows cannot verify this device's resources. "&ChrW(10)&"14"&ChrW(9)& _ 
        "This device cannot work properly until you restart your computer. "&ChrW(10)& _ 
        "15"&ChrW(9)&"This device is not working properly because there is probably a "& _ 
        "re-enumeration problem. "&ChrW(10)&"16"&ChrW(9)&"Windows cannot identify all the "& _ 
        "resources this device uses. "&ChrW(10)&"17"&ChrW(9)&"This device is as"& _ 
        "king for an unknown resource type. "&ChrW(10)&"18"&ChrW(9)&"Reinstall the "& _ 
        "drivers for this device. "&ChrW(10)&"19"&ChrW(9)&"Your registry might be "& _ 
        "corrupted. "&ChrW(10)&"20"&ChrW(9)&"Failure using the VxD loader. "&ChrW(10)&"21"&ChrW(9)& _ 
        "System failure: Try changing the driver for this device. If that does not work, s"& _ 
        "ee your hardware documentation. Windows is removing this device. "&ChrW(10)&"2"& _ 
        "2"&ChrW(9)&"This device is disabled. "&ChrW(10)&"23"&ChrW(9)&"System failure: "& _ 
        "Try changing the driver for this device. If that doesn't work, see your hardware"& _ 
        " documentation. "&ChrW(10)&"24"&ChrW(9)&"This device is not present, is not w"& _ 
        "orking properly, or does not have all its drivers installed. "&ChrW(10)&"25"&ChrW(9)& _ 
        "Windows is still setting up this device. "&ChrW(10)&"26"&ChrW(9)&"Windows is s"& _ 
        "till setting up this device. "&ChrW(10)&"27"&ChrW(9)&"This device does not have"& _ 
        " valid log configuration. "&ChrW(10)&"28"&ChrW(9)&"The drivers for this device are"& _ 
        " not installed. "&ChrW(10)&"29"&ChrW(9)&"This device is disabled because the fi"& _ 
        "rmware of the device did not give it the required resources. "&ChrW(10)&"30"&ChrW(9)& _ 
        "This device is using an Interrupt Request (IRQ) resource that another device is u"& _ 
        "sing. "&ChrW(10)&"31"&ChrW(9)&"This device is not working prope"& _ 
        "rly because Windows cannot load the drivers required for this device.")>  _
    Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
        Get
            If (Me.IsConfigManagerErrorCodeNull = false) Then
                ' ToInt64 matches the Long base type of ConfigManagerErrorCodeValues, so any boxed
                ' integer width converts.
                Return CType(System.Convert.ToInt64(curObj("ConfigManagerErrorCode")),ConfigManagerErrorCodeValues)
            Else
                ' A null reads as 0, which is This_device_is_working_properly_. Callers that must
                ' tell a missing code from a healthy device should check
                ' IsConfigManagerErrorCodeNull first.
                Return CType(System.Convert.ToInt64(0),ConfigManagerErrorCodeValues)
            End If
        End Get
    End Property
    
    ' Property for checking if the ConfigManagerUserConfig property value is null
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean 
        Get
            ' Distinguishes an unknown setting from a genuine False, which the getter below cannot
            ' do.
            If (Not (curObj("ConfigManagerUserConfig")) Is Nothing)  Then
                Return false
            End If
            Return true
        End Get
    End Property
    
    ' Property for the ConfigManagerUserConfig value and its TypeConverter
    <Description("Indicates whether the device is using a user-defined configuration."),  _
     Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ConfigManagerUserConfig() As Boolean 
        Get
            If (Me.IsConfigManagerUserConfigNull = false) Then
                ' With Option Strict Off, CType converts the boxed value to Boolean at run time.
                Return CType(curObj("ConfigManagerUserConfig"),Boolean)
            Else
                ' Convert.ToBoolean(0) is False, the substitute for a null value.
                Return System.Convert.ToBoolean(0)
            End If
        End Get
    End Property
    
    ' Property for the CreationClassName value
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("CreationClassName indicates the name of the class or the subclass used in t"& _ 
        "he creation of an instance. When used with the other key properties of this class"& _ 
        ", this property allows all instances of this class and its subclasses to be unique"& _ 
        "ly identified.")>  _
    Public ReadOnly Property CreationClassName() As String
        Get
            Return CType(curObj("CreationClassName"),String)
        End Get
    End Property
    
    ' Property for checking if the DefaultBlockSize property value is null
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsDefaultBlockSizeNull() As Boolean 
        Get
            ' DefaultBlockSize returns 0 when this is True, so check here before treating 0 as a
            ' size.
            If (Not (curObj("DefaultBlockSize")) Is Nothing)  Then
                Return false
            End If
            Return true
        End Get
    End Property
    
    ' Property for the DefaultBlockSize value and its TypeConverter
    <Description("Default block size, in bytes, for this device."),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property DefaultBlockSize() As ULong
        Get
            If (Me.IsDefaultBlockSizeNull = false) Then
                ' DirectCast requires the boxed value to be exactly a ULong. Unlike Convert, it
                ' does not widen other integer types.
                Return DirectCast(curObj("DefaultBlockSize"),ULong)
            Else
                ' A null reads as 0.
                Return System.Convert.ToUInt64(0)
            End If
        End Get
    End Property
    
    ' Property for the Description value
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Description property provides a textual description of the object. ")>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"),String)
        End Get
    End Property
    
    ' Property for the DeviceID value
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The DeviceID property contains a string uniquely identifying the floppy dis"& _ 
        "k drive from other devices on the system.")>  _
    Public ReadOnly Property DeviceID() As String
        Get
            ' DeviceID is the key that ConstructPath places into the object path, so the string
            ' constructors expect this same value.
            Return CType(curObj("DeviceID"),String)
        End Get
    End Property
    
    ' Property for checking if the ErrorCleared property value is null
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsErrorClearedNull() As Boolean 
        Get
            ' ErrorCleared reads False when this is True, the same as a real False.
            If (Not (curObj("ErrorCleared")) Is Nothing)  Then
                Return false
            End If
            Return true
        End Get
    End Property
    
    ' Property for the ErrorCleared value and its TypeConverter
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("ErrorCleared is a boolean property indicating that the error reported in La"& _ 
        "stErrorCode property is now cleared."),  _
     TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property ErrorCleared() As Boolean 
        Get
            If (Me.IsErrorClearedNull = false) Then
                ' A boxed Boolean converts directly; a null reads as False.
                Return CType(curObj("ErrorCleared"),Boolean)
            Else
                Return System.Convert.ToBoolean(0)
            End If
        End Get
    End Property
    
    ' Property for the ErrorDescription value
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("ErrorDescription is a free-form string supplying more information about the"& _ 
        " error recorded in LastErrorCode property, and information on any corrective acti"& _ 
        "ons that may be taken.")>  _
    Public ReadOnly Property ErrorDescription() As String
        Get
            Return CType(curObj("ErrorDescription"),String)
        End Get
    End Property
    
    ' Property for the ErrorMethodology value
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("ErrorMethodology is a free-form string describing the type(s) of error dete"& _ 
        "ction and correction supported by this device.")>  _
    Public ReadOnly Property ErrorMethodology() As String
        Get
            Return CType(curObj("ErrorMethodology"),String)
        End Get
    End Property
    
    ' Property for checking if the InstallDate property value is null
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsInstallDateNull() As Boolean 
        Get
            ' InstallDate returns DateTime.MinValue when this is True.
            If (Not (curObj("InstallDate")) Is Nothing)  Then
                Return false
            End If
            Return true
        End Get
    End Property
    
    ' Property for the InstallDate value and its TypeConverter
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The InstallDate property is datetime value indicating when the object was i"& _ 
        "nstalled. A lack of a value does not indicate that the object is not installed."),  _
     TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property InstallDate() As System.DateTime
        Get
            If (Me.IsInstallDateNull = false) Then
                ' WMI returns datetimes as 25-character CIM strings. ToDateTime parses one into
                ' local time and throws ArgumentOutOfRangeException on malformed text.
                Return ToDateTime(CType(curObj("InstallDate"),String))
            Else
                ' A null value yields DateTime.MinValue rather than an exception.
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    ' Property for checking if the LastErrorCode property value is null
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsLastErrorCodeNull() As Boolean 
        Get
            ' LastErrorCode substitutes 0 when this is True.
            If (Not (curObj("LastErrorCode")) Is Nothing)  Then
                Return false
            End If
            Return true
        End Get
    End Property
    
    ' Property for the LastErrorCode value and its TypeConverter
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("LastErrorCode captures the last error code reported by the logical device."),  _
     TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property LastErrorCode() As UInteger
        Get
            If (Me.IsLastErrorCodeNull = false) Then
                ' DirectCast requires the boxed value to be a UInteger exactly. A null reads as 0.
                Return DirectCast(curObj("LastErrorCode"),UInteger)
            Else
                Return System.Convert.ToUInt32(0)
            End If
        End Get
    End Property
    
    ' Property for the Manufacturer value
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Manufacturer property indicates the name of the floppy disk drive manu"& _ 
        "facturer."&ChrW(10)&"Example: Acme")>  _
    Public ReadOnly Property Manufacturer() As String
        Get
            Return CType(curObj("Manufacturer"),String)
        End Get
    End Property
    
    ' Property for checking if the MaxBlockSize property value is null
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsMaxBlockSizeNull() As Boolean 
        Get
            ' Each block and media size getter substitutes 0 for a null, so these checks are what
            ' separate "no data" from zero.
            If (Not (curObj("MaxBlockSize")) Is Nothing)  Then
                Return false
            End If
            Return true
        End Get
    End Property
    
    ' Property for the MaxBlockSize value and its TypeConverter
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("Maximum block size, in bytes, for media accessed by this device."),  _
     TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property MaxBlockSize() As ULong
        Get
            If (Me.IsMaxBlockSizeNull = false) Then
                ' Same DirectCast rule as DefaultBlockSize: the boxed value must already be a
                ' ULong.
                Return DirectCast(curObj("MaxBlockSize"),ULong)
            Else
                Return System.Convert.ToUInt64(0)
            End If
        End Get
    End Property
    
    ' Property for checking if the MaxMediaSize property value is null
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsMaxMediaSizeNull() As Boolean 
        Get
            If (Not (curObj("MaxMediaSize")) Is Nothing)  Then
                Return false
            End If
            Return true
        End Get
    End Property
    
    ' Property for the MaxMediaSize value and its TypeConverter
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("Maximum size, in Kbytes, of media supported by this device. KBytes is interp"& _ 
        "reted as the number of bytes multiplied by 1000 (NOT the number of bytes multipli"& _ 
        "ed by 1024)."),  _
     TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property MaxMediaSize() As ULong
        Get
            If (Me.IsMaxMediaSizeNull = false) Then
                ' The unit is thousands of bytes, so a value of 1440 means 1,440,000 bytes. A null
                ' reads as 0.
                Return DirectCast(curObj("MaxMediaSize"),ULong)
            Else
                Return System.Convert.ToUInt64(0)
            End If
        End Get
    End Property
    
    ' Property for checking if the MinBlockSize property value is null
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsMinBlockSizeNull() As Boolean 
        Get
            If (Not (curObj("MinBlockSize")) Is Nothing)  Then
                Return false
            End If
            Return true
        End Get
    End Property
    
    ' Property for the MinBlockSize value and its TypeConverter
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("Minimum block size, in bytes, for media accessed by this device."),  _
     TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property MinBlockSize() As ULong
        Get
            If (Me.IsMinBlockSizeNull = false) Then
                ' A null reads as 0, which cannot be told apart from a real zero without
                ' IsMinBlockSizeNull.
                Return DirectCast(curObj("MinBlockSize"),ULong)
            Else
                Return System.Convert.ToUInt64(0)
            End If
        End Get
    End Property
    
    ' Property for the Name value
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Name property defines the label by which the object is known. When subcl"& _ 
        "assed, the Name property can be overridden to be a Key property.")>  _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"),String)
        End Get
    End Property
    
    ' Property for checking if the NeedsCleaning property value is null
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNeedsCleaningNull() As Boolean 
        Get
            ' NeedsCleaning reads False when this is True.
            If (Not (curObj("NeedsCleaning")) Is Nothing)  Then
                Return false
            End If
            Return true
        End Get
    End Property
    
    ' Property for the NeedsCleaning value and its TypeConverter
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("Boolean indicating that the media access device needs cleaning. Whether man"& _ 
        "ual or automatic cleaning is possible is indicated in the Capabilities array prop"& _ 
        "erty. "),  _
     TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property NeedsCleaning() As Boolean 
        Get
            If (Me.IsNeedsCleaningNull = false) Then
                ' Converted with CType under Option Strict Off; a null reads as False.
                Return CType(curObj("NeedsCleaning"),Boolean)
            Else
                Return System.Convert.ToBoolean(0)
            End If
        End Get
    End Property
    
    ' Property for checking if the NumberOfMediaSupported property value is null
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNumberOfMediaSupportedNull() As Boolean 
        Get
            ' NumberOfMediaSupported substitutes 0 when this is True.
            If (Not (curObj("NumberOfMediaSupported")) Is Nothing)  Then
                Return false
            End If
            Return true
        End Get
    End Property
    
    ' Property for the NumberOfMediaSupported value and its TypeConverter
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("When the media access device supports multiple individual media, this prope"& _ 
        "rty defines the maximum number which can be supported or inserted."),  _
     TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property NumberOfMediaSupported() As UInteger
        Get
            If (Me.IsNumberOfMediaSupportedNull = false) Then
                ' The boxed value must be a UInteger for DirectCast to succeed. A null reads as 0.
                Return DirectCast(curObj("NumberOfMediaSupported"),UInteger)
            Else
                Return System.Convert.ToUInt32(0)
            End If
        End Get
    End Property
    
    ' Property for the PNPDeviceID value
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("Indicates the Win32 Plug and Play device ID of the logical device.  Example"& _ 
        ": *PNP030b")>  _
    Public ReadOnly Property PNPDeviceID() As String
        Get
            Return CType(curObj("PNPDeviceID"),String)
        End Get
    End Property
    
    ' Property array for the PowerManagementCapabilities value
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("Indicates the specific power-related capabilities of the logical device. Th"& _ 
        "e array values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-explan"& _ 
        "atory. The value, 3=""Enabled"" indicates that the power management features are c"& _ 
        "urrently enabled but the exact feature set is unknown or the information is unava"& _ 
        "ilable. ""Power Saving Modes Entered Automatically"" (4) describes that a device ca"& _ 
        "n change its power state based on usage or other criteria. ""Power State Settable"""& _ 
        " (5) indicates that the SetPowerState method is supported. ""Power Cycling Support"& _ 
        "ed"" (6) indicates that the SetPowerState method can be invoked with the PowerStat"& _ 
        "e input variable set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indica"& _ 
        "tes that the SetPowerState method can be invoked with the PowerState input variab"& _ 
        "le set to 5 (""Power Cycle"") and the Time parameter set to a specific date and tim"& _ 
        "e, or interval, for power-on.")>  _
    Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
        Get
            ' Same conversion as Capabilities: Nothing for a null array, otherwise one enum value
            ' per element. Raw 4 and 5 become Power_Saving_Modes_Entered_Automatically and
            ' Power_State_Settable.
            Dim arrPowerManagementCapabilities As Array = CType(curObj("PowerManagementCapabilities"),Array)
            If (arrPowerManagementCapabilities Is Nothing) Then
                Return Nothing
            End If
            Dim arrEnumPowerManagementCapabilities(arrPowerManagementCapabilities.Length - 1) As PowerManagementCapabilitiesValues
            Dim arrCounter As Integer
            For arrCounter = 0 To arrPowerManagementCapabilities.Length - 1
                arrEnumPowerManagementCapabilities(arrCounter) = CType(System.Convert.ToInt32(arrPowerManagementCapabilities.GetValue(arrCounter)),PowerManagementCapabilitiesValues)
            Next 
            Return arrEnumPowerManagementCapabilities
        End Get
    End Property
    
    ' Property for checking if the PowerManagementSupported property value is null
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean 
        Get
            ' PowerManagementSupported reads False when this is True.
            If (Not (curObj("PowerManagementSupported")) Is Nothing)  Then
                Return false
            End If
            Return true
        End Get
    End Property
    
    ' Property for the PowerManagementSupported value and its TypeConverter
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("Boolean indicating that the Device can be power managed - ie, put into a po"& _ 
        "wer save state. This boolean does not indicate that power management features are"& _ 
        " currently enabled, or if enabled, what features are supported. Refer to the Powe"& _ 
        "rManagementCapabilities array for this information. If this boolean is false, the"& _ 
        " integer value 1, for the string, ""Not Supported"", should be the only entry in t"& _ 
        "he PowerManagementCapabilities array."),  _
     TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property PowerManagementSupported() As Boolean 
        Get
            If (Me.IsPowerManagementSupportedNull = false) Then
                ' A null reads as False, the same as "not supported".
                Return CType(curObj("PowerManagementSupported"),Boolean)
            Else
                Return System.Convert.ToBoolean(0)
            End If
        End Get
    End Property
    
    ' Property for the Status value
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Status property is a string indicating the current status of the object"& _ 
        ". Various operational and non-operational statuses can be defined. Operational st"& _ 
        "atuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an ele"& _ 
        "ment may be functioning properly but predicting a failure in the near future. An "& _ 
        "example is a SMART-enabled hard drive. Non-operational statuses can also be specif"& _ 
        "ied. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Serv"& _ 
        "ice"", could apply during mirror-resilvering of a disk, reload of a user permission"& _ 
        "s list, or other administrative work. Not all such work is on-line, yet the manag"& _ 
        "ed element is neither ""OK"" nor in one of the other states.")>  _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"),String)
        End Get
    End Property
    
    ' Property for checking if the StatusInfo property value is null
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsStatusInfoNull() As Boolean 
        Get
            ' StatusInfo substitutes 0, INVALID_ENUM_VALUE, when this is True.
            If (Not (curObj("StatusInfo")) Is Nothing)  Then
                Return false
            End If
            Return true
        End Get
    End Property
    
    ' Property for the StatusInfo value and its TypeConverter
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("StatusInfo is a string indicating whether the logical device is in an enabl"& _ 
        "ed (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If t"& _ 
        "his property does not apply to the logical device, the value, 5 (""Not Applicable"""& _ 
        "), should be used."),  _
     TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property StatusInfo() As StatusInfoValues
        Get
            If (Me.IsStatusInfoNull = false) Then
                ' Converted through Int32, so a raw 4 reads as Disabled.
                Return CType(System.Convert.ToInt32(curObj("StatusInfo")),StatusInfoValues)
            Else
                Return CType(System.Convert.ToInt32(0),StatusInfoValues)
            End If
        End Get
    End Property
    
    ' Property for the SystemCreationClassName value
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The scoping System's CreationClassName.")>  _
    Public ReadOnly Property SystemCreationClassName() As String
        Get
            Return CType(curObj("SystemCreationClassName"),String)
        End Get
    End Property
    
    ' Property for the SystemName value
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The scoping System's Name.")>  _
    Public ReadOnly Property SystemName() As String
        Get
            Return CType(curObj("SystemName"),String)
        End Get
    End Property
    
    ' Private static variable for the WMI Namespace name
    Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ' Private static variable for the WMI Class name
    Shared CreatedClassName As String = "Win32_FloppyDrive"
    
    ' Private static variable for the WMI Scope name
    Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    ' Different overloads of the constructor
    Public Sub New()
        ' Passes Nothing for all three arguments. The class check is skipped, and the bound object
        ' is created without a path.
        Me.New(Nothing, Nothing, Nothing)
    End Sub
    
    ' Different overloads of the constructor
    Public Sub New(ByVal keyDeviceID As String)
        ' ConstructPath turns the DeviceID into a full path; a Nothing key fails there when
        ' Replace is called on it. The path carries the class name Win32_FloppyDrive, so the class
        ' check passes on its fast path.
        Me.New(Nothing, New System.Management.ManagementPath(ConstructPath(keyDeviceID)), Nothing)
    End Sub
    
    ' Different overloads of the constructor
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyDeviceID As String)
        ' Same path as the key-only constructor, but the bound object uses the given scope.
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyDeviceID)), Nothing)
    End Sub
    
    ' Different overloads of the constructor
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' Uses the default scope; a non-Nothing path must pass the class check.
        Me.New(Nothing, path, getOptions)
    End Sub
    
    ' Different overloads of the constructor
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        ' Path plus explicit scope, with default get options.
        Me.New(mgmtScope, path, Nothing)
    End Sub
    
    ' Different overloads of the constructor
    Public Sub New(ByVal path As System.Management.ManagementPath)
        ' Path alone: default scope and options, with the class check applied.
        Me.New(Nothing, path, Nothing)
    End Sub
    
    ' Different overloads of the constructor
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        ' Check for proper class name when constructing from other objects, otherwise skip
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            ' The exception is thrown before any field is set, so no half-built wrapper is left
            ' behind.
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' The bound object is created from the same scope, path and options that passed the check.
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        ' SystemProperties and curObj both refer to this one bound object, so all getters describe
        ' the same instance.
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    ' Different overloads of the constructor
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        ' Accepts the object if its __CLASS or any __DERIVATION entry matches, case-insensitively,
        ' so subclasses of Win32_FloppyDrive are accepted too.
        If (CheckIfProperClass(theObject) = true) Then
            ' The caller's object is kept by reference, so changes made through either reference
            ' are visible to both.
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ' Different overloads of the constructor
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New()
        If (CheckIfProperClass(theObject) = true) Then
            ' Embedded mode: getters read this object, but PrivateLateBoundObject stays Nothing.
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            ' From here on, Scope and Path return Nothing, CommitObject does nothing, and the
            ' method wrappers return 0.
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ' Private Helper function compares the objects class to the classname of this object
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' Fast path: a path whose ClassName already matches needs no object to be built. The
        ' comparison ignores case under invariant culture, so win32_floppydrive also matches.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Otherwise, including when the path names no class, a new ManagementObject is built
            ' from the same arguments and judged by its __CLASS and __DERIVATION.
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ' Private Helper function compares the objects class to the classname of this object
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        Dim parentClasses As Array
        Dim i As Integer
        ' __CLASS is compared first; a direct match returns True without reading the derivation
        ' list.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION holds the object's ancestor class names. Any case-insensitive match
            ' with the target name means the object is a subclass, and it is accepted.
            parentClasses = CType(theObj("__DERIVATION"),Array)
            If (Not (parentClasses) Is Nothing)  Then
                For i = 0 To parentClasses.Length - 1
                    If (String.Compare(CType(parentClasses.GetValue(i),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next 
                ' A derivation list with no match rejects the object. A missing list ends in False
                ' at the final return.
                Return false
            End If
        End If
        Return false
    End Function
    
    ' Used by designer serialization Conditionals/filters.
    Private Function ShouldSerializeAvailability() As Boolean 
        ' Property grids and designer serialization call this through the property descriptor. A
        ' null Availability is reported as not serializable, which WMIValueTypeConverter turns
        ' into blank text.
        If (Me.IsAvailabilityNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Used by designer serialization Conditionals/filters.
    Private Function ShouldSerializeConfigManagerErrorCode() As Boolean 
        ' Same pattern: True only when WMI holds a non-null ConfigManagerErrorCode.
        If (Me.IsConfigManagerErrorCodeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Used by designer serialization Conditionals/filters.
    Private Function ShouldSerializeConfigManagerUserConfig() As Boolean 
        ' True only when ConfigManagerUserConfig has a real value.
        If (Me.IsConfigManagerUserConfigNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Used by designer serialization Conditionals/filters.
    Private Function ShouldSerializeDefaultBlockSize() As Boolean 
        ' True only when DefaultBlockSize is non-null.
        If (Me.IsDefaultBlockSizeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Used by designer serialization Conditionals/filters.
    Private Function ShouldSerializeErrorCleared() As Boolean 
        ' True only when ErrorCleared is non-null.
        If (Me.IsErrorClearedNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Converts a CIM_DATETIME string to a DateTime object
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As Date

        ' Every date part starts from DateTime.MinValue. A field written as asterisks therefore
        ' keeps year 1, month 1, day 1, or zero for the time parts.
        Dim initializer As Date = System.DateTime.MinValue
        Dim year As Integer = initializer.Year
        Dim month As Integer = initializer.Month
        Dim day As Integer = initializer.Day
        Dim hour As Integer = initializer.Hour
        Dim minute As Integer = initializer.Minute
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim dateResult As Date = System.DateTime.MinValue
        Dim tempString As String = String.Empty
        
        ' Null, empty and wrong-length input are all rejected with the same exception type.
        If (dmtf Is Nothing) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (dmtf.Length = 0) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        ' The layout is fixed at 25 characters: fourteen digits of date and time, a separator, six
        ' microsecond digits, a sign and three offset digits.
        If (dmtf.Length <> 25) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        
        Try
            ' Fields are read by fixed position: 0-3 year, 4-5 month, 6-7 day, 8-9 hour, 10-11
            ' minute and 12-13 second. Position 14, the separator, is never inspected.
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
            
            ' Characters 15-20 hold microseconds; six asterisks leave ticks at 0.
            tempString = dmtf.Substring(15, 6)
            If ("******" <> tempString) Then
                ' TicksPerMillisecond / 1000 is 10, so a field of 250000 adds 2,500,000 ticks, a
                ' quarter second. The / operator yields a Double, which Option Strict Off narrows
                ' back into the Long.
                ticks = (Int64.Parse(tempString) * (System.TimeSpan.TicksPerMillisecond / 1000))
            End If
            
            ' Int32.Parse accepts a leading sign, so a two-character field such as -1 parses. This
            ' check turns any negative part into ArgumentOutOfRangeException.
            If ((((((((year < 0)  _
                        OrElse (month < 0))  _
                        OrElse (day < 0))  _
                        OrElse (hour < 0))  _
                        OrElse (minute < 0))  _
                        OrElse (minute < 0))  _
                        OrElse (second < 0))  _
                        OrElse (ticks < 0)) Then
                Throw New System.ArgumentOutOfRangeException
            End If
        Catch e As Exception
            ' Any failure inside the block, including a FormatException from a non-digit field, is
            ' reported as ArgumentOutOfRangeException, so callers handle one exception type.
            Throw New System.ArgumentOutOfRangeException
        End Try
        
        ' Parts that parse but are out of range, such as month 13 or day 31 in a 30-day month,
        ' make the Date constructor itself throw ArgumentOutOfRangeException here, outside the
        ' try.
        dateResult = New Date(year, month, day, hour, minute, second, 0)
        
        ' Microseconds are added after construction, because the constructor takes only whole
        ' milliseconds.
        dateResult = dateResult.AddTicks(ticks)
        ' The local offset is taken for the parsed moment, so the local offset in effect on that
        ' date is used.
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dateResult)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' Converts the offset to whole minutes; for example, UTC+2 gives 120.
        Dim OffsetMins As Long = CType((tickOffset.Ticks / System.TimeSpan.TicksPerMinute),Long)
        tempString = dmtf.Substring(22, 3)
        ' Only the three digits are tested for asterisks. When they are present, the sign at
        ' position 21 is parsed with them, so +060 gives 60 and -300 gives -300.
        If (tempString <> "***") Then
            tempString = dmtf.Substring(21, 4)
            Try 
                UTCOffset = Int32.Parse(tempString)
            Catch e As Exception
                Throw New System.ArgumentOutOfRangeException
            End Try
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            ' Shifts from the string's offset to local time. For example, 10:30 written at +060
            ' and read on a machine at UTC+2 becomes 10:30 plus (120 - 60) minutes, which is
            ' 11:30. With *** as the offset, no shift is applied and the clock time is returned as
            ' written.
            dateResult = dateResult.AddMinutes(OffsetToBeAdjusted)
        End If
        Return dateResult
    End Function
    
    ' Converts a DateTime object to a CIM_DATETIME string
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim utcString As String = String.Empty
        ' The offset is that of the local zone at the given moment; it is appended as written, and
        ' the clock time itself is not converted.
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CType((tickOffset.Ticks / System.TimeSpan.TicksPerMinute),Long)
        Dim strOffset As String
        ' The CIM field holds only three digits. An offset beyond 999 minutes is therefore written
        ' as +000, after the value is converted to UTC so the pair still describes the same
        ' moment.
        If (Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                ' A non-negative offset is padded to three digits: UTC+1 gives 60, written +060,
                ' and UTC itself gives +000.
                utcString = String.Concat("+",(tickOffset.Ticks / System.TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c))
            Else
                strOffset = OffsetMins.ToString
                ' The leading minus is dropped before padding and added back afterwards, so -60
                ' becomes -060 rather than 0-60.
                utcString = String.Concat("-",strOffset.Substring(1, (strOffset.Length - 1)).PadLeft(3, "0"c))
            End If
        End If
        ' Date and time parts are zero-padded to fixed widths, producing the 25-character layout
        ' that ToDateTime expects.
        Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, "0"c)
        dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ".")
        ' Ticks past the whole second are scaled to microseconds, since ticks * 1000 / 10,000
        ' is ticks / 10. For example, 2,500,000 ticks gives 250000. With hour 10, minute 30
        ' and second 15 the time part reads "103015.250000". The integer division truncates
        ' any remainder below a microsecond.
        Dim microsec As Long = (([date].Ticks - New Date([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0).Ticks) _
                        * 1000 \ System.TimeSpan.TicksPerMillisecond)
        Dim tempString As String = microsec.ToString
        If (tempString.Length > 6) Then
            tempString = tempString.Substring(0, 6)
        End If
        ' Left padding restores leading zeros: 1,230 ticks past the second give 123, written as
        ' 000123.
        dmtfDateTime = (dmtfDateTime + tempString.PadLeft(6, "0"c))
        ' The sign and three offset digits close the string, matching positions 21-24 read by
        ' ToDateTime.
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function
    
    ' Used by designer serialization Conditionals/filters.
    Private Function ShouldSerializeInstallDate() As Boolean 
        ' True only when InstallDate is non-null. A null therefore shows blank rather than
        ' DateTime.MinValue.
        If (Me.IsInstallDateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Used by designer serialization Conditionals/filters.
    Private Function ShouldSerializeLastErrorCode() As Boolean 
        ' True only when LastErrorCode is non-null.
        If (Me.IsLastErrorCodeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Used by designer serialization Conditionals/filters.
    Private Function ShouldSerializeMaxBlockSize() As Boolean 
        ' True only when MaxBlockSize is non-null.
        If (Me.IsMaxBlockSizeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Used by designer serialization Conditionals/filters.
    Private Function ShouldSerializeMaxMediaSize() As Boolean 
        ' True only when MaxMediaSize is non-null.
        If (Me.IsMaxMediaSizeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Used by designer serialization Conditionals/filters.
    Private Function ShouldSerializeMinBlockSize() As Boolean 
        ' True only when MinBlockSize is non-null.
        If (Me.IsMinBlockSizeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Used by designer serialization Conditionals/filters.
    Private Function ShouldSerializeNeedsCleaning() As Boolean 
        ' True only when NeedsCleaning is non-null.
        If (Me.IsNeedsCleaningNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Used by designer serialization Conditionals/filters.
    Private Function ShouldSerializeNumberOfMediaSupported() As Boolean 
        ' True only when NumberOfMediaSupported is non-null.
        If (Me.IsNumberOfMediaSupportedNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Used by designer serialization Conditionals/filters.
    Private Function ShouldSerializePowerManagementSupported() As Boolean 
        ' True only when PowerManagementSupported is non-null.
        If (Me.IsPowerManagementSupportedNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Used by designer serialization Conditionals/filters.
    Private Function ShouldSerializeStatusInfo() As Boolean 
        ' True only when StatusInfo is non-null, so a null shows blank instead of
        ' INVALID_ENUM_VALUE.
        If (Me.IsStatusInfoNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Method to commit the changes from an embedded object, thereby persisting the object to WMI
    <Browsable(true)>  _
    Public Sub CommitObject()
        If (Me.isEmbedded = false) Then
            ' Put writes the bound object's current property values back to WMI. For an embedded
            ' object, nothing is written here.
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    ' Private method to perform the object path construction given the supplied key values
    Private Shared Function ConstructPath(ByVal keyDeviceID As String) As String
        ' Namespace and class are fixed, so the key can only select a Win32_FloppyDrive instance
        ' in root\CimV2.
        Dim strPath As String = "root\CimV2:Win32_FloppyDrive"
        ' The key is placed between double quotes, with backslashes and quotes escaped. For
        ' example, "K1" yields root\CimV2:Win32_FloppyDrive.DeviceID="K1".
        strPath = (strPath + ".DeviceID="+("""" + (keyDeviceID.Replace("\", "\\").Replace("""", "\""") + """")))
        ' A key containing a backslash, such as A\B, appears as A\\B inside the quotes.
        Return strPath
    End Function
    
    ' Enumerator implementation for enumerating instances of the class.
    Public Shared Function GetInstances() As FloppyDriveCollection
        ' The casts pick the (scope, EnumerationOptions) overload. An untyped Nothing would match
        ' several two-argument overloads.
        Return FloppyDrive.GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.EnumerationOptions))
    End Function
    
    ' Enumerator implementation for enumerating instances of the class.
    Public Shared Function GetInstances(ByVal condition As String) As FloppyDriveCollection
        ' Three arguments route to the query-based overload, with no scope and all properties.
        Return FloppyDrive.GetInstances(Nothing, condition, Nothing)
    End Function
    
    ' Enumerator implementation for enumerating instances of the class.
    Public Shared Function GetInstances(ByVal selectedProperties As String()) As FloppyDriveCollection
        ' A Nothing condition means no WHERE clause, so every instance is returned, carrying only
        ' the selected properties.
        Return FloppyDrive.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    ' Enumerator implementation for enumerating instances of the class.
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As FloppyDriveCollection
        Return FloppyDrive.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    ' Enumerator implementation for enumerating instances of the class.
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As FloppyDriveCollection
        ' The scope is resolved in order: the argument, then StaticScope, then a new scope on
        ' root\CimV2 of the local machine.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        pathObj.ClassName = "Win32_FloppyDrive"
        pathObj.NamespacePath = "root\CimV2"
        ' Enumerates through the class object rather than a query, so every instance comes back
        ' unfiltered.
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            ' Caller-supplied options are used as given. Only the default options set
            ' EnsureLocatable, so returned objects carry enough path information to be located
            ' again.
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        ' The collection wraps each ManagementObject in a FloppyDrive only as it is enumerated or
        ' copied.
        Return New FloppyDriveCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    ' Enumerator implementation for enumerating instances of the class.
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As FloppyDriveCollection
        Return FloppyDrive.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    ' Enumerator implementation for enumerating instances of the class.
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties As String()) As FloppyDriveCollection
        Return FloppyDrive.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ' Enumerator implementation for enumerating instances of the class.
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As FloppyDriveCollection
        ' Same scope resolution order as the class-based overload.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds a WQL select from the class name, with the condition as its WHERE
        ' text and the property list as its columns. Nothing for either leaves that part out.
        Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_FloppyDrive", condition, selectedProperties))
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        ' This overload takes no caller options; EnsureLocatable is always set before the search
        ' runs.
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New FloppyDriveCollection(ObjectSearcher.Get)
    End Function
    
    ' Helper method for creating a new instance of the object.
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As FloppyDrive
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' Same scope resolution as GetInstances, minus the argument step, with the namespace taken
        ' from CreatedWmiNamespace.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim classInstance As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' CreateInstance returns a ManagementObject, so the bound constructor is chosen and the
        ' class check sees __CLASS Win32_FloppyDrive. The new instance exists only in memory until
        ' CommitObject puts it.
        Return New FloppyDrive(classInstance.CreateInstance)
    End Function
    
    ' Method to delete the object from WMI
    <Browsable(true)>  _
    Public Sub Delete()
        ' Acts on the bound object only, which is set solely by the non-embedded constructors.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    ' Reset method implementation maps to WMI method call
    Public Function Reset() As UInteger
        If (Me.isEmbedded = false) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim outParams As System.Management.ManagementBaseObject
            ' Reset takes no inputs, so a Nothing parameter object is passed.
            outParams = Me.PrivateLateBoundObject.InvokeMethod("Reset", inParams, Nothing)
            ' ReturnValue from the output parameters is the method's status, converted to
            ' UInteger.
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            ' Embedded instances return 0 without calling WMI, so a 0 alone does not show that the
            ' method ran.
            Return System.Convert.ToUInt32(0)
        End If
    End Function
    
    ' Method to set the power status of the device
    Public Function SetPowerState(ByVal PowerState As UShort, ByVal Time As DateTime) As UInteger
        If (Me.isEmbedded = false) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' Parameters are fetched from the method's signature first, so the named inputs exist
            ' before they are assigned.
            inParams = Me.PrivateLateBoundObject.GetMethodParameters("SetPowerState")
            inParams("PowerState") = PowerState
            ' Time is sent as a CIM datetime string built by ToDmtfDateTime, with the local offset
            ' appended.
            inParams("Time") = ToDmtfDateTime(Time)
            Dim outParams As System.Management.ManagementBaseObject
            outParams = Me.PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)
            ' The status number is returned unchanged, after conversion to UInteger.
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function
    
    ' Definition of properties and value maps for the WMI Class
    Public Enum AvailabilityValues
        
        ''' <summary>
        ''' Member values equal the raw Availability numbers, because the getter casts the number
        ''' straight onto this enum.
        ''' </summary>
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
        ''' 0 is what the Availability getter returns for a null value, so this member stands for no
        ''' data rather than a device state.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum
    
    ' Definition of properties and value maps for the WMI Class
    Public Enum CapabilitiesValues
        
        ''' <summary>
        ''' Capabilities entries map onto these members by raw number, 0 to 12.
        ''' </summary>
        Unknown = 0
        
        Other = 1
        
        Sequential_Access = 2
        
        Random_Access = 3
        
        Supports_Writing = 4
        
        Encryption = 5
        
        Compression = 6
        
        Supports_Removeable_Media = 7
        
        Manual_Cleaning = 8
        
        Automatic_Cleaning = 9
        
        SMART_Notification = 10
        
        Supports_Dual_Sided_Media = 11
        
        Predismount_Eject_Not_Required = 12
    End Enum
    
    ' Definition of properties and value maps for the WMI Class
    Public Enum ConfigManagerErrorCodeValues As Long
        
        ''' <summary>
        ''' The base type is Long, matching the Int64 conversion in the getter. This 0 member is
        ''' also what a null error code reads as.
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
        
        Failure_using_the_VxD_loader_ = 20
        
        Your_registry_might_be_corrupted_ = 19
        
        System_failure_Try_changing_the_driver_for_this_device_If_that_does_not_work_see_your_hardware_documentation_Windows_is_removing_this_device_ = 21
        
        This_device_is_disabled_ = 22
        
        System_failure_Try_changing_the_driver_for_this_device_If_that_doesn_t_work_see_your_hardware_documentation_ = 23
        
        This_device_is_not_present_is_not_working_properly_or_does_not_have_all_its_drivers_installed_ = 24
        
        Windows_is_still_setting_up_this_device_ = 25
        
        ''' <summary>
        ''' The _0 suffix keeps this name distinct from value 25, whose description text is
        ''' identical.
        ''' </summary>
        Windows_is_still_setting_up_this_device_0 = 26
        
        This_device_does_not_have_valid_log_configuration_ = 27
        
        The_drivers_for_this_device_are_not_installed_ = 28
        
        This_device_is_disabled_because_the_firmware_of_the_device_did_not_give_it_the_required_resources_ = 29
        
        This_device_is_using_an_Interrupt_Request_IRQ_resource_that_another_device_is_using_ = 30
        
        This_device_is_not_working_properly_because_Windows_cannot_load_the_drivers_required_for_this_device_ = 31
    End Enum
    
    ' Definition of properties and value maps for the WMI Class
    Public Enum PowerManagementCapabilitiesValues
        
        ''' <summary>
        ''' PowerManagementCapabilities entries map onto these members by raw number, 0 to 7.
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
    
    ' Definition of properties and value maps for the WMI Class
    Public Enum StatusInfoValues
        
        Other = 1
        
        Unknown = 2
        
        Enabled = 3
        
        Disabled = 4
        
        Not_Applicable = 5
        
        ''' <summary>
        ''' Returned by StatusInfo when the WMI value is null.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum
    
    ''' <summary>
    ''' Wraps a ManagementObjectCollection without copying it. FloppyDrive wrappers are created only
    ''' as items are enumerated or copied.
    ''' </summary>
    Public Class FloppyDriveCollection
        Implements System.Collections.ICollection
        
        ''' <summary>
        ''' The result set from a class enumeration or a searcher, supplied by GetInstances.
        ''' </summary>
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            Me.ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                ' Count comes straight from the underlying WMI collection.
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
                ' Returns this wrapper itself rather than the inner collection's SyncRoot.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Copies raw ManagementObjects first, then overwrites each copied slot with a
            ' FloppyDrive wrapping it. The target array must therefore accept both types, for
            ' example an Object array.
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            For i = index To index + Me.ObjectCollection.Count - 1
                ' Each wrap runs the class check, so a non-matching object throws
                ' ArgumentException here. With index 2 and 3 items, slots 2, 3 and 4 are replaced.
                array.SetValue(New FloppyDrive(CType(array.GetValue(i),System.Management.ManagementObject)), i)
            Next 
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Returns an enumerator that wraps items on demand, over a fresh enumerator of the
            ' inner collection.
            Return New FloppyDriveEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        ''' <summary>
        ''' Adapts the WMI enumerator so that Current yields FloppyDrive objects instead of raw
        ''' ManagementObjects.
        ''' </summary>
        Public Class FloppyDriveEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new FloppyDrive is built on every read of Current, so two reads give
                    ' distinct wrappers around the same object. Each construction repeats the
                    ' class check.
                    Return New FloppyDrive(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Movement and reset are delegated to the WMI enumerator; only Current is
                ' translated.
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ' TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        ''' <summary>
        ''' Converter for the property's own type, to which every member here delegates.
        ''' </summary>
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            ' TypeDescriptor passes the property type when it creates a converter named by
            ' TypeConverterAttribute, so this wraps the standard converter for Boolean, ULong, an
            ' enum and so on.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, _
                                              ByVal culture As System.Globalization.CultureInfo, _
                                              ByVal value As Object) As Object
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
        
        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, _
                                            ByVal culture As System.Globalization.CultureInfo, _
                                            ByVal value As Object, _
                                            ByVal destinationType As System.Type) As Object
            
            ' For a null WMI value, ShouldSerializeValue is False through the matching
            ' ShouldSerialize function, so the grid shows an empty string instead of the
            ' substituted 0, False or MinValue.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            
            ' Non-null values, and calls without a context, get the base type's normal conversion.
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid open this object and list its system
    ''' properties.
    ''' </summary>
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' The same object that the owning FloppyDrive reads through curObj.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' __GENUS, __CLASS and the other double-underscore names are WMI system
                ' properties. Each getter reads one by name and casts it to the declared type.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                ' The same __CLASS value that ManagementClassName and CheckIfProperClass compare
                ' against.
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION is the ancestor class list that CheckIfProperClass scans when
                ' __CLASS does not match.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' The full object path as WMI reports it, read from the object rather than built
                ' from ConstructPath.
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
