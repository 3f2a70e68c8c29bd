' Wraps one WMI Win32_Battery instance in a designer-friendly Component that exposes its
' properties as typed read-only values. The object is either a live ManagementObject bound by
' path, or an embedded ManagementBaseObject. Every getter reads through curObj, and isEmbedded
' turns scope, path, commit and method calls into no-ops for embedded objects. The shared
' GetInstances and CreateInstance methods pick a scope, query or create instances, and hand them
' back wrapped through BatteryCollection, whose enumerator builds a Battery wrapper as each item
' is read. ToDateTime and ToDmtfDateTime convert between DMTF datetime strings and DateTime for
' InstallDate and SetPowerState. The nested ManagementSystemProperties, WMIValueTypeConverter and
' enums support the property grid and the numeric codes.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management

Public Class Battery
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' A second view over the same WMI object that exposes its double-underscore system properties.
    ''' It is built in every constructor from the object that curObj ends up pointing at, so the two
    ''' never refer to different objects.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties

    ''' <summary>
    ''' The bound live object. Only the path-based and ManagementObject constructors assign it, so
    ''' it stays Nothing for an embedded wrapper, and the isEmbedded checks keep Scope, Path,
    ''' CommitObject, Reset and SetPowerState away from it.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject

    ''' <summary>
    ''' Stored and returned by the AutoCommit property and read nowhere else in this class; in
    ''' particular, CommitObject writes back whether or not it is set.
    ''' </summary>
    Private AutoCommitProp As Boolean = true

    ''' <summary>
    ''' Holds the object passed to the ManagementBaseObject constructor; no other member assigns it.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject

    ''' <summary>
    ''' The object every WMI property getter indexes into, whichever constructor ran. It equals
    ''' PrivateLateBoundObject for bound wrappers and embeddedObj for embedded ones, and is Nothing
    ''' only while a constructor is still running.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject

    ''' <summary>
    ''' True only after the ManagementBaseObject constructor. Members that need a path or a
    ''' connection check it and do nothing, or return Nothing or 0, instead of touching
    ''' PrivateLateBoundObject.
    ''' </summary>
    Private isEmbedded As Boolean = false

    ''' <summary>
    ''' Namespace used when building a default scope and the class path in the shared factory
    ''' methods.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    ''' <summary>
    ''' WMI class name used for queries and class paths, and as the fallback value of
    ''' ManagementClassName, against which the class checks compare.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_Battery"

    ''' <summary>
    ''' Default scope shared by all wrappers in the process, set through StaticScope. GetInstances
    ''' uses it when passed no scope, and CreateInstance always uses it; when it is Nothing, a fresh
    ''' scope on root\CimV2 is built per call.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    Public Sub New()
        ' Passing a Nothing path skips the class check and leaves an unbound ManagementObject,
        ' which a later Path assignment can point at a real instance.
        Me.New(Nothing, Nothing, Nothing)
    End Sub

    Public Sub New(ByVal keyDeviceID As String)
        ' ConstructPath calls Replace on keyDeviceID, so a Nothing key fails with a
        ' NullReferenceException before any WMI work happens.
        Me.New(Nothing, New System.Management.ManagementPath(WMI.WMIClasses.Win32.Battery.ConstructPath(keyDeviceID)), Nothing)
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyDeviceID As String)
        ' Same key-based path as the single-argument form, but bound under the caller's scope
        ' instead of the default one.
        Me.New(mgmtScope, New System.Management.ManagementPath(WMI.WMIClasses.Win32.Battery.ConstructPath(keyDeviceID)), Nothing)
    End Sub

    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' These convenience overloads only fill in Nothing for the scope or options they omit and
        ' defer to the three-argument constructor.
        Me.New(Nothing, path, getOptions)
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub

    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' Main constructor for bound wrappers: the class check runs only when a path is supplied,
        ' so a Nothing path yields an unbound object without error.
        MyBase.New
        ' During this check curObj is still Nothing, so ManagementClassName falls back to
        ' CreatedClassName, and the comparison is against Win32_Battery rather than against
        ' anything read from the object.
        If ((Not (path) Is Nothing) _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' The wrapper keeps this ManagementObject, built from the same scope, path and options, as
        ' the object all later property reads and method calls use.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' Setting curObj after PrivateSystemProperties makes both the typed getters and the
        ' system-property view read the same object.
        curObj = PrivateLateBoundObject
    End Sub

    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        ' The object-based check accepts Win32_Battery itself or any class whose __DERIVATION list
        ' contains it, so instances of subclasses are also wrapped.
        If CheckIfProperClass(theObject) = true Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Visual Basic picks the more specific ManagementObject overload for a ManagementObject
    ''' argument, so this overload only receives objects typed as ManagementBaseObject, such as
    ''' embedded instances or method output objects.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        If CheckIfProperClass(theObject) = true Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            ' From here on the wrapper has no path or scope, so Scope and Path return Nothing and
            ' CommitObject, Reset and SetPowerState do not contact WMI.
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns a literal with the same text as CreatedWmiNamespace but does not read the
            ' field, so the two must be changed together.
            Return "root\CimV2"
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the shared class name so that a missing object, a missing class path or
            ' an empty __CLASS still yields Win32_Battery.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    ' For a bound or embedded subclass instance this returns the subclass name,
                    ' which is what CheckIfProperClass then compares against.
                    strRet = CStr(curObj("__CLASS"))
                    If ((strRet Is Nothing) _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' Returns the view built in the constructor; it reads the object live, so values
            ' reflect the current state of curObj.
            Return PrivateSystemProperties
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Works for both modes because it returns curObj rather than PrivateLateBoundObject.
            Return curObj
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded wrapper has no scope of its own, so the getter returns Nothing and the
            ' setter below silently ignores the value.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' Assigning a new scope to the bound ManagementObject affects where later reads,
                ' Put, Delete and method calls go.
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            ' Only stores the flag; no write-back happens when it changes.
            AutoCommitProp = value
        End Set
    End Property

    <Browsable(true)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (isEmbedded = false) Then
                ' For an embedded wrapper Nothing is returned and an assigned path is ignored
                ' without an exception.
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' The check uses a Nothing scope and options, so when the class name in the new
                ' path differs textually from ManagementClassName, the fallback binds through the
                ' default scope rather than the object's current Scope.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared across every Battery wrapper; assigning it changes the default for all later
            ' GetInstances and CreateInstance calls.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsAvailabilityNull() As Boolean
        Get
            ' Each Is...Null property reports whether WMI returned no value, which the matching
            ' getter below hides behind a default such as 0, False or INVALID_ENUM_VALUE. These
            ' properties are hidden from the property grid and are what the ShouldSerialize
            ' methods test.
            If (curObj("Availability") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The availability and status of the device.  For example, the Availability property indicates that the device is running and has full power (value=3), or is in a warning (4), test (5), degraded (10) or power save state (values 13-15 and 17). Regarding the power saving states, these are defined as follows: Value 13 (""Power Save - Unknown"") indicates that the device is known to be in a power save mode, but its exact status in this mode is unknown; 14 (""Power Save - Low Power Mode"") indicates that the device is in a power save state but still functioning, and may exhibit degraded performance; 15 (""Power Save - Standby"") describes that the device is not functioning but could be brought to full power 'quickly'; and value 17 (""Power Save - Warning"") indicates that the device is in a warning state, though also in a power save mode.")> _
    Public ReadOnly Property Availability() As AvailabilityValues
        Get
            ' A null value becomes 0, which is INVALID_ENUM_VALUE. Any other number is cast to the
            ' enum without range checking, so a value outside 0 to 21 comes back as an undefined
            ' enum value rather than raising an error.
            If (curObj("Availability") Is Nothing) Then
                Return CType(Convert.ToInt32(0),AvailabilityValues)
            Else
                Return CType(Convert.ToInt32(curObj("Availability")),AvailabilityValues)
            End If
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsBatteryRechargeTimeNull() As Boolean
        Get
            If (curObj("BatteryRechargeTime") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The BatteryRechargeTime property indicates the time required to fully charge the battery. " & Global.Microsoft.VisualBasic.ChrW(10) & "The BatteryRechargeTime property has been deprecated.  There is no replacementvalue and this property is now considered obsolete.")> _
    Public ReadOnly Property BatteryRechargeTime() As UInt32
        Get
            ' Null and a real 0 both return 0 here; IsBatteryRechargeTimeNull is the only way to
            ' tell them apart.
            If (curObj("BatteryRechargeTime") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                ' With Option Strict Off, CType converts the boxed WMI value at run time; a value
                ' that cannot convert to UInt32 raises an exception from the getter.
                Return CType((curObj("BatteryRechargeTime")),UInt32)
            End If
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsBatteryStatusNull() As Boolean
        Get
            If (curObj("BatteryStatus") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("Description of the battery's charge status. Values such as ""Fully Charged"" (value=3) or ""Partially Charged"" (11) can be specified. The value, 10, is not valid in the CIM Schema since in DMI it represents that no battery is installed. In this case, this object should not be instantiated.")> _
    Public ReadOnly Property BatteryStatus() As BatteryStatusValues
        Get
            ' Null maps to 0, INVALID_ENUM_VALUE, which is outside the 1 to 11 range of real
            ' status codes, so callers can test for it directly.
            If (curObj("BatteryStatus") Is Nothing) Then
                Return CType(Convert.ToInt32(0),BatteryStatusValues)
            Else
                Return CType(Convert.ToInt32(curObj("BatteryStatus")),BatteryStatusValues)
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Description("The Caption property is a short textual description (one-line string) of the object.")> _
    Public ReadOnly Property Caption() As String
        Get
            ' String getters have no Is...Null companion; a missing value simply comes back as
            ' Nothing.
            Return CType(curObj("Caption"),String)
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsChemistryNull() As Boolean
        Get
            If (curObj("Chemistry") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("An enumeration that describes the battery's chemistry.")> _
    Public ReadOnly Property Chemistry() As ChemistryValues
        Get
            ' Same mapping as BatteryStatus: null gives INVALID_ENUM_VALUE, and unknown codes pass
            ' through as undefined enum values.
            If (curObj("Chemistry") Is Nothing) Then
                Return CType(Convert.ToInt32(0),ChemistryValues)
            Else
                Return CType(Convert.ToInt32(curObj("Chemistry")),ChemistryValues)
            End If
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
        Get
            If (curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("Indicates the Win32 Configuration Manager error code.  The following values may be returned: " & Global.Microsoft.VisualBasic.ChrW(10) & "0	This device is working properly. " & Global.Microsoft.VisualBasic.ChrW(10) & "1	This device is not configured correctly. " & Global.Microsoft.VisualBasic.ChrW(10) & "2	Windows cannot load the driver for this device. " & Global.Microsoft.VisualBasic.ChrW(10) & "3	The driver for this device might be corrupted, or your system may be running low on memory or other resources. " & Global.Microsoft.VisualBasic.ChrW(10) & "4	This device is not working properly. One of its drivers or your registry might be corrupted. " & Global.Microsoft.VisualBasic.ChrW(10) & "5	The driver for this device needs a resource that Windows cannot manage. " & Global.Microsoft.VisualBasic.ChrW(10) & "6	The boot configuration for this device conflicts with other devices. " & Global.Microsoft.VisualBasic.ChrW(10) & "7	Cannot filter. " & Global.Microsoft.VisualBasic.ChrW(10) & "8	The driver loader for the device is missing. " & Global.Microsoft.VisualBasic.ChrW(10) & "9	This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. " & Global.Microsoft.VisualBasic.ChrW(10) & "10	This device cannot start. " & Global.Microsoft.VisualBasic.ChrW(10) & "11	This device failed. " & Global.Microsoft.VisualBasic.ChrW(10) & "12	This device cannot find enough free resources that it can use. " & Global.Microsoft.VisualBasic.ChrW(10) & "13	Windows cannot verify this device's resources. " & Global.Microsoft.VisualBasic.ChrW(10) & "14	This device cannot work properly until you restart your computer. " & Global.Microsoft.VisualBasic.ChrW(10) & "15	This device is not working properly because there is probably a re-enumeration problem. " & Global.Microsoft.VisualBasic.ChrW(10) & "16	Windows cannot identify all the resources this device uses. " & Global.Microsoft.VisualBasic.ChrW(10) & "17	This device is asking for an unknown resource type. " & Global.Microsoft.VisualBasic.ChrW(10) & "18	Reinstall the drivers for this device. " & Global.Microsoft.VisualBasic.ChrW(10) & "19	Your registry might be corrupted. " & Global.Microsoft.VisualBasic.ChrW(10) & "20	Failure using the VxD loader. " & Global.Microsoft.VisualBasic.ChrW(10) & "21	System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. " & Global.Microsoft.VisualBasic.ChrW(10) & "22	This device is disabled. " & Global.Microsoft.VisualBasic.ChrW(10) & "23	System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. " & Global.Microsoft.VisualBasic.ChrW(10) & "24	This device is not present, is not working properly, or does not have all its drivers installed. " & Global.Microsoft.VisualBasic.ChrW(10) & "25	Windows is still setting up this device. " & Global.Microsoft.VisualBasic.ChrW(10) & "26	Windows is still setting up this device. " & Global.Microsoft.VisualBasic.ChrW(10) & "27	This device does not have valid log configuration. " & Global.Microsoft.VisualBasic.ChrW(10) & "28	The drivers for this device are not installed. " & Global.Microsoft.VisualBasic.ChrW(10) & "29	This device is disabled because the firmware of the device did not give it the required resources. " & Global.Microsoft.VisualBasic.ChrW(10) & "30	This device is using an Interrupt Request (IRQ) resource that another device is using. " & Global.Microsoft.VisualBasic.ChrW(10) & "31	This device is not working properly because Windows cannot load the drivers required for this device.")> _
    Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
        Get
            ' Converts through Int64 because ConfigManagerErrorCodeValues is declared As Long.
            ' Null maps to 0, which is the working-properly member, so
            ' IsConfigManagerErrorCodeNull must be checked to tell a missing code from a healthy
            ' device.
            If (curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return CType(Convert.ToInt64(0),ConfigManagerErrorCodeValues)
            Else
                Return CType(Convert.ToInt64(curObj("ConfigManagerErrorCode")),ConfigManagerErrorCodeValues)
            End If
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
        Get
            If (curObj("ConfigManagerUserConfig") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("Indicates whether the device is using a user-defined configuration.")> _
    Public ReadOnly Property ConfigManagerUserConfig() As Boolean
        Get
            ' Convert.ToBoolean(0) is False, so a null value and a genuine False look the same
            ' without IsConfigManagerUserConfigNull.
            If (curObj("ConfigManagerUserConfig") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("ConfigManagerUserConfig"),Boolean)
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Description("CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified.")> _
    Public ReadOnly Property CreationClassName() As String
        Get
            ' Returned as stored in WMI, with no fallback to CreatedClassName.
            Return CType(curObj("CreationClassName"),String)
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Description("The Description property provides a textual description of the object. ")> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"),String)
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDesignCapacityNull() As Boolean
        Get
            If (curObj("DesignCapacity") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The design capacity of the battery in Milliwatt-Hours. If this property is not supported, enter 0.")> _
    Public ReadOnly Property DesignCapacity() As UInt32
        Get
            ' Both this and FullChargeCapacity return 0 when null, so a caller that divides one by
            ' the other must check the Is...Null properties and zero first.
            If (curObj("DesignCapacity") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType((curObj("DesignCapacity")),UInt32)
            End If
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDesignVoltageNull() As Boolean
        Get
            If (curObj("DesignVoltage") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The design voltage of the battery in Millivolts. If this attribute is not supported, enter 0.")> _
    Public ReadOnly Property DesignVoltage() As UInt64
        Get
            If (curObj("DesignVoltage") Is Nothing) Then
                Return Convert.ToUInt64(0)
            Else
                ' Unlike the other numeric getters this one returns UInt64, so the boxed value is
                ' converted to a 64-bit unsigned number.
                Return CType((curObj("DesignVoltage")),UInt64)
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Description("The DeviceID property contains a string identifying the battery." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: Internal Battery")> _
    Public ReadOnly Property DeviceID() As String
        Get
            ' This is the key property that ConstructPath puts into the object path, so its value
            ' identifies the instance for Put, Delete and method calls.
            Return CType(curObj("DeviceID"),String)
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsErrorClearedNull() As Boolean
        Get
            If (curObj("ErrorCleared") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("ErrorCleared is a boolean property indicating that the error reported in LastErrorCode property is now cleared.")> _
    Public ReadOnly Property ErrorCleared() As Boolean
        Get
            ' Null gives False, the same as an explicit False; IsErrorClearedNull separates the
            ' two.
            If (curObj("ErrorCleared") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("ErrorCleared"),Boolean)
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Description("ErrorDescription is a free-form string supplying more information about the error recorded in LastErrorCode property, and information on any corrective actions that may be taken.")> _
    Public ReadOnly Property ErrorDescription() As String
        Get
            ' Returns Nothing when WMI has no description.
            Return CType(curObj("ErrorDescription"),String)
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsEstimatedChargeRemainingNull() As Boolean
        Get
            If (curObj("EstimatedChargeRemaining") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("An estimate of the percentage of full charge remaining.")> _
    Public ReadOnly Property EstimatedChargeRemaining() As UInt16
        Get
            ' Returned as UInt16; null gives 0, which callers cannot tell from an empty battery
            ' without IsEstimatedChargeRemainingNull.
            If (curObj("EstimatedChargeRemaining") Is Nothing) Then
                Return Convert.ToUInt16(0)
            Else
                Return CType((curObj("EstimatedChargeRemaining")),UInt16)
            End If
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsEstimatedRunTimeNull() As Boolean
        Get
            If (curObj("EstimatedRunTime") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("EstimatedRunTime is an estimate in minutes of the time to battery charge depletion under the present load conditions if the utility power is off, or lost and remains off, or a Laptop is disconnected from a power source.")> _
    Public ReadOnly Property EstimatedRunTime() As UInt32
        Get
            ' Null gives 0 minutes, so a missing estimate reads the same as immediate depletion
            ' unless IsEstimatedRunTimeNull is checked.
            If (curObj("EstimatedRunTime") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType((curObj("EstimatedRunTime")),UInt32)
            End If
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsExpectedBatteryLifeNull() As Boolean
        Get
            If (curObj("ExpectedBatteryLife") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The ExpectedBatteryLife property indicates the amount of time it takes to completely drain the battery after it has been fully charged. " & Global.Microsoft.VisualBasic.ChrW(10) & "The ExpectedBatteryLife property has been deprecated.  There is no replacementvalue and this property is now considered obsolete.")> _
    Public ReadOnly Property ExpectedBatteryLife() As UInt32
        Get
            ' Same null-to-zero rule as the other UInt32 getters.
            If (curObj("ExpectedBatteryLife") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType((curObj("ExpectedBatteryLife")),UInt32)
            End If
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsExpectedLifeNull() As Boolean
        Get
            If (curObj("ExpectedLife") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("Indicates the battery's expected lifetime in minutes, assuming that the battery is fully charged. This property represents the total expected life of the battery, not its current remaining life, which is indicated by the EstimatedRunTime property. ")> _
    Public ReadOnly Property ExpectedLife() As UInt32
        Get
            ' Null gives 0; IsExpectedLifeNull tells a missing value from a real 0.
            If (curObj("ExpectedLife") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType((curObj("ExpectedLife")),UInt32)
            End If
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsFullChargeCapacityNull() As Boolean
        Get
            If (curObj("FullChargeCapacity") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The full charge capacity of the battery in Milliwatt-Hours. Comparison of this value to the DesignCapacity property determines when the battery requires replacement.  A battery's end of life is typically when the FullChargeCapacity property falls below 80% of the DesignCapacity property. If this property is not supported, enter 0.")> _
    Public ReadOnly Property FullChargeCapacity() As UInt32
        Get
            ' Null gives 0. To compare with DesignCapacity, first confirm both Is...Null
            ' properties are False and DesignCapacity is nonzero; for example 38000 against 50000
            ' gives a ratio of 0.76.
            If (curObj("FullChargeCapacity") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType((curObj("FullChargeCapacity")),UInt32)
            End If
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (curObj("InstallDate") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.")> _
    Public ReadOnly Property InstallDate() As Date
        Get
            ' The raw value is a DMTF datetime string that ToDateTime parses into local time. A
            ' malformed string makes this getter throw ArgumentOutOfRangeException, while a null
            ' value returns Nothing, which is DateTime.MinValue.
            If (Not (curObj("InstallDate")) Is Nothing) Then
                Return ToDateTime(CType(curObj("InstallDate"),String))
            Else
                Return Nothing
            End If
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsLastErrorCodeNull() As Boolean
        Get
            If (curObj("LastErrorCode") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("LastErrorCode captures the last error code reported by the logical device.")> _
    Public ReadOnly Property LastErrorCode() As UInt32
        Get
            ' Null gives 0, indistinguishable from a reported code of 0 without
            ' IsLastErrorCodeNull.
            If (curObj("LastErrorCode") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType((curObj("LastErrorCode")),UInt32)
            End If
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMaxRechargeTimeNull() As Boolean
        Get
            If (curObj("MaxRechargeTime") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("MaxRechargeTime indicates the maximum time, in minutes, to fully charge the battery. This property represents the time to recharge a fully depleted battery, not the current remaining charging time, which is indicated in the TimeToFullCharge property. ")> _
    Public ReadOnly Property MaxRechargeTime() As UInt32
        Get
            ' Null gives 0 minutes; check IsMaxRechargeTimeNull before treating 0 as a real value.
            If (curObj("MaxRechargeTime") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType((curObj("MaxRechargeTime")),UInt32)
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Description("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.")> _
    Public ReadOnly Property Name() As String
        Get
            ' Returned as stored; no default is substituted for a missing name.
            Return CType(curObj("Name"),String)
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Description("Indicates the Win32 Plug and Play device ID of the logical device.  Example: *PNP030b")> _
    Public ReadOnly Property PNPDeviceID() As String
        Get
            ' Returned as stored; Nothing when WMI has no value.
            Return CType(curObj("PNPDeviceID"),String)
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Description("Indicates the specific power-related capabilities of the logical device. The array values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-explanatory. The value, 3=""Enabled"" indicates that the power management features are currently enabled but the exact feature set is unknown or the information is unavailable. ""Power Saving Modes Entered Automatically"" (4) describes that a device can change its power state based on usage or other criteria. ""Power State Settable"" (5) indicates that the SetPowerState method is supported. ""Power Cycling Supported"" (6) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle"") and the Time parameter set to a specific date and time, or interval, for power-on.")> _
    Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
        Get
            ' A missing array returns Nothing rather than an empty array, so callers must test for
            ' Nothing before reading Length.
            Dim arrEnumVals As System.Array = CType((curObj("PowerManagementCapabilities")),System.Array)
            If (arrEnumVals Is Nothing) Then
                Return Nothing
            End If
            Dim arrWMIEnums((arrEnumVals.Length)  - 1) As PowerManagementCapabilitiesValues
            Dim i As Integer
            For i = 0 To (arrEnumVals.Length - 1)
                ' Each element is converted through Int32 and cast, so for example raw values 4
                ' and 5 become Power_Saving_Modes_Entered_Automatically and Power_State_Settable.
                ' A number outside 0 to 7 is kept as an undefined enum value.
                arrWMIEnums(i) = CType(Convert.ToInt32(arrEnumVals.GetValue(i)),PowerManagementCapabilitiesValues)
            Next
            Return arrWMIEnums
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
        Get
            If (curObj("PowerManagementSupported") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("Boolean indicating that the Device can be power managed - ie, put into a power save state. This boolean does not indicate that power management features are currently enabled, or if enabled, what features are supported. Refer to the PowerManagementCapabilities array for this information. If this boolean is false, the integer value 1, for the string, ""Not Supported"", should be the only entry in the PowerManagementCapabilities array.")> _
    Public ReadOnly Property PowerManagementSupported() As Boolean
        Get
            ' Null gives False, so a missing flag and an explicit False both read as not supported
            ' unless IsPowerManagementSupportedNull is checked.
            If (curObj("PowerManagementSupported") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(curObj("PowerManagementSupported"),Boolean)
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Description("The Smart Battery Data Specification version number supported by this battery. If the battery does not support this function, the value should be left blank.")> _
    Public ReadOnly Property SmartBatteryVersion() As String
        Get
            ' A blank or missing version comes back as stored, either an empty string or Nothing.
            Return CType(curObj("SmartBatteryVersion"),String)
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Description("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states.")> _
    Public ReadOnly Property Status() As String
        Get
            ' Free-form status text returned without interpretation.
            Return CType(curObj("Status"),String)
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsStatusInfoNull() As Boolean
        Get
            If (curObj("StatusInfo") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("StatusInfo is a string indicating whether the logical device is in an enabled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this property does not apply to the logical device, the value, 5 (""Not Applicable""), should be used.")> _
    Public ReadOnly Property StatusInfo() As StatusInfoValues
        Get
            ' Null gives 0, INVALID_ENUM_VALUE, which lies outside the 1 to 5 range of defined
            ' states.
            If (curObj("StatusInfo") Is Nothing) Then
                Return CType(Convert.ToInt32(0),StatusInfoValues)
            Else
                Return CType(Convert.ToInt32(curObj("StatusInfo")),StatusInfoValues)
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Description("The scoping System's CreationClassName.")> _
    Public ReadOnly Property SystemCreationClassName() As String
        Get
            ' Returned as stored; Nothing when absent.
            Return CType(curObj("SystemCreationClassName"),String)
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Description("The scoping System's Name.")> _
    Public ReadOnly Property SystemName() As String
        Get
            ' Returned as stored; Nothing when absent.
            Return CType(curObj("SystemName"),String)
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTimeOnBatteryNull() As Boolean
        Get
            If (curObj("TimeOnBattery") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("TimeOnBattery indicates the elapsed time in seconds since the computer system's UPS last switched to battery power, or the time since the system or UPS was last restarted, whichever is less. Zero shall be returned if the battery is 'on line'.")> _
    Public ReadOnly Property TimeOnBattery() As UInt32
        Get
            ' Null gives 0, which is also the value reported for a battery on line, so
            ' IsTimeOnBatteryNull is needed to tell the two apart.
            If (curObj("TimeOnBattery") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType((curObj("TimeOnBattery")),UInt32)
            End If
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTimeToFullChargeNull() As Boolean
        Get
            If (curObj("TimeToFullCharge") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The remaining time to charge the battery fully in minutes at the current charging rate and usage.")> _
    Public ReadOnly Property TimeToFullCharge() As UInt32
        Get
            ' Null gives 0 minutes; IsTimeToFullChargeNull separates a missing value from a full
            ' battery.
            If (curObj("TimeToFullCharge") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                Return CType((curObj("TimeToFullCharge")),UInt32)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Path-based class check used by the main constructor and the Path setter. A path whose class
    ''' name matches ManagementClassName, compared case-insensitively with the invariant culture,
    ''' passes without contacting WMI; for example win32_battery matches Win32_Battery.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Otherwise the check falls back to the object-based overload on a new
            ' ManagementObject for the same scope, path and options, whose __CLASS and
            ' __DERIVATION values come from the WMI instance the path names.
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ''' <summary>
    ''' Object-based class check: it compares __CLASS first and then walks the __DERIVATION array of
    ''' ancestor class names. An object whose own class is a subclass passes as long as
    ''' Win32_Battery appears among its ancestors.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parentClasses.Length)
                    ' Ancestor names use the same case-insensitive invariant-culture comparison as
                    ' the __CLASS test, so casing differences in WMI data do not reject an object.
                    If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        ' Reached when neither the class nor any ancestor matches, or when __DERIVATION is absent;
        ' every constructor and the Path setter turn this into an ArgumentException.
        Return false
    End Function

    Private Function ShouldSerializeAvailability() As Boolean
        ' The ShouldSerialize methods follow the ComponentModel naming convention, so the designer
        ' and TypeDescriptor find them by name through reflection even though they are private.
        ' They return False when the WMI value is null, which WMIValueTypeConverter.ConvertTo uses
        ' to show an empty string.
        If (Me.IsAvailabilityNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializeBatteryRechargeTime() As Boolean
        ' Same rule as ShouldSerializeAvailability, for BatteryRechargeTime.
        If (Me.IsBatteryRechargeTimeNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializeBatteryStatus() As Boolean
        ' Same rule for BatteryStatus: serialize only when WMI holds a value.
        If (Me.IsBatteryStatusNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializeChemistry() As Boolean
        ' Same rule for Chemistry.
        If (Me.IsChemistryNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
        ' Same rule for ConfigManagerErrorCode; without it a null code would display as the
        ' working-properly member.
        If (Me.IsConfigManagerErrorCodeNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
        ' Same rule for ConfigManagerUserConfig, so a null flag is not shown as False.
        If (Me.IsConfigManagerUserConfigNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializeDesignCapacity() As Boolean
        ' Same rule for DesignCapacity.
        If (Me.IsDesignCapacityNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializeDesignVoltage() As Boolean
        ' Same rule for DesignVoltage.
        If (Me.IsDesignVoltageNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializeErrorCleared() As Boolean
        ' Same rule for ErrorCleared.
        If (Me.IsErrorClearedNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializeEstimatedChargeRemaining() As Boolean
        ' Same rule for EstimatedChargeRemaining.
        If (Me.IsEstimatedChargeRemainingNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializeEstimatedRunTime() As Boolean
        ' Same rule for EstimatedRunTime.
        If (Me.IsEstimatedRunTimeNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializeExpectedBatteryLife() As Boolean
        ' Same rule for ExpectedBatteryLife.
        If (Me.IsExpectedBatteryLifeNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializeExpectedLife() As Boolean
        ' Same rule for ExpectedLife.
        If (Me.IsExpectedLifeNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializeFullChargeCapacity() As Boolean
        ' Same rule for FullChargeCapacity.
        If (Me.IsFullChargeCapacityNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    ''' <summary>
    ''' Parses a 25-character DMTF datetime, yyyymmddHHMMSS.mmmmmm followed by a sign and three
    ''' digits of UTC offset in minutes, into a DateTime in the local time zone. Fields written as
    ''' asterisks keep the DateTime.MinValue component, so an all-asterisk year stays year 1.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As Date
        Dim initializer As DateTime = DateTime.MinValue
        Dim year As Integer = initializer.Year
        Dim month As Integer = initializer.Month
        Dim day As Integer = initializer.Day
        Dim hour As Integer = initializer.Hour
        Dim minute As Integer = initializer.Minute
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim strDmtf As String = dmtfDate
        Dim tempString As String = String.Empty
        Dim timeVal As New DateTime
        ' The Nothing, empty and wrong-length cases each throw ArgumentOutOfRangeException, so
        ' callers need to handle only that one exception type for bad input.
        If (strDmtf Is Nothing) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (strDmtf.Length = 0) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (strDmtf.Length <> 25) Then
            Throw New ArgumentOutOfRangeException
        End If
        Try
            ' The fixed offsets are 0 for year, 4 for month, 6 for day, 8 for hour, 10 for minute
            ' and 12 for second; position 14 is the dot and is never read.
            tempString = strDmtf.Substring(0, 4)
            If ("****" <> tempString) Then
                year = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(4, 2)
            If ("**" <> tempString) Then
                month = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(6, 2)
            If ("**" <> tempString) Then
                day = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(8, 2)
            If ("**" <> tempString) Then
                hour = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(10, 2)
            If ("**" <> tempString) Then
                minute = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(12, 2)
            If ("**" <> tempString) Then
                second = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(15, 6)
            If ("******" <> tempString) Then
                ' Six microsecond digits become ticks at 10 ticks each, so 123456 gives 1234560
                ' ticks. The division is floating-point and the product is converted back to Long
                ' under Option Strict Off.
                ticks = (Long.Parse(tempString) * (System.TimeSpan.TicksPerMillisecond / 1000))
            End If
            ' Integer.Parse accepts a leading minus, so a field such as -1 parses and is rejected
            ' here instead of reaching the DateTime constructor.
            If (((((((year < 0) _
                        OrElse (month < 0)) _
                        OrElse (day < 0)) _
                        OrElse (hour < 0)) _
                        OrElse (minute < 0)) _
                        OrElse (minute < 0)) _
                        OrElse (second < 0)) _
                        OrElse (ticks < 0) Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch e As Exception
            ' Any parse failure, for example letters in a digit field, is rethrown as
            ' ArgumentOutOfRangeException and the original exception is dropped.
            Throw New ArgumentOutOfRangeException
        End Try
        ' This constructor call is outside the Try, but out-of-range parts such as month 13 still
        ' surface as ArgumentOutOfRangeException because DateTime itself throws that type.
        timeVal = New System.DateTime(year, month, day, hour, minute, second, 0)
        timeVal = timeVal.AddTicks(ticks)
        ' The local offset is taken at the parsed instant, so daylight saving in effect at that
        ' time is used rather than the offset at the moment of the call.
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(timeVal)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        Dim OffsetMins As Long = (tickOffset.Ticks / System.TimeSpan.TicksPerMinute)
        ' Only the three offset digits are tested for asterisks; when they are present the time is
        ' returned as written, with no zone adjustment.
        tempString = strDmtf.Substring(22, 3)
        If ("***" <> tempString) Then
            ' The sign at position 21 is included in the parse, so -300 parses to minus 300
            ' minutes.
            tempString = strDmtf.Substring(21, 4)
            Try
                UTCOffset = Integer.Parse(tempString)
            Catch e As Exception
                Throw New ArgumentOutOfRangeException
            End Try
            ' Shifts from the string's zone to local time. For a string offset of +060 on a
            ' machine at +120, this adds 60 minutes, so 10:00 in the string becomes 11:00 local.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            timeVal = timeVal.AddMinutes(OffsetToBeAdjusted)
        End If
        Return timeVal
    End Function

    ''' <summary>
    ''' Formats a DateTime, read as local time, into the 25-character DMTF form that ToDateTime
    ''' reads, using the machine's UTC offset at that date for the zone suffix. SetPowerState relies
    ''' on it for its Time argument.
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim utcString As String = String.Empty
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = (tickOffset.Ticks / System.TimeSpan.TicksPerMinute)
        ' Three digits hold at most 999 minutes, so a larger offset is avoided by converting the
        ' value to UTC and writing +000.
        If (System.Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                ' For a non-negative offset the minutes are zero-padded to three digits, for
                ' example 60 gives +060 and 330 gives +330.
                utcString = String.Concat("+",CStr((tickOffset.Ticks / System.TimeSpan.TicksPerMinute)).PadLeft(3, Global.Microsoft.VisualBasic.ChrW(48)))
            Else
                Dim strTemp As String = OffsetMins.ToString
                ' For a negative offset the minus sign is stripped from the number text and
                ' written back explicitly, so -300 gives -300 and -60 gives -060.
                utcString = String.Concat("-",strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, Global.Microsoft.VisualBasic.ChrW(48)))
            End If
        End If
        ' Each date and time part is zero-padded to its fixed width, so year 1 becomes 0001 and
        ' month 3 becomes 03, keeping the field offsets that ToDateTime expects.
        Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, Global.Microsoft.VisualBasic.ChrW(48))
        dmtfDateTime = String.Concat(dmtfDateTime,[date].Month.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = String.Concat(dmtfDateTime,[date].Day.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = String.Concat(dmtfDateTime,[date].Hour.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = String.Concat(dmtfDateTime,[date].Minute.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = String.Concat(dmtfDateTime,[date].Second.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = String.Concat(dmtfDateTime,".")
        ' A copy truncated to whole seconds; the difference in ticks from the original is the
        ' sub-second part.
        Dim initializer As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Ticks below whole seconds are turned into microseconds by dividing by 10. For example,
        ' 1234567 ticks gives 123456: the division drops the remainder.
        Dim microsec As Long = ((([date].Ticks - initializer.Ticks) _
                    * 1000) \ System.TimeSpan.TicksPerMillisecond)
        Dim strMicrosec As String = microsec.ToString
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        ' Left-padding to six digits keeps the microsecond field width fixed, so 42 microseconds
        ' is written as 000042.
        dmtfDateTime = String.Concat(dmtfDateTime,strMicrosec.PadLeft(6, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = String.Concat(dmtfDateTime,utcString)
        Return dmtfDateTime
    End Function

    Private Function ShouldSerializeInstallDate() As Boolean
        ' Same ShouldSerialize rule for InstallDate, so a missing date is not shown as
        ' DateTime.MinValue.
        If (Me.IsInstallDateNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializeLastErrorCode() As Boolean
        ' Same rule for LastErrorCode.
        If (Me.IsLastErrorCodeNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializeMaxRechargeTime() As Boolean
        ' Same rule for MaxRechargeTime.
        If (Me.IsMaxRechargeTimeNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializePowerManagementSupported() As Boolean
        ' Same rule for PowerManagementSupported.
        If (Me.IsPowerManagementSupportedNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializeStatusInfo() As Boolean
        ' Same rule for StatusInfo.
        If (Me.IsStatusInfoNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializeTimeOnBattery() As Boolean
        ' Same rule for TimeOnBattery.
        If (Me.IsTimeOnBatteryNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    Private Function ShouldSerializeTimeToFullCharge() As Boolean
        ' Same rule for TimeToFullCharge.
        If (Me.IsTimeToFullChargeNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    <Browsable(true)> _
    Public Sub CommitObject()
        ' Put writes the bound object's current property values back to WMI through its scope and
        ' path. An embedded wrapper has neither, so nothing is written and no error is raised.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub

    ''' <summary>
    ''' Builds the key path for one battery. keyDeviceID is placed between the double quotes,
    ''' with backslashes and quotes escaped. For example, "BAT0" gives
    ''' root\CimV2:Win32_Battery.DeviceID="BAT0".
    ''' </summary>
    Private Overloads Shared Function ConstructPath(ByVal keyDeviceID As String) As String
        ' The namespace and class are written out here instead of being read from
        ' CreatedWmiNamespace and CreatedClassName, so a change to those fields must be repeated
        ' here.
        Dim strPath As String = "root\CimV2:Win32_Battery"
        strPath = String.Concat(strPath,String.Concat(".DeviceID=","""",keyDeviceID.Replace("\", "\\").Replace("""", "\"""),""""))
        Return strPath
    End Function

    Public Overloads Shared Function GetInstances() As BatteryCollection
        ' The CType casts pick the scope-and-EnumerationOptions overload; a bare Nothing would
        ' also match the String and String() overloads and make the call ambiguous.
        Return WMI.WMIClasses.Win32.Battery.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    Public Overloads Shared Function GetInstances(ByVal condition As String) As BatteryCollection
        ' A condition alone goes to the query-based worker with default scope and all properties.
        Return WMI.WMIClasses.Win32.Battery.GetInstances(Nothing, condition, Nothing)
    End Function

    Public Overloads Shared Function GetInstances(ByVal selectedProperties As String()) As BatteryCollection
        ' Selected properties alone go to the query-based worker with no WHERE condition.
        Return WMI.WMIClasses.Win32.Battery.GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As BatteryCollection
        ' Both arguments pass straight to the query-based worker, with scope resolution left to
        ' it.
        Return WMI.WMIClasses.Win32.Battery.GetInstances(Nothing, condition, selectedProperties)
    End Function

    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As BatteryCollection
        ' Scope resolution order: an explicit argument first, then StaticScope, then a new scope
        ' on root\CimV2. The same order appears in the query-based worker and, minus the argument,
        ' in CreateInstance.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ClassObj As ManagementClass
        Dim ClassPath As ManagementPath = New ManagementPath
        ClassPath.ClassName = CreatedClassName
        ClassPath.NamespacePath = CreatedWmiNamespace
        ' Enumerates through a ManagementClass for Win32_Battery rather than a query, so no
        ' condition or property list applies on this path.
        ClassObj = New ManagementClass(mgmtScope, ClassPath, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            ' A caller-supplied options object is used unchanged; only the default gets
            ' EnsureLocatable, which asks WMI to return instances with enough path information to
            ' be located again for Put, Delete or method calls.
            enumOptions.EnsureLocatable = true
        End If
        ' The raw collection is wrapped rather than copied, so Battery objects are built only as
        ' items are enumerated or copied out.
        Return New WMI.WMIClasses.Win32.Battery.BatteryCollection(ClassObj.GetInstances(enumOptions))
    End Function

    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As BatteryCollection
        ' Forwards with no property list, so all properties are selected.
        Return WMI.WMIClasses.Win32.Battery.GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties As String()) As BatteryCollection
        ' Forwards with no condition, so every instance is returned.
        Return WMI.WMIClasses.Win32.Battery.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As BatteryCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds the WQL from the class name, the condition text as the WHERE clause
        ' and the property list; a Nothing condition means no filter and a Nothing list selects
        ' all properties. For example, condition DeviceID = 'BAT0' limits results to that key.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery(CreatedClassName, condition, selectedProperties))
        ' Options are always created fresh here with EnsureLocatable on; no overload lets a caller
        ' supply EnumerationOptions to the query path.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New WMI.WMIClasses.Win32.Battery.BatteryCollection(ObjectSearcher.Get)
    End Function

    <Browsable(true)> _
    Public Shared Function CreateInstance() As Battery
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' There is no scope parameter, so only StaticScope or a new root\CimV2 scope can be used.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The new instance exists only in memory until CommitObject calls Put. It is wrapped
        ' through the ManagementObject constructor, whose class check passes because the
        ' instance's class is Win32_Battery.
        Return New Battery(tmpMgmtClass.CreateInstance)
    End Function

    <Browsable(true)> _
    Public Sub Delete()
        ' Removes the instance from WMI through the bound object's path and scope; the wrapper
        ' itself stays usable as a local object.
        PrivateLateBoundObject.Delete
    End Sub

    Public Function Reset() As UInt32
        If (isEmbedded = false) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' The WMI Reset method takes no input, so Nothing is passed for the parameters and the
            ' numeric ReturnValue from the output object is returned as-is.
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Reset", inParams, Nothing)
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            ' An embedded wrapper returns 0 without invoking anything, so 0 alone does not show
            ' that the method ran.
            Return Convert.ToUInt32(0)
        End If
    End Function

    Public Function SetPowerState(ByVal PowerState As UInt16, ByVal Time As DateTime) As UInt32
        If (isEmbedded = false) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' GetMethodParameters returns an input object shaped by the method's signature, which
            ' is then filled by parameter name.
            inParams = PrivateLateBoundObject.GetMethodParameters("SetPowerState")
            inParams("PowerState") = PowerState
            ' The WMI method takes its time argument as a DMTF string, so the DateTime goes
            ' through ToDmtfDateTime using the local offset at that time.
            inParams("Time") = ToDmtfDateTime(Time)
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)
            ' The method's ReturnValue is converted to UInt32 and returned without interpretation.
            Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return Convert.ToUInt32(0)
        End If
    End Function

    ''' <summary>
    ''' Read-only view over the double-underscore WMI system properties of whatever object it was
    ''' given. Each getter reads the object at call time, and ExpandableObjectConverter lets the
    ''' property grid expand it in place.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' Separate from the outer class's field of the same name; it holds the
        ''' ManagementBaseObject passed in, bound or embedded.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(true)> _
        Public ReadOnly Property [GENUS]() As Integer
            Get
                ' __GENUS tells a class from an instance and is converted to Integer.
                Return CType(PrivateLateBoundObject.Item("__GENUS"),Integer)
            End Get
        End Property

        <Browsable(true)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject.Item("__CLASS"),String)
            End Get
        End Property

        <Browsable(true)> _
        Public ReadOnly Property [SUPERCLASS]() As String
            Get
                Return CType(PrivateLateBoundObject.Item("__SUPERCLASS"),String)
            End Get
        End Property

        <Browsable(true)> _
        Public ReadOnly Property [DYNASTY]() As String
            Get
                Return CType(PrivateLateBoundObject.Item("__DYNASTY"),String)
            End Get
        End Property

        <Browsable(true)> _
        Public ReadOnly Property [RELPATH]() As String
            Get
                Return CType(PrivateLateBoundObject.Item("__RELPATH"),String)
            End Get
        End Property

        <Browsable(true)> _
        Public ReadOnly Property [PROPERTY_COUNT]() As Integer
            Get
                ' Number of non-system properties on the object, converted to Integer.
                Return CType(PrivateLateBoundObject.Item("__PROPERTY_COUNT"),Integer)
            End Get
        End Property

        <Browsable(true)> _
        Public ReadOnly Property [DERIVATION]() As String()
            Get
                ' Ancestor class names, nearest first, as a string array; the outer
                ' CheckIfProperClass walks the same __DERIVATION value.
                Return CType(PrivateLateBoundObject.Item("__DERIVATION"),String())
            End Get
        End Property

        <Browsable(true)> _
        Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(PrivateLateBoundObject.Item("__SERVER"),String)
            End Get
        End Property

        <Browsable(true)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject.Item("__NAMESPACE"),String)
            End Get
        End Property

        <Browsable(true)> _
        Public ReadOnly Property [PATH]() As String
            Get
                ' Full object path including server and namespace; for an embedded object without
                ' a path this comes back as Nothing or empty.
                Return CType(PrivateLateBoundObject.Item("__PATH"),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' ICollection over a ManagementObjectCollection that turns raw objects into Battery wrappers
    ''' only when they are read, through CopyTo or the enumerator.
    ''' </summary>
    Public Class BatteryCollection
        Implements ICollection
        
        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New
            ObjectCollection = objCollection
        End Sub

        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                ' Delegates to the wrapped ManagementObjectCollection's Count.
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
                ' Returns this wrapper, not the inner collection, so code that locks on SyncRoot
                ' does not share a lock with users of the raw collection.
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' The raw objects are copied first and then replaced in place by wrappers. Only the slots
        ''' filled by the copy, starting at index, are wrapped.
        ''' </summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            ' For example, with index 2 and three objects, slots 2 to 4 are rewrapped. The target
            ' array must accept Battery values, such as Object(), because a ManagementObject()
            ' array would reject SetValue with an InvalidCastException.
            For nCtr = index To (index + ObjectCollection.Count - 1)
                array.SetValue(New WMI.WMIClasses.Win32.Battery(CType(array.GetValue(nCtr),ManagementObject)), nCtr)
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements ICollection.GetEnumerator
            ' Each call starts a new enumerator over the inner collection, so separate loops do
            ' not share a position.
            Return New BatteryEnumerator(ObjectCollection.GetEnumerator)
        End Function

        Public Class BatteryEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new Battery is built on every read of Current, so two reads at the same
                    ' position give two wrapper objects over the same ManagementObject.
                    Return New WMI.WMIClasses.Win32.Battery(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Movement and Reset are passed straight to the inner enumerator, so its rules for
                ' restarting a result set apply here too.
                Return ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' Type converter attached to the nullable WMI properties. It forwards everything to the
    ''' standard converter for the property's own type, which ComponentModel passes to the
    ''' constructor, and differs only in ConvertTo, where a value WMI reported as null is shown as
    ''' an empty string instead of 0 or a default.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Private baseConverter As System.ComponentModel.TypeConverter

        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            ' The converter for the property's declared type, such as UInt32, an enum or Date, is
            ' looked up once per converter instance and reused by every override below.
            baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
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

        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' ShouldSerializeValue reaches the class's private ShouldSerialize methods, which
            ' return False when the Is...Null property is True; the grid then shows an empty
            ' string for any destination type. Without a context, no check is made.
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' Availability codes as WMI reports them; INVALID_ENUM_VALUE, 0, is what the Availability
    ''' getter returns for a null value and is not a WMI code.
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
        
        ''' <summary>
        ''' Declared last but numerically first; it marks a value that was missing from WMI.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum

    ''' <summary>
    ''' INVALID_ENUM_VALUE, 0, is the getter's result for a null Chemistry value, while 1 to 8 are
    ''' real codes.
    ''' </summary>
    Public Enum ChemistryValues
        
        Other = 1
        
        Unknown = 2
        
        Lead_Acid = 3
        
        Nickel_Cadmium = 4
        
        Nickel_Metal_Hydride = 5
        
        Lithium_ion = 6
        
        Zinc_air = 7
        
        Lithium_Polymer = 8
        
        INVALID_ENUM_VALUE = 0
    End Enum

    ''' <summary>
    ''' Unlike the other enums there is no INVALID_ENUM_VALUE member, because 0 is the real Unknown
    ''' code; a missing array is signalled by Nothing instead.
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
    ''' Real codes are 1 to 11; 0 is used by the BatteryStatus getter for a null value.
    ''' </summary>
    Public Enum BatteryStatusValues
        
        Other = 1
        
        Unknown = 2
        
        Fully_Charged = 3
        
        Low = 4
        
        Critical = 5
        
        Charging = 6
        
        Charging_and_High = 7
        
        Charging_and_Low = 8
        
        Charging_and_Critical = 9
        
        Undefined = 10
        
        Partially_Charged = 11
        
        INVALID_ENUM_VALUE = 0
    End Enum

    ''' <summary>
    ''' Declared As Long to match the Int64 conversion in the ConfigManagerErrorCode getter. There
    ''' is no separate invalid member, so 0 stands both for a working device and for a null value.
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
        
        ''' <summary>
        ''' Members are listed out of numeric order here, 20 before 19; the explicit values make the
        ''' order irrelevant.
        ''' </summary>
        Failure_using_the_VxD_loader_ = 20
        
        Your_registry_might_be_corrupted_ = 19
        
        System_failure_Try_changing_the_driver_for_this_device_If_that_does_not_work_see_your_hardware_documentation_Windows_is_removing_this_device_ = 21
        
        This_device_is_disabled_ = 22
        
        System_failure_Try_changing_the_driver_for_this_device_If_that_doesn_t_work_see_your_hardware_documentation_ = 23
        
        This_device_is_not_present_is_not_working_properly_or_does_not_have_all_its_drivers_installed_ = 24
        
        Windows_is_still_setting_up_this_device_ = 25
        
        ''' <summary>
        ''' The trailing 0 keeps this member name distinct from code 25, which has the same text.
        ''' </summary>
        Windows_is_still_setting_up_this_device_0 = 26
        
        This_device_does_not_have_valid_log_configuration_ = 27
        
        The_drivers_for_this_device_are_not_installed_ = 28
        
        This_device_is_disabled_because_the_firmware_of_the_device_did_not_give_it_the_required_resources_ = 29
        
        This_device_is_using_an_Interrupt_Request_IRQ_resource_that_another_device_is_using_ = 30
        
        This_device_is_not_working_properly_because_Windows_cannot_load_the_drivers_required_for_this_device_ = 31
    End Enum

    ''' <summary>
    ''' Real codes are 1 to 5; the StatusInfo getter returns INVALID_ENUM_VALUE, 0, for a null
    ''' value.
    ''' </summary>
    Public Enum StatusInfoValues
        
        Other = 1
        
        Unknown = 2
        
        Enabled = 3
        
        Disabled = 4
        
        Not_Applicable = 5
        
        INVALID_ENUM_VALUE = 0
    End Enum
End Class
