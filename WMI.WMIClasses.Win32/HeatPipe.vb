' Wraps instances of the WMI class Win32_HeatPipe in the root\CimV2 namespace as a
' designer-friendly component with typed, read-only properties. Each wrapper holds one WMI object
' in curObj. That object is either a bound ManagementObject, which can be committed, deleted and
' have methods invoked, or an embedded ManagementBaseObject, which is read-only and for which
' scope, path and method calls are skipped. The shared GetInstances and CreateInstance pick a
' scope from their argument, then the shared StaticScope, then a fresh root\CimV2 scope, and
' HeatPipeCollection wraps their results one object at a time. Value-type properties turn WMI
' nulls into defaults and are paired with Is...Null checks, ShouldSerialize methods and
' WMIValueTypeConverter, so a property grid shows nulls as blanks. ToDateTime and ToDmtfDateTime
' convert between DMTF datetime strings and local DateTime values.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.Globalization

''' <summary>
''' Inherits Component so instances can sit on a design surface. Every constructor ends with curObj
''' set, and constructors given an object or a non-null path reject anything whose class is neither
''' Win32_HeatPipe nor derived from it.
''' </summary>
Public Class HeatPipe
    Inherits System.ComponentModel.Component

    ' Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    ' Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_HeatPipe"

    ' Private member variable to hold the ManagementScope which is used by the various
    ' methods.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    ''' <summary>
    ''' System-property view over the same WMI object as curObj; it is built once in each
    ''' constructor and SystemProperties returns it as is.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' Set only by the bound constructors and stays Nothing for an embedded wrapper; Scope, Path,
    ''' CommitObject, Reset and SetPowerState test isEmbedded before touching it.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject

    ''' <summary>
    ''' Stored and returned by AutoCommit only; every property in this class is read-only, and
    ''' CommitObject calls Put whatever this holds.
    ''' </summary>
    Private AutoCommitProp As Boolean = True

    ' The embedded WMI object, when this instance wraps one.
    Private embeddedObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' The object that every property getter and ManagementClassName read from:
    ''' PrivateLateBoundObject for a bound wrapper, embeddedObj for an embedded one.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor has run; it makes Scope and Path return
    ''' Nothing and turns CommitObject, Reset and SetPowerState into no-ops.
    ''' </summary>
    Private isEmbedded As Boolean = False

    '
    ' TypeConverter to handle null values for ValueType properties
    '
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        ''' <summary>
        ''' Converter for the property's declared type, found through TypeDescriptor; every member
        ''' except ConvertTo simply forwards to it.
        ''' </summary>
        Dim baseConverter As TypeConverter

        ''' <summary>
        ''' TypeDescriptor passes the declared property type here when it builds a converter named
        ''' by a TypeConverter attribute, e.g. Boolean for ActiveCooling or AvailabilityValues for
        ''' Availability.
        ''' </summary>
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New()

            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        ''' <summary>
        ''' The forwarding members keep the base type's behaviour for parsing, standard values and
        ''' editing; only how nulls are displayed differs.
        ''' </summary>
        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' The property descriptor's ShouldSerializeValue reaches this class's private
            ' ShouldSerializeX methods, which return False exactly when the WMI value is null. An
            ' empty string then shows a blank in a property grid instead of the False, 0 or enum
            ' default that the getter substitutes for null.
            If (Not (context) Is Nothing) AndAlso (Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance))) Then
                Return ""
            End If

            ' A non-null value, or a call with no context, converts normally through the base
            ' type's converter.
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    '
    ' Summary of ManagementSystemProperties.
    '
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        ''' <summary>
        ''' The WMI object whose system properties are read; it is the same reference the outer
        ''' wrapper holds in curObj.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [GENUS]() As Integer
            Get
                ' Each getter indexes the object by the double-underscore system property name on
                ' every call and casts the result; nothing is cached.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                ' __CLASS is the same value that ManagementClassName and CheckIfProperClass read
                ' from the wrapped object.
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
                ' __DERIVATION lists the ancestor class names, the same list CheckIfProperClass
                ' searches in order to accept derived classes.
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

    '
    ' Constructors
    '
    Public Sub New()
        ' With no path there is no class check and the ManagementObject is created unbound; it
        ' gets a target only when Path or Scope is set later.
        Me.New(Nothing, Nothing, Nothing)
    End Sub

    Public Sub New(ByVal keyDeviceID As String)
        ' ConstructPath builds a full key path, e.g. DeviceID abc becomes
        ' root\CimV2:Win32_HeatPipe.DeviceID="abc"; a null keyDeviceID fails inside ConstructPath
        ' at its Replace call.
        Me.New(Nothing, New System.Management.ManagementPath(ConstructPath(keyDeviceID)), Nothing)
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyDeviceID As String)
        ' Uses the same key path as the one-argument form but binds in the given scope, while the
        ' path text itself still names root\CimV2.
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyDeviceID)), Nothing)
    End Sub

    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub

    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub

    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub

    ''' <summary>
    ''' Every path-based constructor ends here. The class check runs before any object is wrapped,
    ''' so ManagementClassName still sees curObj as Nothing and compares against Win32_HeatPipe.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        ' A path that names another class is not rejected outright: CheckIfProperClass then binds
        ' to that object and accepts it if Win32_HeatPipe appears among its ancestors.
        If ((Not (path) Is Nothing) _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If

        ' The ManagementObject is built from scope, path and options; System.Management binds it
        ' lazily, so a bad path usually shows up only when a property is first read.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' From here on, all property getters read this object.
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' VB picks this overload for ManagementObject arguments, such as those from CreateInstance,
    ''' CopyTo and the enumerator, and the result is a bound wrapper that can commit, delete and
    ''' invoke methods.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()

        ' Accepts the exact class or any subclass, comparing case-insensitively with the invariant
        ' culture.
        If CheckIfProperClass(theObject) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Any ManagementBaseObject that is not a ManagementObject lands here, e.g. an object held
    ''' inside another object's property. The wrapper can read it but has no scope, path or method
    ''' support.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()

        If CheckIfProperClass(theObject) = True Then
            ' PrivateLateBoundObject stays Nothing on this path, which is why the later members
            ' test isEmbedded first.
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    '
    ' Property: OriginatingNamespace returns the namespace of the WMI namespace in which the class
    ' resides.
    '
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A fixed value; unlike ManagementClassName, it never looks at the wrapped object.
            Return "root\CimV2"
        End Get
    End Property

    '
    ' Property: ManagementClassName contains the name of the WMI class from which this
    ' managed object class is generated. 
    '
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the fixed class name and replaces it with the wrapped object's __CLASS
            ' when one is available, so a wrapper around a subclass instance reports the subclass
            ' name.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                ' The object's ClassPath is checked first; if it has none, the fixed name is kept
                ' and __CLASS is not indexed.
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CStr(curObj("__CLASS"))
                    ' An unset __CLASS, as on a fresh unbound object, falls back to the fixed
                    ' name.
                    If ((strRet Is Nothing) _
                                OrElse (strRet Is System.String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    '
    ' Property: ManagementProperties that contains the WMI system properties for
    ' this instance of the managed object.
    '
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    '
    ' Property: LateBoundObject that contains the reference to the WMI 
    ' object (as ManagementObject) represented by this managed object.
    '
    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns whatever curObj holds, so the declared type is ManagementBaseObject even for
            ' bound wrappers; callers that need Put or InvokeMethod must check the runtime type.
            Return curObj
        End Get
    End Property

    '
    ' Property: Scope that represents the management scope (namespace) used for 
    ' WMI object management operations related to this managed object type.
    '
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded object has no scope of its own, so Nothing is returned rather than
            ' touching the unset PrivateLateBoundObject.
            If (isEmbedded) Then
                Return Nothing
            Else
                Return PrivateLateBoundObject.Scope
            End If
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            ' Setting the scope of an embedded wrapper is silently ignored; on a bound wrapper it
            ' is passed straight to the ManagementObject.
            If (Not (isEmbedded)) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    '
    ' Property: AutoCommit that represents whether the changes made to this managed object's property
    ' values will automatically be persisted in WMI.
    ' NOTE: This property is only used when a managed object is statically bound to a WMI object or
    ' when a non-key property is set on a management object that is bound using a GetInstances call.
    '
    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    '
    ' Property: Path that represents the ManagementPath used for WMI object management.
    '
    <BrowsableAttribute(True)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' As with Scope, an embedded wrapper reports no path.
            If (isEmbedded) Then
                Return Nothing
            Else
                Return PrivateLateBoundObject.Path
            End If
        End Get
        Set(ByVal value As System.Management.ManagementPath)
            If (Not (isEmbedded)) Then
                ' The check compares against ManagementClassName, which reflects the wrapped
                ' object's __CLASS when it has one. A bound wrapper can therefore be pointed only
                ' at a path of that class or of a class derived from it.
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New ArgumentException("Class name does not match.")
                End If

                ' Assigning to the existing ManagementObject keeps the same reference, so curObj
                ' and SystemProperties follow the new path.
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    '
    ' Property: StaticScope that represents the management scope (namespace) used for 
    ' static WMI object methods related to this managed object.
    '
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared across all instances and threads; GetInstances and CreateInstance read it
            ' whenever they are given no scope.
            Return statMgmtScope
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            ' Setting Nothing restores the default, in which each call builds a fresh root\CimV2
            ' scope.
            statMgmtScope = Value
        End Set
    End Property

#Region "Property Accessors"

    '
    ' Indicates whether a null value was assigned to this property.
    '
    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsActiveCoolingNull() As Boolean
        Get
            ' Each Is...Null member indexes the wrapped object afresh. It is the only way to tell
            ' a WMI null from a real False, 0 or zero-valued enum member in the paired getter.
            If (curObj("ActiveCooling") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' WMIValueTypeConverter together with ShouldSerializeActiveCooling makes a null value show
    ''' blank in a property grid rather than False.
    ''' </summary>
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Description("ActiveCooling is a boolean indicating that the cooling device provides active (as opposed to passive) cooling.")> _
    Public ReadOnly Property ActiveCooling() As Boolean
        Get
            If (curObj("ActiveCooling") Is Nothing) Then
                ' CType(Nothing, Boolean) is False, so null and False read the same here.
                Return CType(Nothing, Boolean)
            Else
                Return CType(curObj("ActiveCooling"), Boolean)
            End If
        End Get
    End Property

    '
    ' Indicates whether a null value was assigned to this property.
    '
    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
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
    ''' The enum starts at Other = 1 and counts up, so WMI value 3 maps to Running_Full_Power and 13
    ''' to Power_Save_Unknown, matching the description.
    ''' </summary>
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Description("The availability and status of the device.  For example, the Availability property indicates that the device is running and has full power (value=3), or is in a warning (4), test (5), degraded (10) or power save state (values 13-15 and 17). Regarding the power saving states, these are defined as follows: Value 13 (""Power Save - Unknown"") indicates that the device is known to be in a power save mode, but its exact status in this mode is unknown; 14 (""Power Save - Low Power Mode"") indicates that the device is in a power save state but still functioning, and may exhibit degraded performance; 15 (""Power Save - Standby"") describes that the device is not functioning but could be brought to full power 'quickly'; and value 17 (""Power Save - Warning"") indicates that the device is in a warning state, though also in a power save mode.")> _
    Public ReadOnly Property Availability() As AvailabilityValues
        Get
            If (curObj("Availability") Is Nothing) Then
                ' Null becomes 0, which is INVALID_ENUM_VALUE in AvailabilityValues.
                Return CType(Nothing, AvailabilityValues)
            Else
                ' Convert.ToInt32 accepts whatever boxed integer type WMI returns before the cast
                ' to the enum; a number with no matching member is kept as a bare value.
                Return CType(System.Convert.ToInt32(curObj("Availability")), AvailabilityValues)
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Description("The Caption property is a short textual description (one-line string) of the object.")> _
    Public ReadOnly Property Caption() As String
        Get
            ' Reference-type properties cast directly and return Nothing for a WMI null, so they
            ' need no Is...Null partner.
            Return CType(curObj("Caption"), String)
        End Get
    End Property

    '
    ' Indicates whether a null value was assigned to this property.
    '
    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
        Get
            If (curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Description("Indicates the Win32 Configuration Manager error code.  The following values may be returned: " & vbLf & "0" & vbTab & "This device is working properly. " & vbLf & "1" & vbTab & "This device is not configured correctly. " & vbLf & "2" & vbTab & "Windows cannot load the driver for this device. " & vbLf & "3" & vbTab & "The driver for this device might be corrupted, or your system may be running low on memory or other resources. " & vbLf & "4" & vbTab & "This device is not working properly. One of its drivers or your registry might be corrupted. " & vbLf & "5" & vbTab & "The driver for this device needs a resource that Windows cannot manage. " & vbLf & "6" & vbTab & "The boot configuration for this device conflicts with other devices. " & vbLf & "7" & vbTab & "Cannot filter. " & vbLf & "8" & vbTab & "The driver loader for the device is missing. " & vbLf & "9" & vbTab & "This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. " & vbLf & "10" & vbTab & "This device cannot start. " & vbLf & "11" & vbTab & "This device failed. " & vbLf & "12" & vbTab & "This device cannot find enough free resources that it can use. " & vbLf & "13" & vbTab & "Windows cannot verify this device's resources. " & vbLf & "14" & vbTab & "This device cannot work properly until you restart your computer. " & vbLf & "15" & vbTab & "This device is not working properly because there is probably a re-enumeration problem. " & vbLf & "16" & vbTab & "Windows cannot identify all the resources this device uses. " & vbLf & "17" & vbTab & "This device is asking for an unknown resource type. " & vbLf & "18" & vbTab & "Reinstall the drivers for this device. " & vbLf & "19" & vbTab & "Your registry might be corrupted. " & vbLf & "20" & vbTab & "Failure using the VxD loader. " & vbLf & "21" & vbTab & "System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. " & vbLf & "22" & vbTab & "This device is disabled. " & vbLf & "23" & vbTab & "System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. " & vbLf & "24" & vbTab & "This device is not present, is not working properly, or does not have all its drivers installed. " & vbLf & "25" & vbTab & "Windows is still setting up this device. " & vbLf & "26" & vbTab & "Windows is still setting up this device. " & vbLf & "27" & vbTab & "This device does not have valid log configuration. " & vbLf & "28" & vbTab & "The drivers for this device are not installed. " & vbLf & "29" & vbTab & "This device is disabled because the firmware of the device did not give it the required resources. " & vbLf & "30" & vbTab & "This device is using an Interrupt Request (IRQ) resource that another device is using. " & vbLf & "31" & vbTab & "This device is not working properly because Windows cannot load the drivers required for this device.")> _
    Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
        Get
            If (curObj("ConfigManagerErrorCode") Is Nothing) Then
                ' Null yields 0, which is also This_device_is_working_properly_; only
                ' IsConfigManagerErrorCodeNull tells the two apart.
                Return CType(Nothing, ConfigManagerErrorCodeValues)
            Else
                ' Convert.ToInt64 widens the boxed WMI integer to the enum's Long base; a code
                ' missing from the enum comes back as its bare number.
                Return CType(System.Convert.ToInt64(curObj("ConfigManagerErrorCode")), ConfigManagerErrorCodeValues)
            End If
        End Get
    End Property

    '
    ' Indicates whether a null value was assigned to this property.
    '
    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
        Get
            If (curObj("ConfigManagerUserConfig") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Description("Indicates whether the device is using a user-defined configuration.")> _
    Public ReadOnly Property ConfigManagerUserConfig() As Boolean
        Get
            If (curObj("ConfigManagerUserConfig") Is Nothing) Then
                ' Null and False both come back as False here.
                Return CType(Nothing, Boolean)
            Else
                Return CType(curObj("ConfigManagerUserConfig"), Boolean)
            End If
        End Get
    End Property

    '
    ' Property: CreationClassName that indicates the name of the class or the subclass used in the
    ' creation of an instance. When used with the other key properties of this class, this property
    ' allows all instances of this class and its subclasses to be uniquely identified. 
    '
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Description("CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified.")> _
    Public ReadOnly Property CreationClassName() As String
        Get
            Return CType(curObj("CreationClassName"), String)
        End Get
    End Property

    '
    ' Property: Description.
    '
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Description("The Description property provides a textual description of the object. ")> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property

    '
    ' Property: DeviceID.
    '
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Description("The DeviceID property contains a string identifying the heat pipe.")> _
    Public ReadOnly Property DeviceID() As String
        Get
            ' DeviceID is the key property that ConstructPath places into the object path.
            Return CType(curObj("DeviceID"), String)
        End Get
    End Property

    '
    ' Indicates whether a null value was assigned to this property.
    '
    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsErrorClearedNull() As Boolean
        Get
            If (curObj("ErrorCleared") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Description("ErrorCleared is a boolean property indicating that the error reported in LastErrorCode property is now cleared.")> _
    Public ReadOnly Property ErrorCleared() As Boolean
        Get
            ' As with the other Boolean getters, a null ErrorCleared reads as False.
            If (curObj("ErrorCleared") Is Nothing) Then
                Return CType(Nothing, Boolean)
            Else
                Return CType(curObj("ErrorCleared"), Boolean)
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Description("ErrorDescription is a free-form string supplying more information about the error recorded in LastErrorCode property, and information on any corrective actions that may be taken.")> _
    Public ReadOnly Property ErrorDescription() As String
        Get
            Return CType(curObj("ErrorDescription"), String)
        End Get
    End Property

    '
    ' Indicates whether a null value was assigned to this property.
    '
    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (curObj("InstallDate") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shown blank when null, through WMIValueTypeConverter and ShouldSerializeInstallDate.
    ''' </summary>
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.")> _
    Public ReadOnly Property InstallDate() As Date
        Get
            If (Not (curObj("InstallDate") Is Nothing)) Then
                ' WMI delivers datetime values as DMTF strings; ToDateTime parses the string into
                ' local time and throws ArgumentOutOfRangeException if it is malformed or of the
                ' wrong length.
                Return ToDateTime(CType(curObj("InstallDate"), String))
            Else
                ' Returning Nothing from a Date property yields the default Date value, so
                ' IsInstallDateNull must be used to detect a missing date.
                Return Nothing
            End If
        End Get
    End Property

    '
    ' Indicates whether a null value was assigned to this property.
    '
    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsLastErrorCodeNull() As Boolean
        Get
            If (curObj("LastErrorCode") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Description("LastErrorCode captures the last error code reported by the logical device.")> _
    Public ReadOnly Property LastErrorCode() As UInt32
        Get
            ' Null maps to 0 explicitly; only IsLastErrorCodeNull separates that from a reported
            ' 0.
            If (curObj("LastErrorCode") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' DirectCast needs the boxed value to be exactly UInt32, which is how
                ' System.Management boxes a WMI uint32; any other boxed type would throw
                ' InvalidCastException.
                Return DirectCast(curObj("LastErrorCode"), UInt32)
            End If
        End Get
    End Property

    '
    ' Property: Name.
    '
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Description("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.")> _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"), String)
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Description("Indicates the Win32 Plug and Play device ID of the logical device.  Example: *PNP030b")> _
    Public ReadOnly Property PNPDeviceID() As String
        Get
            Return CType(curObj("PNPDeviceID"), String)
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Description("Indicates the specific power-related capabilities of the logical device. The array values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-explanatory. The value, 3=""Enabled"" indicates that the power management features are currently enabled but the exact feature set is unknown or the information is unavailable. ""Power Saving Modes Entered Automatically"" (4) describes that a device can change its power state based on usage or other criteria. ""Power State Settable"" (5) indicates that the SetPowerState method is supported. ""Power Cycling Supported"" (6) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle"") and the Time parameter set to a specific date and time, or interval, for power-on.")> _
    Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
        Get
            ' The WMI array is read as a System.Array of numbers and converted element by element
            ' into a new enum array; a null property gives Nothing and an empty array gives an
            ' empty result.
            Dim arrData As System.Array = CType(curObj("PowerManagementCapabilities"), System.Array)
            If (arrData Is Nothing) Then
                Return Nothing
            End If
            ' An upper bound of Length - 1 gives exactly Length elements, e.g. a three-entry WMI
            ' array yields indexes 0 to 2.
            Dim arrEnumValues((arrData.Length) - 1) As PowerManagementCapabilitiesValues

            Dim i As Integer
            For i = 0 To arrData.Length - 1
                ' Each element goes through Convert.ToInt32 first because its boxed type differs
                ' from the enum's; value 5, for example, becomes Power_State_Settable.
                arrEnumValues(i) = CType(System.Convert.ToInt32(arrData.GetValue(i)), PowerManagementCapabilitiesValues)
            Next
            Return arrEnumValues
        End Get
    End Property

    '
    ' Indicates whether a null value was assigned to this property.
    '
    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
        Get
            If (curObj("PowerManagementSupported") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Description("Boolean indicating that the Device can be power managed - ie, put into a power save state. This boolean does not indicate that power management features are currently enabled, or if enabled, what features are supported. Refer to the PowerManagementCapabilities array for this information. If this boolean is false, the integer value 1, for the string, ""Not Supported"", should be the only entry in the PowerManagementCapabilities array.")> _
    Public ReadOnly Property PowerManagementSupported() As Boolean
        Get
            ' A null PowerManagementSupported reads as False, the same as a real False.
            If (curObj("PowerManagementSupported") Is Nothing) Then
                Return CType(Nothing, Boolean)
            Else
                Return CType(curObj("PowerManagementSupported"), Boolean)
            End If
        End Get
    End Property

    '
    ' Property: Status.
    '
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Description("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states.")> _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"), String)
        End Get
    End Property

    '
    ' Indicates whether a null value was assigned to this property.
    '
    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsStatusInfoNull() As Boolean
        Get
            If (curObj("StatusInfo") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Description("StatusInfo is a string indicating whether the logical device is in an enabled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this property does not apply to the logical device, the value, 5 (""Not Applicable""), should be used.")> _
    Public ReadOnly Property StatusInfo() As StatusInfoValues
        Get
            ' Other = 1 through Not_Applicable = 5 follow the WMI numbering, so 3 is Enabled; null
            ' becomes 0, which is INVALID_ENUM_VALUE.
            If (curObj("StatusInfo") Is Nothing) Then
                Return CType(Nothing, StatusInfoValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("StatusInfo")), StatusInfoValues)
            End If
        End Get
    End Property

    '
    ' Property: SystemCreationClassName.
    '
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <BrowsableAttribute(True)> _
    <Description("The scoping System's CreationClassName.")> _
    Public ReadOnly Property SystemCreationClassName() As String
        Get
            Return CType(curObj("SystemCreationClassName"), String)
        End Get
    End Property

    '
    ' Property: SystemName.
    '
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <BrowsableAttribute(True)> _
    <Description("The scoping System's Name.")> _
    Public ReadOnly Property SystemName() As String
        Get
            Return CType(curObj("SystemName"), String)
        End Get
    End Property

#End Region

    '
    ' Method declarations.
    '
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean

        ' Fast path: a path whose class name already matches, ignoring case, is accepted without
        ' contacting WMI.
        If (Not (path) Is Nothing) AndAlso _
            (0 = String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture)) Then
            Return True
        Else
            ' Otherwise the object at the path is created and its __CLASS and __DERIVATION are
            ' inspected, so a path naming a subclass of Win32_HeatPipe passes. Reading those
            ' properties binds to WMI and throws if the object cannot be reached.
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ''' <summary>
    ''' Object form of the check, used by the object constructors and by the path form above.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean

        ' Compares __CLASS to ManagementClassName case-insensitively with the invariant culture,
        ' so win32_heatpipe matches Win32_HeatPipe.
        If Not (theObj Is Nothing) AndAlso (0 = String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, True, CultureInfo.InvariantCulture)) Then
            Return True
        Else
            ' __DERIVATION holds the ancestor class names; finding ManagementClassName among them
            ' accepts a derived class whose own __CLASS differs.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If Not (parentClasses Is Nothing) Then
                Dim count As Integer
                For count = 0 To parentClasses.Length - 1
                    If (0 = String.Compare(CStr(parentClasses.GetValue(count)), Me.ManagementClassName, True, CultureInfo.InvariantCulture)) Then
                        Return True
                    End If
                Next
            End If
        End If

        ' Reached when neither the class nor any ancestor matched, or when the derivation list was
        ' absent.
        Return False
    End Function

    ''' <summary>
    ''' ShouldSerialize followed by a property name is the ComponentModel naming convention. The
    ''' property descriptor finds this private method by reflection to decide whether ActiveCooling
    ''' holds a value worth showing or persisting, and WMIValueTypeConverter blanks the value when
    ''' this returns False.
    ''' </summary>
    Private Function ShouldSerializeActiveCooling() As Boolean
        If (False = Me.IsActiveCoolingNull) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same pattern for Availability: it returns False exactly when the WMI value is null.
    ''' </summary>
    Private Function ShouldSerializeAvailability() As Boolean
        If (False = Me.IsAvailabilityNull) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
        If (False = Me.IsConfigManagerErrorCodeNull) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
        If (False = Me.IsConfigManagerUserConfigNull) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeErrorCleared() As Boolean
        If (False = Me.IsErrorClearedNull) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Parses a 25-character DMTF datetime, yyyymmddHHMMSS.mmmmmmsUUU, into a local DateTime. The
    ''' fields are read at fixed positions, a field of asterisks keeps DateTime.MinValue's
    ''' component, microseconds become ticks, and the result is shifted from the string's UTC offset
    ''' to the current local offset.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' MinValue supplies the fallback for each field left as asterisks: year 1, month 1, day 1,
        ' midnight.
        Dim initializer As DateTime = System.DateTime.MinValue

        Dim year As Integer = initializer.Year
        Dim month As Integer = initializer.Month
        Dim day As Integer = initializer.Day
        Dim hour As Integer = initializer.Hour
        Dim minute As Integer = initializer.Minute
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim returnValue As DateTime = System.DateTime.MinValue
        Dim tempString As String = String.Empty

        ' Null, empty and any length other than 25 are all rejected with
        ' ArgumentOutOfRangeException before parsing starts.
        If (dmtf Is Nothing) Then
            Throw New ArgumentOutOfRangeException()
        Else
            If (dmtf.Length = 0) Then
                Throw New ArgumentOutOfRangeException()
            Else
                If (dmtf.Length <> 25) Then
                    Throw New ArgumentOutOfRangeException()
                Else
                    ' Positions: 0-3 year, 4-5 month, 6-7 day, 8-9 hour, 10-11 minute, 12-13
                    ' second, 14 the dot, 15-20 microseconds, 21 the offset sign and 22-24 the
                    ' offset minutes.
                    Try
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
                            ' One microsecond is ten ticks, so a field of 000500 gives 5000 ticks,
                            ' which is half a millisecond.
                            ticks = (Int64.Parse(tempString) * 10)
                        End If

                        ' Int32.Parse accepts a leading minus sign, so negative fields are caught
                        ' explicitly here.
                        If ((((((((year < 0) _
                                    OrElse (month < 0)) _
                                    OrElse (day < 0)) _
                                    OrElse (hour < 0)) _
                                    OrElse (minute < 0)) _
                                    OrElse (minute < 0)) _
                                    OrElse (second < 0)) _
                                    OrElse (ticks < 0)) Then
                            Throw New ArgumentOutOfRangeException()
                        End If

                    Catch e As Exception
                        ' Every parse failure in the block, including the explicit range throw,
                        ' surfaces as a plain ArgumentOutOfRangeException with no inner exception.
                        Throw New ArgumentOutOfRangeException()
                    End Try

                    ' This runs outside the Try, so an impossible field such as month 13 throws
                    ' ArgumentOutOfRangeException from the DateTime constructor itself.
                    returnValue = New DateTime(year, month, day, hour, minute, second, 0)
                    returnValue = returnValue.AddTicks(ticks)

                    ' The local UTC offset is taken for the parsed moment itself, so daylight
                    ' saving applies as of that date rather than as of now.
                    Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(returnValue)
                    Dim UTCOffset As Integer = 0
                    Dim OffsetToBeAdjusted As Long = 0
                    ' Converts the offset to whole minutes: the / operator divides as Double and
                    ' CType rounds the result back to Long.
                    Dim OffsetMins As Long = CType((tickOffset.Ticks / TimeSpan.TicksPerMinute), Long)

                    ' Only the three digits are tested for asterisks; the parse below then takes
                    ' four characters so that the sign at position 21 is included, e.g. -300
                    ' parses to -300.
                    tempString = dmtf.Substring(22, 3)
                    If ("***" <> tempString) Then
                        tempString = dmtf.Substring(21, 4)
                        Try
                            UTCOffset = Int32.Parse(tempString)
                        Catch e As Exception
                            Throw New ArgumentOutOfRangeException()
                        End Try

                        ' Adding the local offset minus the source offset converts to local time.
                        ' A string at -300 read on a machine at +120 moves forward 420 minutes,
                        ' and an offset equal to the local one leaves the value unchanged.
                        OffsetToBeAdjusted = (OffsetMins - UTCOffset)
                        returnValue = returnValue.AddMinutes(OffsetToBeAdjusted)
                    End If

                    ' With an asterisk offset no adjustment is made, and the fields are taken as
                    ' already local.
                    Return returnValue
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Formats a DateTime as a 25-character DMTF string in the layout ToDateTime reads, stamped
    ''' with the current zone's offset for that moment. The fields of the value are written as
    ''' given, unless the offset is too large for three digits.
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim utcString As String = String.Empty
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CType((tickOffset.Ticks / TimeSpan.TicksPerMinute), Long)

        ' Three digits hold at most 999 minutes; beyond that the value is converted to UTC and
        ' stamped +000.
        If (System.Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                ' A zero or positive offset becomes a plus sign and three zero-padded digits, e.g.
                ' 60 minutes gives +060.
                utcString = String.Concat("+", CType((tickOffset.Ticks / TimeSpan.TicksPerMinute), Long).ToString.PadLeft(3, "0"c))
            Else
                Dim strTemp As String = OffsetMins.ToString
                ' For a negative offset the minus sign is cut off the number's text before padding
                ' and then put back, e.g. -90 gives -090.
                utcString = String.Concat("-", strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c))
            End If
        End If

        Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, "0"c)
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Month.ToString.PadLeft(2, "0"c))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Day.ToString.PadLeft(2, "0"c))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Hour.ToString.PadLeft(2, "0"c))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Minute.ToString.PadLeft(2, "0"c))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Second.ToString.PadLeft(2, "0"c))
        dmtfDateTime = String.Concat(dmtfDateTime, ".")

        ' Truncating to whole seconds leaves the sub-second part as the difference in ticks.
        Dim tempDate As New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' The leftover ticks times 1000, divided by 10000 ticks per millisecond, equal the ticks
        ' divided by ten, which is microseconds: 12345 ticks give 1234, written as 001234. The
        ' leftover is under one second, so the result stays below 1000000 and fits in six digits.
        Dim microsec As Long = ((([date].Ticks - tempDate.Ticks) * 1000) \ TimeSpan.TicksPerMillisecond)
        Dim strMicrosec As String = microsec.ToString
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        dmtfDateTime = String.Concat(dmtfDateTime, strMicrosec.PadLeft(6, "0"c))
        ' Date and time make 14 characters, the dot 1, the microseconds 6 and the offset 4, giving
        ' the 25 that ToDateTime expects.
        dmtfDateTime = String.Concat(dmtfDateTime, utcString)
        Return dmtfDateTime
    End Function

    Private Function ShouldSerializeInstallDate() As Boolean
        If (False = Me.IsInstallDateNull) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeLastErrorCode() As Boolean
        If (False = Me.IsLastErrorCodeNull) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializePowerManagementSupported() As Boolean
        If (False = Me.IsPowerManagementSupportedNull) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeStatusInfo() As Boolean
        If (False = Me.IsStatusInfoNull) Then
            Return True
        End If
        Return False
    End Function

    <BrowsableAttribute(True)> _
    Public Sub CommitObject()
        ' Only bound objects are written. Put sends the current property values to WMI, creating
        ' or updating the instance, while an embedded wrapper returns without doing anything.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' Builds a key path such as root\CimV2:Win32_HeatPipe.DeviceID="X". The id is inserted between
    ''' the double quotes, with backslashes and quotes escaped.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyDeviceID As String) As String

        Dim strPath As String = "root\CimV2:Win32_HeatPipe"
        ' Backslashes are doubled before quotes are escaped, so the backslash added in front of a
        ' quote is not doubled again: a"b\c becomes "a\"b\\c".
        strPath = String.Concat(strPath, (".DeviceID=" + ("""" + (keyDeviceID.Replace("\", "\\").Replace("""", "\""") + """"))))
        Return strPath
    End Function

    Public Shared Function GetInstances() As HeatPipeCollection
        ' The casts select the overload that takes a scope and options, because two bare Nothing
        ' arguments would be ambiguous among the two-argument overloads.
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    Public Shared Function GetInstances(ByVal condition As String) As HeatPipeCollection
        ' A lone string is treated as the query's WHERE condition.
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal selectedProperties() As String) As HeatPipeCollection
        ' A lone string array selects properties with no condition; its parameter type tells it
        ' apart from the condition overload.
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As HeatPipeCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As HeatPipeCollection

        ' Scope order: the argument, then the shared StaticScope, then a new scope on root\CimV2
        ' for the local machine.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim mgmtPath As New System.Management.ManagementPath
        ' The class path also names the namespace, but the scope chosen above decides the
        ' connection.
        mgmtPath.ClassName = "Win32_HeatPipe"
        mgmtPath.NamespacePath = "root\CimV2"
        Dim ClsObj As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)

        ' Caller-supplied options are used unchanged; only the default options set
        ' EnsureLocatable, so that each returned object carries a path usable by Put, Delete and
        ' method calls.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions()
            enumOptions.EnsureLocatable = True
        End If

        ' The returned collection wraps each ManagementObject only as it is enumerated or copied.
        Return New HeatPipeCollection(ClsObj.GetInstances(enumOptions))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As HeatPipeCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As HeatPipeCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As HeatPipeCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds a WQL SELECT on Win32_HeatPipe; a null condition means no WHERE
        ' clause and null selectedProperties means all properties.
        Dim objectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_HeatPipe", condition, selectedProperties))
        ' Unlike the options overload, this always uses fresh options with EnsureLocatable set,
        ' and it takes no other options.
        Dim enumOptions As New System.Management.EnumerationOptions()
        enumOptions.EnsureLocatable = True
        objectSearcher.Options = enumOptions
        ' objectSearcher.Get runs the query, and HeatPipeCollection wraps the results lazily.
        Return New HeatPipeCollection(objectSearcher.Get)
    End Function

    <BrowsableAttribute(True)> _
    Public Shared Function CreateInstance() As HeatPipe
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' Same scope fallback as GetInstances, using the namespace field instead of a literal.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New System.Management.ManagementPath(CreatedClassName)
        Dim ClsObj As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' CreateInstance returns a new ManagementObject that exists only in memory; the wrapper is
        ' bound, so CommitObject must be called to store it in WMI.
        Return New HeatPipe(ClsObj.CreateInstance)
    End Function

    <BrowsableAttribute(True)> _
    Public Sub Delete()
        ' Removes the bound instance from WMI through its ManagementObject.
        PrivateLateBoundObject.Delete()
    End Sub

    Public Function Reset() As UInt32
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' Reset takes no input parameters, so Nothing is passed; the WMI return code is read
            ' from the ReturnValue output property.
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Reset", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        End If
        ' An embedded wrapper gets 0 here without any WMI call.
        Return System.Convert.ToUInt32(0)
    End Function

    Public Function SetPowerState(ByVal PowerState As UInt16, ByVal Time As DateTime) As UInt32
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' GetMethodParameters fetches the method's input-parameter object from the class
            ' definition so the named parameters can be filled in.
            inParams = PrivateLateBoundObject.GetMethodParameters("SetPowerState")

            inParams("PowerState") = PowerState
            ' WMI datetime parameters travel as DMTF strings, so Time passes through
            ' ToDmtfDateTime, which also adds the local offset.
            inParams("Time") = ToDmtfDateTime(Time)

            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        End If
        ' As with Reset, an embedded wrapper gets 0 without invoking anything.
        Return System.Convert.ToUInt32(0)
    End Function

    '
    ' Enumerator implementation to enable collections.
    '
    Public Class HeatPipeCollection
        Implements ICollection

        ''' <summary>
        ''' Holds the raw search or enumeration result; nothing is converted until CopyTo or
        ''' enumeration.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                ' Counts the underlying ManagementObjectCollection directly.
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
                ' Locks on the wrapper itself rather than on the inner collection.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' The raw ManagementObjects are copied first. Then each copied slot, from index on,
            ' is replaced by a wrapper. The array therefore must hold both types, as an Object
            ' array does.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            ' Runs from index through index + Count - 1, exactly the slots
            ' ManagementObjectCollection.CopyTo filled; e.g. index 2 and Count 3 rewrap slots 2, 3
            ' and 4.
            For i = index To index + ObjectCollection.Count - 1
                array.SetValue(New HeatPipe(CType(array.GetValue(i), System.Management.ManagementObject)), i)
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' The new enumerator sits on the inner collection's own enumerator, so MoveNext and
            ' Reset act on the WMI results directly.
            Return New HeatPipeCollection.HeatPipeEnumerator(ObjectCollection.GetEnumerator)
        End Function

        ''' <summary>
        ''' Adapts a ManagementObjectEnumerator to a plain IEnumerator that yields HeatPipe
        ''' wrappers.
        ''' </summary>
        Public Class HeatPipeEnumerator
            Implements IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new HeatPipe, with its class check, is built on every read of Current, so
                    ' two reads return distinct wrappers over the same WMI object; the cast
                    ' selects the bound-object constructor.
                    Return New HeatPipe(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' Numeric values mirror the WMI Availability codes: Other is 1 and each later member is one
    ''' higher, up to Quiesced at 21. INVALID_ENUM_VALUE takes 0, which is what a null Availability
    ''' produces.
    ''' </summary>
    Public Enum AvailabilityValues
        ' The following enumeration is used to define Availability
        Other = 1
        Unknown
        Running_Full_Power
        Warning
        In_Test
        Not_Applicable
        Power_Off
        Off_Line
        Off_Duty
        Degraded
        Not_Installed
        Install_Error
        Power_Save_Unknown
        Power_Save_Low_Power_Mode
        Power_Save_Standby
        Power_Cycle
        Power_Save_Warning
        Paused
        Not_Ready
        Not_Configured
        Quiesced
        INVALID_ENUM_VALUE = 0
    End Enum

    ''' <summary>
    ''' Long-based so that ConfigManagerErrorCode can convert with Convert.ToInt64; every member has
    ''' an explicit value, so the order of the list does not matter.
    ''' </summary>
    Public Enum ConfigManagerErrorCodeValues As Long
        ' The following enumeration contains the Win32 Configuration Manager 
        ' Error Codes.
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
        ''' Listed before 19 but still valued 20, because all values here are explicit.
        ''' </summary>
        Failure_using_the_VxD_loader_ = 20
        Your_registry_might_be_corrupted_ = 19
        System_failure_Try_changing_the_driver_for_this_device_If_that_does_not_work_see_your_hardware_documentation_Windows_is_removing_this_device_ = 21
        This_device_is_disabled_ = 22
        System_failure_Try_changing_the_driver_for_this_device_If_that_doesn_t_work_see_your_hardware_documentation_ = 23
        This_device_is_not_present_is_not_working_properly_or_does_not_have_all_its_drivers_installed_ = 24
        Windows_is_still_setting_up_this_device_ = 25
        ''' <summary>
        ''' Codes 25 and 26 share a description, and the suffix 0 keeps the member names distinct.
        ''' </summary>
        Windows_is_still_setting_up_this_device_0 = 26
        This_device_does_not_have_valid_log_configuration_ = 27
        The_drivers_for_this_device_are_not_installed_ = 28
        This_device_is_disabled_because_the_firmware_of_the_device_did_not_give_it_the_required_resources_ = 29
        This_device_is_using_an_Interrupt_Request_IRQ_resource_that_another_device_is_using_ = 30
        This_device_is_not_working_properly_because_Windows_cannot_load_the_drivers_required_for_this_device_ = 31
    End Enum

    ''' <summary>
    ''' Starts at Unknown = 0, so each member equals its position, from Not_Supported at 1 to
    ''' Timed_Power_On_Supported at 7. There is no INVALID member; a null array is signalled only by
    ''' Nothing.
    ''' </summary>
    Public Enum PowerManagementCapabilitiesValues
        ' The following enumeration indicates the supported power-related 
        ' capabilities of the logical device. 
        Unknown = 0
        Not_Supported
        Disabled
        Enabled
        Power_Saving_Modes_Entered_Automatically
        Power_State_Settable
        Power_Cycling_Supported
        Timed_Power_On_Supported
    End Enum

    ''' <summary>
    ''' Other = 1 through Not_Applicable = 5 follow the WMI StatusInfo codes; INVALID_ENUM_VALUE is
    ''' 0, the value a null StatusInfo produces.
    ''' </summary>
    Public Enum StatusInfoValues
        ' The following enumeration is used to define StatusInfo
        Other = 1
        Unknown
        Enabled
        Disabled
        Not_Applicable
        INVALID_ENUM_VALUE = 0
    End Enum
End Class
