Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

'/ <summary>
'/ Represents the properties and methods of a WMI instance of class Win32_VoltageProbe.
'/ </summary>
Public Class VoltageProbe
    Inherits System.ComponentModel.Component

    ' System properties (__CLASS, __PATH, ...) of the current instance.
    Private PrivateSystemProperties As ManagementSystemProperties

    ' The WMI class Win32_VoltageProbe contains the following key property/properties: 
    ' DeviceID (type string)
    Private PrivateLateBoundObject As ManagementObject

    ' Member variable to store the 'automatic commit' behavior for the class.
    Private AutoCommitProp As Boolean = True

    ' Private variable to hold the embedded property representing the instance
    Private embeddedObj As ManagementBaseObject

    ' The current WMI object used
    Private curObj As ManagementBaseObject

    ' Flag to indicate if the instance is an embedded object.
    Private isEmbedded As Boolean = False

    ' Below are different overloads of the constructor to initialize an instance of the class 
    ' with a WMI object.

    Public Sub New()
        ' Gives a wrapper over an unbound ManagementObject in the default scope. No class
        ' check runs, because the path is Nothing.
        Me.New(Nothing, Nothing, Nothing)
    End Sub

    ' <param name="keyDeviceID">Key DeviceID of the Win32_VoltageProbe instance.</param>
    Public Sub New(ByVal keyDeviceID As String)
        ' keyDeviceID is placed between double quotes, escaped; see ConstructPath.
        Me.New(Nothing, New ManagementPath(ConstructPath(keyDeviceID)), Nothing)
    End Sub

    ' <param name="mgmtScope">Represents the scope (namespace) to be used by an Object, used to define the scope for this object. This should be set to NULL to use the default scope (root\CIMV2).</param>
    ' <param name="keyDeviceID">Key DeviceID of the Win32_VoltageProbe instance.</param>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyDeviceID As String)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyDeviceID)), Nothing)
    End Sub

    ' <param name="path">path: Represents the path to the management object instance.</param>
    ' <param name="getOptions">ObjectGetOptions: Used to set advanced options for the retrieval of the WMI object. Should be set to NULL for default behaviour.</param>
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub

    ' <param name="mgmtScope">Mgmtscope: Represents the scope (namespace) to be used by an Object, used to define the scope for the WMI object. This should be set to NULL to use the default scope (root\CIMV2).</param>
    ' <param name="path">path: Represents the path to the management object instance.</param>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub

    ' <param name="path">path: Represents the path to the management object instance.</param>
    Public Sub New(ByVal path As ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub

    ' <param name="mgmtScope">Represents the scope (namespace) to be used by an Object, used to define the scope for the WMI object. This should be set to NULL to use the default scope (root\CIMV2).</param>
    ' <param name="path">path: Represents the path to the management object instance.</param>
    ' <param name="getOptions">ObjectGetOptions: Used to set advanced options for the retrieval of the WMI object. Should be set to NULL for default behaviour.</param>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        ' A null path skips the check entirely, so the object is validated only when it has a
        ' path.
        If (Not (path) Is Nothing) _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' The scope argument is passed on as it is. A null scope here does not fall back to
        ' StaticScope, which only the shared methods consult.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    ' <param name="theObject">theObject: Represents the WMI object used to create the instance</param>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        ' The overload is chosen by the argument's declared type. A ManagementObject variable
        ' lands here and gives a bound wrapper that can be committed. The same object held in
        ' a ManagementBaseObject variable goes to the embedded overload instead.
        If CheckIfProperClass(theObject) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ' <param name="theObject">theObject: Represents the WMI object used to create the instance</param>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        If CheckIfProperClass(theObject) = True Then
            ' PrivateLateBoundObject stays Nothing on this path. Scope, Path, CommitObject,
            ' Reset and SetPowerState check isEmbedded and then do nothing, return Nothing or
            ' return 0.
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ' Property returns the namespace of the WMI class.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Always this fixed string, whatever scope the object is actually bound to.
            Return "root\CimV2"
        End Get
    End Property

    ' Property returns the class name of the WMI class.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' While a constructor runs, curObj is still Nothing. The class checks therefore
            ' compare against CreatedClassName and never against the object being tested.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    ' An instance of a derived class reports its own __CLASS here, so this
                    ' name can differ from Win32_VoltageProbe.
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

    ' Property pointing to an instance of WMI system class: __SystemProperties
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    ' Property returning the underlying lateBound object.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' For a bound instance this is the same ManagementObject that CommitObject writes,
            ' so changes made through it are the ones stored.
            Return curObj
        End Get
    End Property

    ' ManagementScope of the object.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public Property Scope() As ManagementScope
        Get
            ' An embedded object has no scope of its own, so Nothing is returned and
            ' assignments are ignored without error.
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

    ' Property holding the AutoCommit flag of the WMI object.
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

    ' Property that allows the user to access the WMI object's Path.
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As ManagementPath)
            If (isEmbedded = False) Then
                ' A path to another class is rejected before it replaces the current one, so a
                ' failed assignment leaves the object bound where it was.
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    ' Public static scope property which is used by the various methods.
    ' Sets the scope to be used by objects which are not bound with a path to any particular
    ' system.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' StaticScope is shared by every instance and thread. Changing it affects every
            ' later GetInstances or CreateInstance call that passes no scope.
            Return statMgmtScope
        End Get
        Set(ByVal value As ManagementScope)
            statMgmtScope = value
        End Set
    End Property

    ' Shared scope used by the various methods (CreateInstance, GetInstances, ....)
    Private Shared statMgmtScope As ManagementScope = Nothing

    ' Indicates whether the Accuracy property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsAccuracyNull() As Boolean
        Get
            ' The value getters return 0 or False when the WMI value is null. The matching
            ' Is...Null property is the only way to tell a real zero from an absent value.
            If (Me.curObj("Accuracy") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' Indicates the accuracy of the sensor for the measured property. Its value is 
    ' recorded as plus/minus hundredths of a percent. Accuracy, along with resolution and
    ' tolerance, is used to calculate the actual value of the measured physical property. 
    ' Accuracy may vary depending on whether the device is linear over its dynamic range.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("Indicates the accuracy of the sensor for the measured property. Its value is recorded as plus/minus hundredths of a percent. Accuracy, along with resolution and tolerance, is used to calculate the actual value of the measured physical property. Accuracy may vary depending on whether the device is linear over its dynamic range.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property Accuracy() As Integer
        Get
            ' Hundredths of a percent: 150 means plus or minus 1.5%.
            If (Me.curObj("Accuracy") Is Nothing) Then
                Return 0
            Else
                Return CType(Me.curObj("Accuracy"), Integer)
            End If
        End Get
    End Property

    ' Indicates whether the Availability property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsAvailabilityNull() As Boolean
        Get
            If (Me.curObj("Availability") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' The availability and status of the device.  For example, the Availability 
    ' property indicates that the device is running and has full power (value=3), or 
    ' is in a warning (4), test (5), degraded (10) or power save state (values 13-15 
    ' and 17). Regarding the power saving states, these are defined as follows: Value 
    ' 13 ("Power Save - Unknown") indicates that the device is known to be in a power 
    ' save mode, but its exact status in this mode is unknown; 14 ("Power Save - Low 
    ' Power Mode") indicates that the device is in a power save state but still 
    ' functioning, and may exhibit degraded performance; 15 ("Power Save - Standby") 
    ' describes that the device is not functioning but could be brought to full power 
    ' 'quickly'; and value 17 ("Power Save - Warning") indicates that the device is in 
    ' a warning state, though also in a power save mode.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("The availability and status of the device.  For example, the Availability property indicates that the device is running and has full power (value=3), or is in a warning (4), test (5), degraded (10) or power save state (values 13-15 and 17). Regarding the power saving states, these are defined as follows: Value 13 (""Power Save - Unknown"") indicates that the device is known to be in a power save mode, but its exact status in this mode is unknown; 14 (""Power Save - Low Power Mode"") indicates that the device is in a power save state but still functioning, and may exhibit degraded performance; 15 (""Power Save - Standby"") describes that the device is not functioning but could be brought to full power 'quickly'; and value 17 (""Power Save - Warning"") indicates that the device is in a warning state, though also in a power save mode.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property Availability() As AvailabilityValues
        Get
            If (Me.curObj("Availability") Is Nothing) Then
                ' A null Availability becomes 0, which is INVALID_ENUM_VALUE rather than a
                ' value WMI reports.
                Return CType(System.Convert.ToInt32(0), AvailabilityValues)
            Else
                ' Convert.ToInt32 accepts whatever integer width the boxed value has. A number
                ' not listed in AvailabilityValues still casts without error and shows as a
                ' plain integer.
                Return CType(System.Convert.ToInt32(Me.curObj("Availability")), AvailabilityValues)
            End If
        End Get
    End Property

    ' The Caption property is a short textual description (one-line string) of the object.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("The Caption property is a short textual description (one-line string) of the object.")> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property Caption() As String
        Get
            Return CType(Me.curObj("Caption"), String)
        End Get
    End Property

    ' Indicates whether the ConfigManagerErrorCode property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
        Get
            If (Me.curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' Indicates the Win32 Configuration Manager error code.  The following values may be returned: 
    ' 		0	This device is working properly. 
    ' 		1	This device is not configured correctly. 
    ' 		2	Windows cannot load the driver for this device. 
    ' 		3	The driver for this device might be corrupted, or your system may be running low on memory or other resources. 
    ' 		4	This device is not working properly. One of its drivers or your registry might be corrupted. 
    ' 		5	The driver for this device needs a resource that Windows cannot manage. 
    ' 		6	The boot configuration for this device conflicts with other devices. 
    ' 		7	Cannot filter. 
    ' 		8	The driver loader for the device is missing. 
    ' 		9	This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. 
    ' 		10	This device cannot start. 
    ' 		11	This device failed. 
    ' 		12	This device cannot find enough free resources that it can use. 
    ' 		13	Windows cannot verify this device's resources. 
    ' 		14	This device cannot work properly until you restart your computer. 
    ' 		15	This device is not working properly because there is probably a re-enumeration problem. 
    ' 		16	Windows cannot identify all the resources this device uses. 
    ' 		17	This device is asking for an unknown resource type. 
    ' 		18	Reinstall the drivers for this device. 
    ' 		19	Your registry might be corrupted. 
    ' 		20	Failure using the VxD loader. 
    ' 		21	System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. 
    ' 		22	This device is disabled. 
    ' 		23	System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. 
    ' 		24	This device is not present, is not working properly, or does not have all its drivers installed. 
    ' 		25	Windows is still setting up this device. 
    ' 		26	Windows is still setting up this device. 
    ' 		27	This device does not have valid log configuration. 
    ' 		28	The drivers for this device are not installed. 
    ' 		29	This device is disabled because the firmware of the device did not give it the required resources. 
    ' 		30	This device is using an Interrupt Request (IRQ) resource that another device is using. 
    ' 		31	This device is not working properly because Windows cannot load the drivers required for this device.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("Indicates the Win32 Configuration Manager error code.  The following values may be returned: " & _
        vbLf & "0" & vbTab & "This device is working properly. " & _
        vbLf & "1" & vbTab & "This device is not configured correctly. " & _
        vbLf & "2" & vbTab & "Windows cannot load the driver for this device. " & _
        vbLf & "3" & vbTab & "The driver for this device might be corrupted, or your system may be running low on memory or other resources. " & _
        vbLf & "4" & vbTab & "This device is not working properly. One of its drivers or your registry might be corrupted. " & _
        vbLf & "5" & vbTab & "The driver for this device needs a resource that Windows cannot manage. " & _
        vbLf & "6" & vbTab & "The boot configuration for this device conflicts with other devices. " & _
        vbLf & "7" & vbTab & "Cannot filter. " & _
        vbLf & "8" & vbTab & "The driver loader for the device is missing. " & _
        vbLf & "9" & vbTab & "This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. " & _
        vbLf & "10" & vbTab & "This device cannot start. " & _
        vbLf & "11" & vbTab & "This device failed. " & _
        vbLf & "12" & vbTab & "This device cannot find enough free resources that it can use. " & _
        vbLf & "13" & vbTab & "Windows cannot verify this device's resources. " & _
        vbLf & "14" & vbTab & "This device cannot work properly until you restart your computer. " & _
        vbLf & "15" & vbTab & "This device is not working properly because there is probably a re-enumeration problem. " & _
        vbLf & "16" & vbTab & "Windows cannot identify all the resources this device uses. " & _
        vbLf & "17" & vbTab & "This device is asking for an unknown resource type. " & _
        vbLf & "18" & vbTab & "Reinstall the drivers for this device. " & _
        vbLf & "19" & vbTab & "Your registry might be corrupted. " & _
        vbLf & "20" & vbTab & "Failure using the VxD loader. " & _
        vbLf & "21" & vbTab & "System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. " & _
        vbLf & "22" & vbTab & "This device is disabled. " & _
        vbLf & "23" & vbTab & "System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. " & _
        vbLf & "24" & vbTab & "This device is not present, is not working properly, or does not have all its drivers installed. " & _
        vbLf & "25" & vbTab & "Windows is still setting up this device. " & _
        vbLf & "26" & vbTab & "Windows is still setting up this device. " & _
        vbLf & "27" & vbTab & "This device does not have valid log configuration. " & _
        vbLf & "28" & vbTab & "The drivers for this device are not installed. " & _
        vbLf & "29" & vbTab & "This device is disabled because the firmware of the device did not give it the required resources. " & _
        vbLf & "30" & vbTab & "This device is using an Interrupt Request (IRQ) resource that another device is using. " & _
        vbLf & "31" & vbTab & "This device is not working properly because Windows cannot load the drivers required for this device.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
        Get
            ' A null code becomes 0, the same value as "working properly". Use
            ' IsConfigManagerErrorCodeNull to tell them apart.
            If (Me.curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return CType(System.Convert.ToInt64(0), ConfigManagerErrorCodeValues)
            Else
                ' ToInt64 matches the Long base type of ConfigManagerErrorCodeValues.
                Return CType(System.Convert.ToInt64(Me.curObj("ConfigManagerErrorCode")), ConfigManagerErrorCodeValues)
            End If
        End Get
    End Property

    ' Indicates whether the ConfigManagerUserConfig property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
        Get
            If (Me.curObj("ConfigManagerUserConfig") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' Indicates whether the device is using a user-defined configuration.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("Indicates whether the device is using a user-defined configuration.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property ConfigManagerUserConfig() As Boolean
        Get
            If (Me.curObj("ConfigManagerUserConfig") Is Nothing) Then
                ' Convert.ToBoolean(0) is False, so a null value and a real False read the
                ' same here.
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(Me.curObj("ConfigManagerUserConfig"), Boolean)
            End If
        End Get
    End Property

    ' CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When 
    ' used with the other key properties of this class, this property allows all instances of this class and 
    ' its subclasses to be uniquely identified.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified.")> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property CreationClassName() As String
        Get
            Return CType(Me.curObj("CreationClassName"), String)
        End Get
    End Property

    ' Indicates whether the CurrentReading property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsCurrentReadingNull() As Boolean
        Get
            If (Me.curObj("CurrentReading") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' The current value indicated by the sensor.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("The current value indicated by the sensor.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property CurrentReading() As Integer
        Get
            If (Me.curObj("CurrentReading") Is Nothing) Then
                Return 0
            Else
                ' CType from Object converts any boxed numeric type to Integer. A value above
                ' Integer.MaxValue throws OverflowException.
                Return CType(Me.curObj("CurrentReading"), Integer)
            End If
        End Get
    End Property

    ' The Description property provides a textual description of the object. 
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("The Description property provides a textual description of the object. ")> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(Me.curObj("Description"), String)
        End Get
    End Property

    ' The DeviceID property contains a string identifying the voltage probe.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("The DeviceID property contains a string identifying the voltage probe.")> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property DeviceID() As String
        Get
            Return CType(Me.curObj("DeviceID"), String)
        End Get
    End Property

    ' Indicates whether the ErrorCleared property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsErrorClearedNull() As Boolean
        Get
            If (Me.curObj("ErrorCleared") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' ErrorCleared is a boolean property indicating that the error reported in LastErrorCode 
    ' property is now cleared.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("ErrorCleared is a boolean property indicating that the error reported in LastErrorCode property is now cleared.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property ErrorCleared() As Boolean
        Get
            If (Me.curObj("ErrorCleared") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(Me.curObj("ErrorCleared"), Boolean)
            End If
        End Get
    End Property

    ' ErrorDescription is a free-form string supplying more information about the error recorded in 
    ' LastErrorCode property, and information on any corrective actions that may be taken.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("ErrorDescription is a free-form string supplying more information about the error recorded in LastErrorCode property, and information on any corrective actions that may be taken.")> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property ErrorDescription() As String
        Get
            Return CType(Me.curObj("ErrorDescription"), String)
        End Get
    End Property

    ' Indicates whether the InstallDate property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (Me.curObj("InstallDate") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' The InstallDate property is datetime value indicating when the object was installed. A lack 
    ' of a value does not indicate that the object is not installed.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property InstallDate() As Date
        Get
            If (Not (Me.curObj("InstallDate")) Is Nothing) Then
                ' The stored value is a DMTF string. ToDateTime parses it and throws
                ' ArgumentOutOfRangeException if it is malformed.
                Return ToDateTime(CType(Me.curObj("InstallDate"), String))
            Else
                ' A null InstallDate gives the default Date, equal to Date.MinValue.
                Return CType(Nothing, Date)
            End If
        End Get
    End Property

    ' Indicates whether the IsLinear property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsIsLinearNull() As Boolean
        Get
            If (Me.curObj("IsLinear") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' Indicates that the sensor is linear over its dynamic range.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("Indicates that the sensor is linear over its dynamic range.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property IsLinear() As Boolean
        Get
            If (Me.curObj("IsLinear") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(Me.curObj("IsLinear"), Boolean)
            End If
        End Get
    End Property

    ' Indicates whether the LastErrorCode property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsLastErrorCodeNull() As Boolean
        Get
            If (Me.curObj("LastErrorCode") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' LastErrorCode captures the last error code reported by the logical device.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("LastErrorCode captures the last error code reported by the logical device.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property LastErrorCode() As UInteger
        Get
            If (Me.curObj("LastErrorCode") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' DirectCast requires the boxed value to be exactly UInteger. A value boxed as
                ' any other numeric type throws InvalidCastException instead of being
                ' converted.
                Return DirectCast(Me.curObj("LastErrorCode"), UInteger)
            End If
        End Get
    End Property

    ' Indicates whether the LowerThresholdCritical property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsLowerThresholdCriticalNull() As Boolean
        Get
            If (Me.curObj("LowerThresholdCritical") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' The Sensor's threshold values specify the ranges (min and max values) for determining  
    ' whether the Sensor is operating under Normal, NonCritical, Critical or Fatal 
    ' conditions.  If the CurrentReading is between LowerThresholdCritical and 
    ' LowerThresholdFatal, then the CurrentState is Critical.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("The Sensor's threshold values specify the ranges (min and max values) for determining whether the Sensor is operating under Normal, NonCritical, Critical or Fatal conditions. If the CurrentReading is between LowerThresholdCritical and LowerThresholdFatal, then the CurrentState is Critical.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property LowerThresholdCritical() As Integer
        Get
            If (Me.curObj("LowerThresholdCritical") Is Nothing) Then
                Return 0
            Else
                Return CType(Me.curObj("LowerThresholdCritical"), Integer)
            End If
        End Get
    End Property

    ' Indicates whether the LowerThresholdFatal property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsLowerThresholdFatalNull() As Boolean
        Get
            If (Me.curObj("LowerThresholdFatal") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' The sensor's threshold values specify the ranges (min and max values) for determining 
    ' whether the Sensor is operating under Normal, NonCritical, Critical or Fatal 
    ' conditions.  If the CurrentReading is below LowerThresholdFatal, then the 
    ' CurrentState is Fatal.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("The sensor's threshold values specify the ranges (min and max values) for determining whether the Sensor is operating under Normal, NonCritical, Critical or Fatal conditions. If the CurrentReading is below LowerThresholdFatal, then the CurrentState is Fatal.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property LowerThresholdFatal() As Integer
        Get
            If (Me.curObj("LowerThresholdFatal") Is Nothing) Then
                Return 0
            Else
                Return CType(Me.curObj("LowerThresholdFatal"), Integer)
            End If
        End Get
    End Property

    ' Indicates whether the LowerThresholdNonCritical property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsLowerThresholdNonCriticalNull() As Boolean
        Get
            If (Me.curObj("LowerThresholdNonCritical") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' The sensor's threshold values specify the ranges (min and max values) for 
    ' determining whether the Sensor is operating under Normal, NonCritical, 
    ' Critical or Fatal conditions.  If CurrentReading is between 
    ' LowerThresholdNonCritical and UpperThresholdNonCritical, then the Sensor is 
    ' reporting a normal value.  If CurrentReading is between LowerThresholdNonCritical 
    ' and LowerThresholdCritical, then the CurrentState is NonCritical.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("The sensor's threshold values specify the ranges (min and max values) for determining whether the Sensor is operating under Normal, NonCritical, Critical or Fatal conditions. If CurrentReading is between LowerThresholdNonCritical and UpperThresholdNonCritical, then the Sensor is reporting a normal value. If CurrentReading is between LowerThresholdNonCritical and LowerThresholdCritical, then the CurrentState is NonCritical.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property LowerThresholdNonCritical() As Integer
        Get
            If (Me.curObj("LowerThresholdNonCritical") Is Nothing) Then
                Return 0
            Else
                Return CType(Me.curObj("LowerThresholdNonCritical"), Integer)
            End If
        End Get
    End Property

    ' Indicates whether the MaxReadable property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsMaxReadableNull() As Boolean
        Get
            If (Me.curObj("MaxReadable") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' MaxReadable indicates the largest value of the measured property that can be read 
    ' by the numeric sensor.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("MaxReadable indicates the largest value of the measured property that can be read by the numeric sensor.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property MaxReadable() As Integer
        Get
            If (Me.curObj("MaxReadable") Is Nothing) Then
                Return 0
            Else
                Return CType(Me.curObj("MaxReadable"), Integer)
            End If
        End Get
    End Property

    ' Indicates whether the MinReadable property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsMinReadableNull() As Boolean
        Get
            If (Me.curObj("MinReadable") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' MinReadable indicates the smallest value of the measured property that can be read 
    ' by the numeric sensor.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("MinReadable indicates the smallest value of the measured property that can be read by the numeric sensor.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property MinReadable() As Integer
        Get
            If (Me.curObj("MinReadable") Is Nothing) Then
                Return 0
            Else
                Return CType(Me.curObj("MinReadable"), Integer)
            End If
        End Get
    End Property

    ' The Name property defines the label by which the object is known. When  
    ' subclassed, the Name property can be overridden to be a Key property.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.")> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property Name() As String
        Get
            Return CType(Me.curObj("Name"), String)
        End Get
    End Property

    ' Indicates whether the NominalReading property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsNominalReadingNull() As Boolean
        Get
            If (Me.curObj("NominalReading") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' NominalReading indicates the 'normal' or expected value for the numeric sensor.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("NominalReading indicates the 'normal' or expected value for the numeric sensor.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property NominalReading() As Integer
        Get
            If (Me.curObj("NominalReading") Is Nothing) Then
                Return 0
            Else
                Return CType(Me.curObj("NominalReading"), Integer)
            End If
        End Get
    End Property

    ' Indicates whether the NormalMax property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsNormalMaxNull() As Boolean
        Get
            If (Me.curObj("NormalMax") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' NormalMax provides guidance for the user as to the normal maximum range for the 
    ' numeric sensor.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("NormalMax provides guidance for the user as to the normal maximum range for the numeric sensor.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property NormalMax() As Integer
        Get
            If (Me.curObj("NormalMax") Is Nothing) Then
                Return 0
            Else
                Return CType(Me.curObj("NormalMax"), Integer)
            End If
        End Get
    End Property

    ' Indicates whether the NormalMin property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsNormalMinNull() As Boolean
        Get
            If (Me.curObj("NormalMin") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' NormalMin provides guidance for the user as to the normal minimum range for the 
    ' numeric sensor.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("NormalMin provides guidance for the user as to the normal minimum range for the numeric sensor.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property NormalMin() As Integer
        Get
            If (Me.curObj("NormalMin") Is Nothing) Then
                Return 0
            Else
                Return CType(Me.curObj("NormalMin"), Integer)
            End If
        End Get
    End Property

    ' Indicates the Win32 Plug and Play device ID of the logical device.  Example: 
    ' *PNP030b
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("Indicates the Win32 Plug and Play device ID of the logical device.  Example: *PNP030b")> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property PNPDeviceID() As String
        Get
            Return CType(Me.curObj("PNPDeviceID"), String)
        End Get
    End Property

    ' Indicates the specific power-related capabilities of the logical device.  The 
    ' array values, 0="Unknown", 1="Not Supported" and 2="Disabled" are self-explanatory.  
    ' The value, 3="Enabled" indicates that the power management features are 
    ' currently enabled but the exact feature set is unknown or the information is 
    ' unavailable.  "Power Saving Modes Entered Automatically" (4) describes that a 
    ' device can change its power state based on usage or other criteria.  "Power 
    ' State Settable" (5) indicates that the SetPowerState method is supported.  "Power 
    ' Cycling Supported" (6) indicates that the SetPowerState method can be invoked 
    ' with the PowerState input variable set to 5 ("Power Cycle").  "Timed Power On 
    ' Supported" (7) indicates that the SetPowerState method can be invoked with the 
    ' PowerState input variable set to 5 ("Power Cycle") and the Time parameter set to 
    ' a specific date and time, or interval, for power-on.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("Indicates the specific power-related capabilities of the logical device. The array values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-explanatory. The value, 3=""Enabled"" indicates that the power management features are currently enabled but the exact feature set is unknown or the information is unavailable. ""Power Saving Modes Entered Automatically"" (4) describes that a device can change its power state based on usage or other criteria. ""Power State Settable"" (5) indicates that the SetPowerState method is supported. ""Power Cycling Supported"" (6) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle"") and the Time parameter set to a specific date and time, or interval, for power-on.")> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
        Get
            Dim arrEnumVals As System.Array = CType(Me.curObj("PowerManagementCapabilities"), System.Array)
            If (arrEnumVals Is Nothing) Then
                Return Nothing
            End If
            ' The result is sized from the source array, so an empty WMI array gives an empty
            ' result (upper bound -1).
            Dim arrCurrVals(arrEnumVals.Length - 1) As PowerManagementCapabilitiesValues
            Dim i As Integer = 0
            Do While (i < arrEnumVals.Length)
                ' Each element goes through Convert.ToInt32, so any integer width maps onto
                ' the enum.
                arrCurrVals(i) = CType(System.Convert.ToInt32(arrEnumVals.GetValue(i)), PowerManagementCapabilitiesValues)
                i = (i + 1)
            Loop
            Return arrCurrVals
        End Get
    End Property

    ' Indicates whether the PowerManagementSupported property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
        Get
            If (Me.curObj("PowerManagementSupported") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' Boolean indicating that the Device can be power managed - ie, put into a power save  
    ' state.  This boolean does not indicate that power management features are 
    ' currently enabled, or if enabled, what features are supported. Refer to the 
    ' PowerManagementCapabilities array for this information. If this boolean is false, the 
    ' integer value 1, for the string, "Not Supported", should be the only  
    ' entry in the PowerManagementCapabilities array.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("Boolean indicating that the Device can be power managed - ie, put into a power save state. This boolean does not indicate that power management features are currently enabled, or if enabled, what features are supported. Refer to the PowerManagementCapabilities array for this information. If this boolean is false, the integer value 1, for the string, ""Not Supported"", should be the only entry in the PowerManagementCapabilities array.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property PowerManagementSupported() As Boolean
        Get
            If (Me.curObj("PowerManagementSupported") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(Me.curObj("PowerManagementSupported"), Boolean)
            End If
        End Get
    End Property

    ' Indicates whether the Resolution property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsResolutionNull() As Boolean
        Get
            If (Me.curObj("Resolution") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' Resolution indicates the ability of the sensor to resolve differences in the 
    ' measured property.  This value may vary depending on whether the device is linear 
    ' over its dynamic range.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("Resolution indicates the ability of the sensor to resolve differences in the measured property.  This value may vary depending on whether the device is linear over its dynamic range.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property Resolution() As UInteger
        Get
            If (Me.curObj("Resolution") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' Same exact-type rule as LastErrorCode: only a boxed UInteger passes
                ' DirectCast.
                Return DirectCast(Me.curObj("Resolution"), UInteger)
            End If
        End Get
    End Property

    ' The Status property is a string indicating the current status of  
    ' the object. Various operational and non-operational statuses can be defined. 
    ' Operational statuses are "OK", "Degraded" and "Pred Fail". "Pred Fail" 
    ' indicates that an element may be functioning properly but predicting a 
    ' failure in the near future. An example is a SMART-enabled hard drive. Non-
    ' operational statuses can also be specified. These are "Error", "Starting", 
    ' "Stopping" and "Service". The latter, "Service", could apply during 
    ' mirror-resilvering of a disk, reload of a user permissions list, or other 
    ' administrative work. Not all such work is on-line, yet the managed element 
    ' is neither "OK" nor in one of the other states.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states.")> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property Status() As String
        Get
            Return CType(Me.curObj("Status"), String)
        End Get
    End Property

    ' Indicates whether the StatusInfo property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsStatusInfoNull() As Boolean
        Get
            If (Me.curObj("StatusInfo") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' StatusInfo is a string indicating whether the logical device is in an enabled (value = 3),  
    ' disabled (value = 4) or some other (1) or unknown (2) state.  If this property 
    ' does not apply to the logical device, the value, 5 ("Not Applicable"),  
    ' should be used.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("StatusInfo is a string indicating whether the logical device is in an enabled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this property does not apply to the logical device, the value, 5 (""Not Applicable""), should be used.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property StatusInfo() As StatusInfoValues
        Get
            If (Me.curObj("StatusInfo") Is Nothing) Then
                ' A null StatusInfo becomes 0, which is INVALID_ENUM_VALUE.
                Return CType(System.Convert.ToInt32(0), StatusInfoValues)
            Else
                Return CType(System.Convert.ToInt32(Me.curObj("StatusInfo")), StatusInfoValues)
            End If
        End Get
    End Property

    ' The scoping System's CreationClassName.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("The scoping System's CreationClassName.")> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property SystemCreationClassName() As String
        Get
            Return CType(Me.curObj("SystemCreationClassName"), String)
        End Get
    End Property

    ' The scoping System's Name.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("The scoping System's Name.")> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property SystemName() As String
        Get
            Return CType(Me.curObj("SystemName"), String)
        End Get
    End Property

    ' Indicates whether the Tolerance property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsToleranceNull() As Boolean
        Get
            If (Me.curObj("Tolerance") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' Indicates the tolerance of the sensor for the measured property. Tolerance, along 
    ' with resolution and accuracy, is used to calculate the actual value of the 
    ' measured physical property.  Tolerance may vary depending on whether the device 
    ' is linear over its dynamic range.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("Indicates the tolerance of the sensor for the measured property. Tolerance, along with resolution and accuracy, is used to calculate the actual value of the measured physical property.  Tolerance may vary depending on whether the device is linear over its dynamic range.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property Tolerance() As Integer
        Get
            If (Me.curObj("Tolerance") Is Nothing) Then
                Return 0
            Else
                Return CType(Me.curObj("Tolerance"), Integer)
            End If
        End Get
    End Property

    ' Indicates whether the UpperThresholdCritical property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsUpperThresholdCriticalNull() As Boolean
        Get
            If (Me.curObj("UpperThresholdCritical") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' The sensor's threshold values specify the ranges (min and max values) for determining 
    ' whether the Sensor is operating under Normal, NonCritical, Critical or Fatal 
    ' conditions.  If the CurrentReading is between UpperThresholdCritical and 
    ' UpperThresholdFatal, then the CurrentState is Critical.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("The sensor's threshold values specify the ranges (min and max values) for determining whether the Sensor is operating under Normal, NonCritical, Critical or Fatal conditions. If the CurrentReading is between UpperThresholdCritical and UpperThresholdFatal, then the CurrentState is Critical.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property UpperThresholdCritical() As Integer
        Get
            If (Me.curObj("UpperThresholdCritical") Is Nothing) Then
                Return 0
            Else
                Return CType(Me.curObj("UpperThresholdCritical"), Integer)
            End If
        End Get
    End Property

    ' Indicates whether the UpperThresholdFatal property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsUpperThresholdFatalNull() As Boolean
        Get
            If (Me.curObj("UpperThresholdFatal") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' The sensor's threshold values specify the ranges (min and max values) for determining 
    ' whether the Sensor is operating under Normal, NonCritical, Critical or Fatal 
    ' conditions.  If the CurrentReading is above UpperThresholdFatal, then the 
    ' CurrentState is Fatal.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("The sensor's threshold values specify the ranges (min and max values) for determining whether the Sensor is operating under Normal, NonCritical, Critical or Fatal conditions. If the CurrentReading is above UpperThresholdFatal, then the CurrentState is Fatal.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property UpperThresholdFatal() As Integer
        Get
            If (Me.curObj("UpperThresholdFatal") Is Nothing) Then
                Return 0
            Else
                Return CType(Me.curObj("UpperThresholdFatal"), Integer)
            End If
        End Get
    End Property

    ' Indicates whether the UpperThresholdNonCritical property is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsUpperThresholdNonCriticalNull() As Boolean
        Get
            If (Me.curObj("UpperThresholdNonCritical") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ' The sensor's threshold values specify the ranges (min and max values) for 
    ' determining whether the Sensor is operating under Normal, NonCritical, 
    ' Critical or Fatal conditions.  If the CurrentReading is between 
    ' LowerThresholdNonCritical and UpperThresholdNonCritical, then the Sensor is 
    ' reporting a normal value.  If the CurrentReading is between 
    ' UpperThresholdNonCritical and UpperThresholdCritical, then the CurrentState 
    ' is NonCritical.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <DescriptionAttribute("The sensor's threshold values specify the ranges (min and max values) for determining whether the Sensor is operating under Normal, NonCritical, Critical or Fatal conditions. If the CurrentReading is between LowerThresholdNonCritical and UpperThresholdNonCritical, then the Sensor is reporting a normal value. If the CurrentReading is between UpperThresholdNonCritical and UpperThresholdCritical, then the CurrentState is NonCritical.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public ReadOnly Property UpperThresholdNonCritical() As Integer
        Get
            If (Me.curObj("UpperThresholdNonCritical") Is Nothing) Then
                Return 0
            Else
                Return CType(Me.curObj("UpperThresholdNonCritical"), Integer)
            End If
        End Get
    End Property

    ' Helper function to check proper path.
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' A path that names the class directly passes without contacting WMI. The comparison
        ' ignores case and is culture-invariant, so "win32_voltageprobe" also matches.
        If (Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            ' Any other class name, such as a subclass, forces the object to be fetched so
            ' that its __CLASS and __DERIVATION can be read. This needs a working connection
            ' to the scope.
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ' Helper function to check for proper class.
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If (Not (theObj) Is Nothing) AndAlso _
            (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            ' __DERIVATION lists the superclass chain, so instances of classes derived from
            ' Win32_VoltageProbe are accepted as well.
            Dim arrClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (Not (arrClasses) Is Nothing) Then
                Dim i As Integer = 0
                Do While (i < arrClasses.Length)
                    If (String.Compare(CType(arrClasses.GetValue(i), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                    i = (i + 1)
                Loop
            End If
        End If
        ' Reached when neither the class nor any ancestor matches. Every caller turns this
        ' result into ArgumentException("Class name does not match.").
        Return False
    End Function

    ' Functions returning property null status to be used during Serialization.
    ' If returns 'true' , property will be serialized.
    Private Function ShouldSerializeAccuracy() As Boolean
        ' These methods are found by the ShouldSerialize<Property> naming convention even
        ' though they are Private. Designer serialization and WMIValueTypeConverter.ConvertTo
        ' both rely on them, so a property renamed without its method loses the pairing.
        If (Me.IsAccuracyNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeAvailability() As Boolean
        If (Me.IsAvailabilityNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
        If (Me.IsConfigManagerErrorCodeNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
        If (Me.IsConfigManagerUserConfigNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeCurrentReading() As Boolean
        If (Me.IsCurrentReadingNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeErrorCleared() As Boolean
        If (Me.IsErrorClearedNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    ' Converts a given DMTF datetime string to a System.DateTime object.
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As Date
        ' A field written as asterisks keeps the matching part of Date.MinValue, so a fully
        ' starred string comes out as year 1, month 1, day 1 at midnight.
        Dim initializer As Date = Date.MinValue
        Dim year As Integer = initializer.Year
        Dim month As Integer = initializer.Month
        Dim day As Integer = initializer.Day
        Dim hour As Integer = initializer.Hour
        Dim minute As Integer = initializer.Minute
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim dtResult As Date = Date.MinValue
        Dim tempString As String = String.Empty
        ' Null and empty input throw the same ArgumentOutOfRangeException as a string of the
        ' wrong length.
        If (dmtf Is Nothing) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (dmtf.Length = 0) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        ' A DMTF datetime is exactly 25 characters: yyyymmddHHMMSS, a period, six microsecond
        ' digits, a sign and three offset-minute digits. Any other length is rejected before
        ' parsing starts.
        If (dmtf.Length <> 25) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        Try
            tempString = dmtf.Substring(0, 4)
            If (("****" <> tempString) = True) Then
                year = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(4, 2)
            If (("**" <> tempString) = True) Then
                month = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(6, 2)
            If (("**" <> tempString) = True) Then
                day = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(8, 2)
            If (("**" <> tempString) = True) Then
                hour = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(10, 2)
            If (("**" <> tempString) = True) Then
                minute = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(12, 2)
            If (("**" <> tempString) = True) Then
                second = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(15, 6)
            If (("******" <> tempString) = True) Then
                ' One microsecond is ten 100-nanosecond ticks, so "000123" becomes 1230 ticks.
                ticks = (Long.Parse(tempString) * 10)
            End If
            If ((((((year < 0) OrElse (month < 0)) OrElse (day < 0)) OrElse (hour < 0)) OrElse (minute < 0)) OrElse (minute < 0)) Then
                Throw New System.ArgumentOutOfRangeException
            End If
            If ((second < 0) OrElse (ticks < 0)) Then
                Throw New System.ArgumentOutOfRangeException
            End If
        Catch e As Exception
            ' Any parse failure, such as non-digit characters or a negative field, reaches the
            ' caller as ArgumentOutOfRangeException, so callers handle one exception type.
            Throw New System.ArgumentOutOfRangeException
        End Try
        ' This constructor runs outside the Try. A field that parses but is out of range, for
        ' example month 13, still throws ArgumentOutOfRangeException, raised by Date itself.
        dtResult = New Date(year, month, day, hour, minute, second, 0)
        dtResult = dtResult.AddTicks(ticks)
        Dim tempDateTime As Date = dtResult
        ' GetUtcOffset is asked about the parsed value as if it were already local time. The
        ' offset used is therefore the one in force at that instant, daylight saving included,
        ' not the offset at the moment of the call.
        Dim utcOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(tempDateTime)
        Dim dmtfOffsetInMinutes As Integer = 0
        Dim differenceInMinutes As Long = 0
        ' Ticks divided by ticks per minute; a +2 hour offset gives 72,000,000,000 /
        ' 600,000,000 = 120.
        Dim utcOffsetInMinutes As Long = (utcOffset.Ticks / TimeSpan.TicksPerMinute)
        ' Characters 22-24 hold the offset size in minutes. "***" means no offset was
        ' recorded, and the value is then returned unshifted, as local time.
        tempString = dmtf.Substring(22, 3)
        If (tempString <> "***") Then
            ' Reads again from index 21 so the sign is part of the number; "-300" parses to
            ' -300 minutes.
            tempString = dmtf.Substring(21, 4)
            Try
                dmtfOffsetInMinutes = Integer.Parse(tempString)
            Catch e As Exception
                Throw New System.ArgumentOutOfRangeException
            End Try
            ' Shifts the value from the offset written in the string to the local offset.
            ' Example: a string ending "+060", read where the local offset is +120 minutes,
            ' gives 120 - 60 = 60, so one hour is added.
            differenceInMinutes = (utcOffsetInMinutes - dmtfOffsetInMinutes)
            tempDateTime = tempDateTime.AddMinutes(CType(differenceInMinutes, Double))
        End If
        Return tempDateTime
    End Function

    ' Converts a given System.DateTime object to a DMTF datetime string.
    Public Shared Function ToDmtfDateTime(ByVal [date] As Date) As String
        ' Builds the 25-character form that ToDateTime reads back, stamped with the local UTC
        ' offset in force at the given date.
        Dim tempString As String = System.String.Empty
        Dim utcOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim utcOffsetInMinutes As Long = (utcOffset.Ticks / TimeSpan.TicksPerMinute)
        ' Three digits hold at most 999 minutes of offset. Beyond that the value is converted
        ' to UTC and labelled +000 so the field stays valid.
        If (System.Math.Abs(utcOffsetInMinutes) > 999) Then
            [date] = [date].ToUniversalTime
            tempString = "+000"
        Else
            If (utcOffset.Ticks >= 0) Then
                ' A positive offset is written as "+" and zero-padded minutes: +60 becomes
                ' "+060" and +330 stays "+330".
                tempString = String.Concat("+", _
                        CType((utcOffset.Ticks / TimeSpan.TicksPerMinute), String).PadLeft(3, "0"c))
            Else
                tempString = CType(utcOffsetInMinutes, String)
                ' For a negative offset the digits after the minus sign are padded, so -300
                ' gives "-300" and -60 gives "-060".
                tempString = String.Concat("-", tempString.Substring(1, (tempString.Length - 1)).PadLeft(3, "0"c))
            End If
        End If
        Dim dmtfDateTime As String = System.String.Empty
        Dim strValue As String = System.String.Empty
        strValue = CType([date].Year, String)
        dmtfDateTime = String.Concat(dmtfDateTime, strValue.PadLeft(4, "0"c))
        strValue = CType([date].Month, String)
        dmtfDateTime = String.Concat(dmtfDateTime, strValue.PadLeft(2, "0"c))
        strValue = CType([date].Day, String)
        dmtfDateTime = String.Concat(dmtfDateTime, strValue.PadLeft(2, "0"c))
        strValue = CType([date].Hour, String)
        dmtfDateTime = String.Concat(dmtfDateTime, strValue.PadLeft(2, "0"c))
        strValue = CType([date].Minute, String)
        dmtfDateTime = String.Concat(dmtfDateTime, strValue.PadLeft(2, "0"c))
        strValue = CType([date].Second, String)
        dmtfDateTime = String.Concat(dmtfDateTime, strValue.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ".")
        Dim dtTemp As Date = New Date([date].Year, _
                    [date].Month, _
                    [date].Day, _
                    [date].Hour, _
                    [date].Minute, _
                    [date].Second, _
                    0)
        ' Sub-second ticks times 1000, divided by ticks per millisecond, equals ticks / 10,
        ' the microsecond count. 1234560 leftover ticks give 123456.
        Dim microsec As Long = ((([date].Ticks - dtTemp.Ticks) _
                                * 1000) \ TimeSpan.TicksPerMillisecond)
        strValue = CType(microsec, String)
        ' Keeps the microsecond field at six characters so the whole string stays 25 long, the
        ' length ToDateTime requires.
        If (strValue.Length > 6) Then
            strValue = strValue.Substring(0, 6)
        End If
        dmtfDateTime = String.Concat(dmtfDateTime, strValue.PadLeft(6, "0"c))
        ' The offset goes last, after the microseconds, matching where ToDateTime reads the
        ' sign (index 21) and the minutes (22-24).
        dmtfDateTime = String.Concat(dmtfDateTime, tempString)
        Return dmtfDateTime
    End Function

    ' Functions returning property null status to be used during Serialization.
    ' If returns 'true' , property will be serialized.
    Private Function ShouldSerializeInstallDate() As Boolean
        ' Same rule as above: a property whose WMI value is null is neither serialized nor
        ' displayed.
        If (Me.IsInstallDateNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeIsLinear() As Boolean
        If (Me.IsIsLinearNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeLastErrorCode() As Boolean
        If (Me.IsLastErrorCodeNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeLowerThresholdCritical() As Boolean
        If (Me.IsLowerThresholdCriticalNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeLowerThresholdFatal() As Boolean
        If (Me.IsLowerThresholdFatalNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeLowerThresholdNonCritical() As Boolean
        If (Me.IsLowerThresholdNonCriticalNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeMaxReadable() As Boolean
        If (Me.IsMaxReadableNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeMinReadable() As Boolean
        If (Me.IsMinReadableNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeNominalReading() As Boolean
        If (Me.IsNominalReadingNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeNormalMax() As Boolean
        If (Me.IsNormalMaxNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeNormalMin() As Boolean
        If (Me.IsNormalMinNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializePowerManagementSupported() As Boolean
        If (Me.IsPowerManagementSupportedNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeResolution() As Boolean
        If (Me.IsResolutionNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeStatusInfo() As Boolean
        If (Me.IsStatusInfoNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeTolerance() As Boolean
        If (Me.IsToleranceNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeUpperThresholdCritical() As Boolean
        If (Me.IsUpperThresholdCriticalNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeUpperThresholdFatal() As Boolean
        If (Me.IsUpperThresholdFatalNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ShouldSerializeUpperThresholdNonCritical() As Boolean
        If (Me.IsUpperThresholdNonCriticalNull = False) Then
            Return True
        Else
            Return False
        End If
    End Function

    ' Method for committing the WMI object changes.
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public Sub CommitObject()
        ' Put writes the current property values back to WMI. For an embedded instance nothing
        ' is written.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ' Constructs the path for the object.
    Private Shared Function ConstructPath(ByVal keyDeviceID As String) As String
        ' Example: keyDeviceID ABC gives root\CimV2:Win32_VoltageProbe.DeviceID="ABC"; backslashes
        ' and quotes in the key are escaped.
        Dim strPath As String = "root\CimV2:Win32_VoltageProbe"
        strPath = String.Concat(strPath, ".DeviceID=", """", keyDeviceID.Replace("\", "\\").Replace("""", "\"""), """")
        Return strPath
    End Function

    ' Returns collection of all instances.
    Public Shared Function GetInstances() As VoltageProbeCollection
        ' The casts select the (ManagementScope, EnumerationOptions) overload. An untyped
        ' Nothing pair would match several two-argument overloads.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    ' <param name="condition">condition: condition used in the query.</param>
    Public Shared Function GetInstances(ByVal condition As String) As VoltageProbeCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    ' <param name="selectedProperties">selectedProperties: A list of the properties to be obtained from the WMI object.</param>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As VoltageProbeCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    ' <param name="condition">condition: condition used in the query.</param>
    ' <param name="selectedProperties">selectedProperties: A list of the properties to be obtained from the WMI object.</param>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As VoltageProbeCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    ' <param name="mgmtScope">mgmtScope: mgmtScope to be used for the search.</param>
    ' <param name="enumOptions">enumOptions: EnumerationOptions to be used for the search.</param>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As VoltageProbeCollection
        ' The scope is chosen in this order: the argument, then StaticScope, then a new local
        ' root\CimV2 scope.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath
        pathObj.ClassName = "Win32_VoltageProbe"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
        ' EnsureLocatable makes returned objects carry __PATH, __RELPATH and __SERVER, which
        ' later Put, Delete and method calls need. Options supplied by the caller are used
        ' unchanged.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = True
        End If
        ' Items become VoltageProbe only when they are enumerated or copied out of the
        ' collection.
        Return New VoltageProbeCollection(clsObject.GetInstances(enumOptions))
    End Function

    ' <param name="mgmtScope">mgmtScope: mgmtScope to be used for the search.</param>
    ' <param name="condition">condition: condition used in the query.</param>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As VoltageProbeCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    ' <param name="mgmtScope">mgmtScope: mgmtScope to be used for the search.</param>
    ' <param name="selectedProperties">selectedProperties: A list of the properties to be obtained from the WMI object.</param>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As VoltageProbeCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    ' <param name="mgmtScope">mgmtScope: mgmtScope to be used for the search.</param>
    ' <param name="condition">condition: condition used in the query.</param>
    ' <param name="selectedProperties">selectedProperties: A list of the properties to be obtained from the WMI object.</param>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As VoltageProbeCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' A null condition selects every instance and a null property list selects every
        ' property. The condition text goes into the WQL WHERE clause as given.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_VoltageProbe", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New VoltageProbeCollection(ObjectSearcher.Get)
    End Function

    ' Creates a new, unsaved instance of the WMI class.
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public Shared Function CreateInstance() As VoltageProbe
        ' Same fallback as GetInstances, minus the argument: StaticScope first, else a new
        ' local scope.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim mgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' Nothing is stored in WMI until CommitObject calls Put. CreateInstance returns a
        ' ManagementObject, so the bound, non-embedded constructor is used.
        Return New VoltageProbe(mgmtClass.CreateInstance)
    End Function

    ' Deletes the WMI object.
    <System.ComponentModel.BrowsableAttribute(True)> _
    Public Sub Delete()
        PrivateLateBoundObject.Delete()
    End Sub

    ' Invokes the Reset method of the WMI object.
    ' Returns 0 without invoking anything when the instance is embedded.
    Public Function Reset() As UInt32
        If (isEmbedded = False) Then
            Dim mParams As System.Management.ManagementBaseObject = Nothing
            ' Reset takes no input, so Nothing is passed as the in-parameters. The result is
            ' read from the ReturnValue out-parameter.
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Reset", mParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    ' Invokes the SetPowerState method of the WMI object with the given power state
    ' and time. Returns 0 without invoking anything when the instance is embedded.
    Public Function SetPowerState(ByVal PowerState As UInt16, ByVal Time As Date) As UInt32
        If (isEmbedded = False) Then
            Dim mParams As System.Management.ManagementBaseObject = Nothing
            ' GetMethodParameters supplies the in-parameter object for SetPowerState, which
            ' must be filled before the call.
            mParams = PrivateLateBoundObject.GetMethodParameters("SetPowerState")
            ' See PowerManagementCapabilities: 5 requests a power cycle, and is meaningful
            ' where Power_Cycling_Supported is listed.
            mParams("PowerState") = PowerState
            ' WMI datetime arguments are passed as DMTF strings, so the Date is converted with
            ' the local offset attached.
            mParams("Time") = ToDmtfDateTime(Time)
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetPowerState", mParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    ' Namespace of the WMI class.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    ' Name of the WMI class.
    Private Shared CreatedClassName As String = "Win32_VoltageProbe"

    ' Collection class to hold a collection of WMI objects
    Public Class VoltageProbeCollection
        Implements ICollection

        ' Private member to hold the ManagementObjectCollection
        Private ObjectCollection As ManagementObjectCollection

        ' Wraps the given ManagementObjectCollection.
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ' The collection is held by reference; Count and enumeration go to it on every
            ' call.
            ObjectCollection = objCollection
        End Sub

        ' Returns the count of objects inside the collection
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property

        ' Returns true if the collection is synchronized
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property

        ' Returns the collection object to be used for synchronization
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' The wrapper itself, not the inner collection, serves as the lock object.
                Return Me
            End Get
        End Property

        ' Copies the collection objects to the array.
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Slots first receive raw ManagementObjects and are then overwritten with
            ' VoltageProbe wrappers. The target array needs an element type that accepts both,
            ' such as Object.
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer = index
            Do While (nCtr < (index + ObjectCollection.Count))
                array.SetValue(New VoltageProbe(CType(array.GetValue(nCtr), ManagementObject)), nCtr)
                nCtr = (nCtr + 1)
            Loop
        End Sub

        ' Returns an enumerator that can be used to iterate through the collection.
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New VoltageProbeEnumerator(ObjectCollection.GetEnumerator)
        End Function

        ' Enumerator implementation for enumerating instances of the class.
        Public Class VoltageProbeEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read, so two reads of Current give
                    ' different VoltageProbe objects over the same ManagementObject.
                    Return New VoltageProbe(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    ' Class implementing a type converter for the value type property.
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As System.Type)
            ' TypeConverterAttribute creates this converter with the property's type. Each
            ' property therefore delegates to the standard converter for Integer, Boolean or
            ' its enum.
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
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

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' A property whose ShouldSerialize method reports a null WMI value is shown as an
            ' empty string, instead of the 0 or False its getter returns.
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                Return ""
            End If
            ' Everything else is handed unchanged to the converter for the property's own
            ' type.
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ' Embedded class to represent WMI system Properties.
    <System.ComponentModel.TypeConverterAttribute(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New()
            ' Holds the given object by reference, so every property is read live from it
            ' rather than from a snapshot.
            PrivateLateBoundObject = ManagedObject
        End Sub

        <System.ComponentModel.BrowsableAttribute(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <System.ComponentModel.BrowsableAttribute(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <System.ComponentModel.BrowsableAttribute(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <System.ComponentModel.BrowsableAttribute(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <System.ComponentModel.BrowsableAttribute(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <System.ComponentModel.BrowsableAttribute(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <System.ComponentModel.BrowsableAttribute(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The superclass chain that CheckIfProperClass searches when __CLASS alone
                ' does not match.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <System.ComponentModel.BrowsableAttribute(True)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <System.ComponentModel.BrowsableAttribute(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <System.ComponentModel.BrowsableAttribute(True)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class

    ' Enumeration for possible values of property: Availability
    Public Enum AvailabilityValues

        Other = 1

        Unknown = 2

        ' The device is running and has full power
        Running_Full_Power = 3

        ' The device is in a warning state
        Warning = 4

        ' The device is undergoing a test
        In_Test = 5

        Not_Applicable = 6

        Power_Off = 7

        Off_Line = 8

        Off_Duty = 9

        ' The device is in a degraded state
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
        ''' Not a WMI value: a null Availability is mapped to 0 and lands here.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum

    ' Enumeration for possible values of property: ConfigManagerErrorCode
    Public Enum ConfigManagerErrorCodeValues As Long

        ' This device is working properly. 
        This_device_is_working_properly_ = 0

        ' This device is not configured correctly. 
        This_device_is_not_configured_correctly_ = 1

        ' Windows cannot load the driver for this device. 
        Windows_cannot_load_the_driver_for_this_device_ = 2

        ' The driver for this device might be corrupted, or your system may be running low on memory or other resources. 
        The_driver_for_this_device_might_be_corrupted_or_your_system_may_be_running_low_on_memory_or_other_resources_ = 3

        ' This device is not working properly. One of its drivers or your registry might be corrupted. 
        This_device_is_not_working_properly_One_of_its_drivers_or_your_registry_might_be_corrupted_ = 4

        ' The driver for this device needs a resource that Windows cannot manage. 
        The_driver_for_this_device_needs_a_resource_that_Windows_cannot_manage_ = 5

        ' The boot configuration for this device conflicts with other devices. 
        The_boot_configuration_for_this_device_conflicts_with_other_devices_ = 6

        ' Cannot filter. 
        Cannot_filter_ = 7

        ' The driver loader for the device is missing. 
        The_driver_loader_for_the_device_is_missing_ = 8

        ' This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. 
        This_device_is_not_working_properly_because_the_controlling_firmware_is_reporting_the_resources_for_the_device_incorrectly_ = 9

        ' This device cannot start. 
        This_device_cannot_start_ = 10

        ' This device failed. 
        This_device_failed_ = 11

        ' This device cannot find enough free resources that it can use. 
        This_device_cannot_find_enough_free_resources_that_it_can_use_ = 12

        ' Windows cannot verify this device's resources. 
        Windows_cannot_verify_this_device_s_resources_ = 13

        ' This device cannot work properly until you restart your computer. 
        This_device_cannot_work_properly_until_you_restart_your_computer_ = 14

        ' This device is not working properly because there is probably a re-enumeration problem. 
        This_device_is_not_working_properly_because_there_is_probably_a_re_enumeration_problem_ = 15

        ' Windows cannot identify all the resources this device uses. 
        Windows_cannot_identify_all_the_resources_this_device_uses_ = 16

        ' This device is asking for an unknown resource type. 
        This_device_is_asking_for_an_unknown_resource_type_ = 17

        ' Reinstall the drivers for this device. 
        Reinstall_the_drivers_for_this_device_ = 18

        ' Failure using the VxD loader. 
        Failure_using_the_VxD_loader_ = 20

        ' Your registry might be corrupted. 
        Your_registry_might_be_corrupted_ = 19

        ' System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. 
        System_failure_Try_changing_the_driver_for_this_device_If_that_does_not_work_see_your_hardware_documentation_Windows_is_removing_this_device_ = 21

        ' This device is disabled. 
        This_device_is_disabled_ = 22

        ' System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. 
        System_failure_Try_changing_the_driver_for_this_device_If_that_doesn_t_work_see_your_hardware_documentation_ = 23

        ' This device is not present, is not working properly, or does not have all its drivers installed. 
        This_device_is_not_present_is_not_working_properly_or_does_not_have_all_its_drivers_installed_ = 24

        ' Windows is still setting up this device. 
        Windows_is_still_setting_up_this_device_ = 25

        ' Windows is still setting up this device. 
        Windows_is_still_setting_up_this_device_0 = 26

        ' This device does not have valid log configuration. 
        This_device_does_not_have_valid_log_configuration_ = 27

        ' The drivers for this device are not installed. 
        The_drivers_for_this_device_are_not_installed_ = 28

        ' This device is disabled because the firmware of the device did not give it the required resources. 
        This_device_is_disabled_because_the_firmware_of_the_device_did_not_give_it_the_required_resources_ = 29

        ' This device is using an Interrupt Request (IRQ) resource that another device is using. 
        This_device_is_using_an_Interrupt_Request_IRQ_resource_that_another_device_is_using_ = 30

        ' This device is not working properly because Windows cannot load the drivers required for this device. 
        This_device_is_not_working_properly_because_Windows_cannot_load_the_drivers_required_for_this_device_ = 31
    End Enum

    ' Enumeration for possible values of property: PowerManagementCapabilities
    Public Enum PowerManagementCapabilitiesValues

        ''' <summary>
        ''' Here 0 is a real capability code, Unknown, so this enum has no INVALID_ENUM_VALUE
        ''' member.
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

    ' Enumeration for possible values of property: StatusInfo
    Public Enum StatusInfoValues

        Other = 1

        Unknown = 2

        Enabled = 3

        Disabled = 4

        Not_Applicable = 5

        ''' <summary>
        ''' Not a WMI value: a null StatusInfo is mapped to 0 and lands here.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum
End Class
