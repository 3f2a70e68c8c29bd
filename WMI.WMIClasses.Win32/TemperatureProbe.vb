Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

''' The <c>Win32_TemperatureProbe</c> class represents the properties and methods of a temperature probe.
'''<remarks> A temperature probe is distinguished from the temperature sensor as that portion of the monitoring unit that is able to directly read the state of an external physical property. A probe may be as simple as an analog reading, or a more complex object providing a numeric sensor reading.</remarks>
Public Class TemperatureProbe
    Inherits System.ComponentModel.Component

    ''' Private property to hold the embedded property representing the WMI object
    Private PrivateSystemProperties As ManagementSystemProperties

    ''' Private property to hold the WMI object which represents the WMI object
    Private PrivateLateBoundObject As ManagementObject

    ''' Private property to hold the AutoCommit value
    Private AutoCommitProp As Boolean = True

    ''' The Namespace the object resides in
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    ''' The ClassPath the object resides in
    Private Shared CreatedClassName As String = "Win32_TemperatureProbe"

    ''' Private member variable to hold the ManagementScope which is used by the various methods.
    Private Shared statMgmtScope As ManagementScope = Nothing

    '''The embedded WMI object
    Private embeddedObj As ManagementBaseObject

    '''The current WMI object used
    Private curObj As ManagementBaseObject

    '''Flag indicating if the object is an embedded object.
    Private isEmbedded As Boolean = False

    ''' Collection of specific WMI objects that can be traversed with an enumerator.
    Public Class TemperatureProbeCollection
        Implements ICollection
        ''' <summary>
        ''' Holds the raw result of a query or class enumeration. Each item is turned into a
        ''' TemperatureProbe only when it is read.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection

        '''Count property to return the number of objects in the collection
        ReadOnly Property Count As Integer Implements ICollection.Count
            Get
                ' ManagementObjectCollection counts by walking its results, so this can be
                ' slow on a large result set.
                Return ObjectCollection.Count
            End Get
        End Property

        '''Property indicating if the collection is synchronized or not
        ReadOnly Property IsSynchronized As Boolean Implements ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property

        '''Finds the root object for the sync object
        ReadOnly Property SyncRoot As Object Implements ICollection.SyncRoot
            Get
                ' Returns this wrapper, not the underlying collection, so locking on it does
                ' not lock the ManagementObjectCollection.
                Return Me
            End Get
        End Property

        '''Method used to copy the items of the collection to an array.
        '''<param name='array'>Array to copy the items to</param>
        '''<param name='index'>Index in array to copy the items to</param>
        Sub CopyTo(array As System.Array, index As Integer) Implements ICollection.CopyTo
            ' The raw objects are copied in first and then replaced by wrappers in place. The
            ' target array must therefore accept both ManagementObject and TemperatureProbe
            ' values, such as an Object array.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer = 0
            For i = index To index + ObjectCollection.Count - 1
                array.SetValue(New TemperatureProbe(CType(array.GetValue(i), ManagementObject)), i)
            Next i
        End Sub

        '''Constructor for creating the collection based on the ManagementObjectCollection passed
        '''<param name='objCollection'>ManagementObjectCollection that represents a group of WMI objects</param>
        Public Sub New(objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

        '''IEnumerator implementation for this collection allowing this to be used in a 'foreach' type scenario.
        '''<returns>Enumerator object for the collection</returns>
        Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Wrapping the enumerator lets For Each over this collection yield
            ' TemperatureProbe items instead of raw WMI objects.
            Return New TemperatureProbeEnumerator(ObjectCollection.GetEnumerator)
        End Function

        '''IEnumerator implementation for this collection allowing this to be used in a 'foreach' type scenario.
        Public Class TemperatureProbeEnumerator
            Implements IEnumerator
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            Public Sub New(objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            '''Implementation of Current to return the strongly typed item from the actual collection based on the position of the iterator
            ReadOnly Property Current As Object Implements IEnumerator.Current
                Get
                    ' Every read of Current builds a new wrapper. The wrapper is bound because
                    ' the item is cast to ManagementObject.
                    Return New TemperatureProbe(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            '''Move to the next item in the collection
            Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function

            '''Resets the iteration
            Sub Reset() Implements IEnumerator.Reset
                ' Restarts the underlying enumeration. Whether that works depends on the
                ' options the collection was obtained with.
                ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    ''' Class that defines the management system properties and maps them to underlying WMI properties
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        ''' <summary>
        ''' A read-only view of the WMI system properties, whose names start with "__". Each
        ''' getter reads from the wrapped object at call time, so the values follow later
        ''' changes to that object.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject
        Public Sub New(ManagedObject As ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> _
        ReadOnly Property GENUS As Integer
            Get
                ' WMI sets __GENUS to 1 for a class and 2 for an instance.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <Browsable(True)> _
        ReadOnly Property [CLASS] As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <Browsable(True)> _
        ReadOnly Property SUPERCLASS As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <Browsable(True)> _
        ReadOnly Property DYNASTY As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        ''' <summary>
        ''' __RELPATH leaves out the server and namespace that __PATH includes.
        ''' </summary>
        <Browsable(True)> _
        ReadOnly Property RELPATH As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <Browsable(True)> _
        ReadOnly Property PROPERTY_COUNT As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <Browsable(True)> _
        ReadOnly Property DERIVATION As String()
            Get
                ' The ancestor class names of the object. CheckIfProperClass scans this list
                ' to accept subclasses.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(True)> _
        ReadOnly Property SERVER As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <Browsable(True)> _
        ReadOnly Property [NAMESPACE] As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <Browsable(True)> _
        ReadOnly Property PATH As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class

#Region ""
    ''' <summary>
    ''' Numbers match WMI's Availability codes. 0 has no WMI meaning here and is what the getter
    ''' returns for a missing value.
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
    ''' Based on Long to match the Int64 conversion in the ConfigManagerErrorCode getter.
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
    ''' Here 0 is a real WMI value, Unknown, and there is no separate invalid member.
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
    ''' As with AvailabilityValues, 0 is not a WMI code and stands for a missing value.
    ''' </summary>
    Public Enum StatusInfoValues
        Other = 1
        Unknown = 2
        Enabled = 3
        Disabled = 4
        Not_Applicable = 5
        INVALID_ENUM_VALUE = 0
    End Enum

    '''Traps WMI value types and converts them to usable value types
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        ''' <summary>
        ''' Wraps the standard converter for the property's type. Every call passes straight
        ''' through except ConvertTo.
        ''' </summary>
        Private baseConverter As TypeConverter
        ''' <summary>
        ''' When a converter named in TypeConverterAttribute has a constructor taking a Type,
        ''' the property descriptor calls it with the property's type. That is how baseType is
        ''' supplied.
        ''' </summary>
        Public Sub New(baseType As System.Type)
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(context As System.ComponentModel.ITypeDescriptorContext, destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function CreateInstance(context As System.ComponentModel.ITypeDescriptorContext, dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overrides Function GetCreateInstanceSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overrides Function GetProperties(context As System.ComponentModel.ITypeDescriptorContext, value As Object, attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overrides Function GetPropertiesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overrides Function GetStandardValues(context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As System.Type) As Object
            ' ShouldSerializeValue finds the private ShouldSerialize methods of this class by
            ' reflection. When one reports the WMI value as null, the grid shows this text
            ' instead of the 0 or False the getter falls back to. Calls without a context
            ' always go straight to the base converter.
            If (Not (context) Is Nothing) AndAlso Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
                Return "(Property values not initialized)"
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

#End Region

#Region "Constructors"
    '''<overload>Initializes a new instance of the <see cref="TemperatureProbe" /> class.</overload>
    '''<summary>Initializes a new instance of the <see cref="TemperatureProbe" /> class.</summary>
    Public Sub New()
        ' With no path, no class check runs, and the object stays unbound until Path is set.
        Me.New(Nothing, Nothing, Nothing)
    End Sub

    '''<summary>Initializes a new instance of the <see cref="TemperatureProbe" /> class.</summary>
    '''<param name='keyDeviceID'>The DeviceID key value for the object</param>
    Public Sub New(keyDeviceID As String)
        ' ConstructPath puts the key into a path that already names root\CimV2. No scope is
        ' passed, so StaticScope is not used here.
        Me.New(Nothing, New ManagementPath(ConstructPath(keyDeviceID)), Nothing)
    End Sub

    '''<summary>Initializes a new instance of the <see cref="TemperatureProbe" /> class.</summary>
    '''<param name='mgmtScope'>Management scope to be used with the moniker.</param>
    '''<param name='keyDeviceID'>The DeviceID key value for the object</param>
    Public Sub New(mgmtScope As ManagementScope, keyDeviceID As String)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyDeviceID)), Nothing)
    End Sub

    '''<summary>Initializes a new instance of the <see cref="TemperatureProbe" /> class.</summary>
    '''<param name='path'>Object path for this object</param>
    '''<param name='getOptions'>Options to be used while retrieving the object from WMI</param>
    Public Sub New(path As ManagementPath, getOptions As ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub

    '''<summary>Initializes a new instance of the <see cref="TemperatureProbe" /> class.</summary>
    '''<param name='mgmtScope'>Management scope to be used with the moniker.</param>
    '''<param name='path'>Object path for this object</param>
    Public Sub New(mgmtScope As ManagementScope, path As ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub

    '''<summary>Initializes a new instance of the <see cref="TemperatureProbe" /> class.</summary>
    '''<param name='path'>Object path for this object</param>
    Public Sub New(path As ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub

    '''<summary>Initializes a new instance of the <see cref="TemperatureProbe" /> class.</summary>
    '''<param name='mgmtScope'>Management scope to be used with the moniker.</param>
    '''<param name='path'>Object path for this object</param>
    '''<param name='getOptions'>Options to be used while retrieving the object from WMI</param>
    Public Sub New(mgmtScope As ManagementScope, path As ManagementPath, getOptions As ObjectGetOptions)
        MyBase.New()
        ' The class check runs only when a path is given, and it may fetch the object to
        ' decide. A mismatch throws before any field is set.
        If (Not (path) Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        ' The object is bound, not embedded, so Scope, Path, CommitObject, Reset and
        ' SetPowerState act on it. A Nothing scope means the library's default scope is used,
        ' not StaticScope.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' curObj is what every property getter reads, so each constructor must set it.
        curObj = PrivateLateBoundObject
    End Sub

    '''<summary>Initializes a new instance of the <see cref="TemperatureProbe" /> class.</summary>
    '''<param name='theObject'>WMI object to be used for the initialization.</param>
    Public Sub New(theObject As ManagementObject)
        MyBase.New()
        ' A ManagementObject argument keeps the instance bound. Because ManagementObject
        ' derives from ManagementBaseObject, an argument typed as ManagementObject lands here
        ' rather than in the embedded constructor.
        If CheckIfProperClass(theObject) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    '''<summary>Initializes a new instance of the <see cref="TemperatureProbe" /> class.</summary>
    '''<param name='theObject'>WMI object to be used for the initialization.</param>
    Public Sub New(theObject As ManagementBaseObject)
        MyBase.New()
        ' An object passed as ManagementBaseObject is treated as embedded, and
        ' PrivateLateBoundObject stays Nothing. As a result, Scope and Path read as Nothing,
        ' their setters are ignored, and CommitObject, Reset and SetPowerState do not reach
        ' WMI.
        If CheckIfProperClass(theObject) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' A fixed value. It does not follow Scope, so an object read through another namespace
    ''' still reports root\CimV2.
    ''' </summary>
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace As String
        Get
            Return "root\CimV2"
        End Get
    End Property

    ''' <summary>
    ''' Reports the class of the wrapped object when it has one, so a subclass instance gives
    ''' its own name. It falls back to "Win32_TemperatureProbe" when there is no object or class
    ''' path yet, or when __CLASS comes back empty. All class checks compare against this value.
    ''' </summary>
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName As String
        Get
            Dim strRet As String = CreatedClassName
            If Not (curObj) Is Nothing AndAlso Not (curObj.ClassPath) Is Nothing Then
                strRet = CType(curObj("__CLASS"), String)
                If (strRet Is Nothing) OrElse (strRet = String.Empty) Then
                    strRet = CreatedClassName
                End If
            End If
            Return strRet
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    ''' <summary>
    ''' Returns the wrapped object itself, not a copy. Changes made through it are seen by this
    ''' wrapper and, for a bound object, are written by CommitObject.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope As ManagementScope
        Get
            ' An embedded object has no scope of its own: the getter gives Nothing and the
            ' setter is ignored.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(Value As ManagementScope)
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Scope = Value
            End If
        End Set
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(Value As Boolean)
            AutoCommitProp = Value
        End Set
    End Property

    <Browsable(True)> _
    Public Property Path As ManagementPath
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(Value As ManagementPath)
            ' For an embedded object, a new path is ignored without error.
            If (isEmbedded = False) Then
                ' When the new path does not name the class directly, the object is fetched to
                ' learn its class. That fetch uses the default scope, not this object's Scope.
                If (CheckIfProperClass(Nothing, Value, Nothing) <> True) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' A single value shared by every instance. GetInstances and CreateInstance use it when no
    ''' scope is passed, but the constructors never do.
    ''' </summary>
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set(Value As ManagementScope)
            statMgmtScope = Value
        End Set
    End Property

    ''' <summary>
    ''' The value getters return 0, False or MinValue when a value is missing. This property is
    ''' the only way to tell that case from a real 0.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsAccuracyNull() As Boolean
        Get
            If (curObj("Accuracy") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The value is plus or minus hundredths of a percent: 150 means ±1.5 %.
    ''' </summary>
    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("Indicates the accuracy of the sensor for the measured property. Its value is recorded as plus/minus hundredths of a percent. Accuracy, along with resolution and tolerance, is used to calculate the actual value of the measured physical property. Accuracy may vary depending on whether the device is linear over its dynamic range."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Accuracy() As Integer
        Get
            If (curObj("Accuracy") Is Nothing) Then
                Return System.Convert.ToInt32(0)
            End If
            ' Under Option Strict Off, CType converts whatever numeric type WMI boxed, not
            ' only Integer.
            Return CType(curObj("Accuracy"), Integer)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsAvailabilityNull() As Boolean
        Get
            If (curObj("Availability") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Description("The availability and status of the device.  For example, the Availability property indicates that the device is running and has full power (value=3), or is in a warning (4), test (5), degraded (10) or power save state (values 13-15 and 17). Regarding the power saving states, these are defined as follows: Value 13 (""Power Save - Unknown"") indicates that the device is known to be in a power save mode, but its exact status in this mode is unknown; 14 (""Power Save - Low Power Mode"") indicates that the device is in a power save state but still functioning, and may exhibit degraded performance; 15 (""Power Save - Standby"") describes that the device is not functioning but could be brought to full power 'quickly'; and value 17 (""Power Save - Warning"") indicates that the device is in a warning state, though also in a power save mode."), _
    Browsable(True), TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [Availability]() As AvailabilityValues
        Get
            ' A missing value becomes 0, which maps to INVALID_ENUM_VALUE rather than Unknown
            ' (2).
            If (curObj("Availability") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0), AvailabilityValues)
            Else
                ' Numbers with no enum member pass through unchanged as unnamed enum values.
                Return CType(System.Convert.ToInt32(curObj("Availability")), AvailabilityValues)
            End If
        End Get
    End Property

    <Description("The Caption property is a short textual description (one-line string) of the object."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [Caption]() As String
        Get
            ' String properties return Nothing for a missing value, so no separate Is...Null
            ' property is needed.
            Return CType(curObj("Caption"), String)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
        Get
            If (curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("Indicates the Win32 Configuration Manager error code.  The following values may be returned: " & vbLf & _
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
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [ConfigManagerErrorCode]() As ConfigManagerErrorCodeValues
        Get
            ' A missing value gives 0, which reads the same as "working properly". Check
            ' IsConfigManagerErrorCodeNull before trusting a 0.
            If (curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return CType(System.Convert.ToInt64(0), ConfigManagerErrorCodeValues)
            Else
                Return CType(System.Convert.ToInt64(curObj("ConfigManagerErrorCode")), ConfigManagerErrorCodeValues)
            End If
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
        Get
            If (curObj("ConfigManagerUserConfig") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("Indicates whether the device is using a user-defined configuration."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [ConfigManagerUserConfig]() As Boolean
        Get
            If (curObj("ConfigManagerUserConfig") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("ConfigManagerUserConfig"), Boolean)
            End If
        End Get
    End Property

    <Description("CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [CreationClassName]() As String
        Get
            Return CType(curObj("CreationClassName"), String)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsCurrentReadingNull() As Boolean
        Get
            If (curObj("CurrentReading") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("The current value indicated by the sensor."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [CurrentReading]() As Integer
        Get
            ' A missing reading gives 0, which is also a plausible temperature value.
            ' IsCurrentReadingNull tells the two apart.
            If (curObj("CurrentReading") Is Nothing) Then
                Return System.Convert.ToInt32(0)
            Else
                Return CType(curObj("CurrentReading"), Integer)
            End If
        End Get
    End Property

    <Description("The Description property provides a textual description of the object. "), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [Description]() As String
        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property

    <Description("The DeviceID property contains a string identifying the temperature probe."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [DeviceID]() As String
        Get
            Return CType(curObj("DeviceID"), String)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsErrorClearedNull() As Boolean
        Get
            If (curObj("ErrorCleared") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Description("ErrorCleared is a boolean property indicating that the error reported in LastErrorCode property is now cleared."), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [ErrorCleared]() As Boolean
        Get
            If (curObj("ErrorCleared") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("ErrorCleared"), Boolean)
            End If
        End Get
    End Property

    <Description("ErrorDescription is a free-form string supplying more information about the error recorded in LastErrorCode property, and information on any corrective actions that may be taken."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [ErrorDescription]() As String
        Get
            Return CType(curObj("ErrorDescription"), String)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (curObj("InstallDate") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed."), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [InstallDate]() As DateTime
        Get
            ' Parsed by ToDateTime, so the result is in local time, and a malformed string
            ' throws ArgumentOutOfRangeException from this getter. A missing value gives
            ' DateTime.MinValue.
            If Not (curObj("InstallDate") Is Nothing) Then
                Return ToDateTime(CType(curObj("InstallDate"), String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsIsLinearNull() As Boolean
        Get
            If (curObj("IsLinear") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("Indicates that the sensor is linear over its dynamic range."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [IsLinear]() As Boolean
        Get
            If (curObj("IsLinear") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("IsLinear"), Boolean)
            End If
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsLastErrorCodeNull() As Boolean
        Get
            If (curObj("LastErrorCode") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Description("LastErrorCode captures the last error code reported by the logical device."), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [LastErrorCode]() As UInt32
        Get
            If (curObj("LastErrorCode") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' DirectCast, unlike the CType used elsewhere, needs the boxed value to be
                ' exactly UInt32. Any other boxed type throws InvalidCastException.
                Return DirectCast(curObj("LastErrorCode"), UInt32)
            End If
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsLowerThresholdCriticalNull() As Boolean
        Get
            If (curObj("LowerThresholdCritical") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Every threshold falls back to 0 when missing, and 0 can also be a real limit. Use the
    ''' matching Is...Null property before comparing a reading against it.
    ''' </summary>
    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("The Sensor's threshold values specify the ranges (min and max values) for determining whether the Sensor is operating under Normal, NonCritical, Critical or Fatal conditions. If the CurrentReading is between LowerThresholdCritical and LowerThresholdFatal, then the CurrentState is Critical."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [LowerThresholdCritical]() As Integer
        Get
            If (curObj("LowerThresholdCritical") Is Nothing) Then
                Return System.Convert.ToInt32(0)
            Else
                Return CType(curObj("LowerThresholdCritical"), Integer)
            End If
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsLowerThresholdFatalNull() As Boolean
        Get
            If (curObj("LowerThresholdFatal") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("The sensor's threshold values specify the ranges (min and max values) for determining whether the Sensor is operating under Normal, NonCritical, Critical or Fatal conditions. If the CurrentReading is below LowerThresholdFatal, then the CurrentState is Fatal."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [LowerThresholdFatal]() As Integer
        Get
            If (curObj("LowerThresholdFatal") Is Nothing) Then
                Return System.Convert.ToInt32(0)
            Else
                Return CType(curObj("LowerThresholdFatal"), Integer)
            End If
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsLowerThresholdNonCriticalNull() As Boolean
        Get
            If (curObj("LowerThresholdNonCritical") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("The sensor's threshold values specify the ranges (min and max values) for determining whether the Sensor is operating under Normal, NonCritical, Critical or Fatal conditions. If CurrentReading is between LowerThresholdNonCritical and UpperThresholdNonCritical, then the Sensor is reporting a normal value. If CurrentReading is between LowerThresholdNonCritical and LowerThresholdCritical, then the CurrentState is NonCritical."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [LowerThresholdNonCritical]() As Integer
        Get
            If (curObj("LowerThresholdNonCritical") Is Nothing) Then
                Return System.Convert.ToInt32(0)
            Else
                Return CType(curObj("LowerThresholdNonCritical"), Integer)
            End If
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMaxReadableNull() As Boolean
        Get
            If (curObj("MaxReadable") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("MaxReadable indicates the largest value of the measured property that can be read by the numeric sensor."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [MaxReadable]() As Integer
        Get
            If (curObj("MaxReadable") Is Nothing) Then
                Return System.Convert.ToInt32(0)
            Else
                Return CType(curObj("MaxReadable"), Integer)
            End If
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMinReadableNull() As Boolean
        Get
            If (curObj("MinReadable") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("MinReadable indicates the smallest value of the measured property that can be read by the numeric sensor."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [MinReadable]() As Integer
        Get
            If (curObj("MinReadable") Is Nothing) Then
                Return System.Convert.ToInt32(0)
            Else
                Return CType(curObj("MinReadable"), Integer)
            End If
        End Get
    End Property

    <Description("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [Name]() As String
        Get
            Return CType(curObj("Name"), String)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsNominalReadingNull() As Boolean
        Get
            If (curObj("NominalReading") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("NominalReading indicates the 'normal' or expected value for the numeric sensor."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [NominalReading]() As Integer
        Get
            If (curObj("NominalReading") Is Nothing) Then
                Return System.Convert.ToInt32(0)
            Else
                Return CType(curObj("NominalReading"), Integer)
            End If
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsNormalMaxNull() As Boolean
        Get
            If (curObj("NormalMax") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("NormalMax provides guidance for the user as to the normal maximum range for the numeric sensor."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [NormalMax]() As Integer
        Get
            If (curObj("NormalMax") Is Nothing) Then
                Return System.Convert.ToInt32(0)
            Else
                Return CType(curObj("NormalMax"), Integer)
            End If
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsNormalMinNull() As Boolean
        Get
            If (curObj("NormalMin") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("NormalMin provides guidance for the user as to the normal minimum range for the numeric sensor."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [NormalMin]() As Integer
        Get
            If (curObj("NormalMin") Is Nothing) Then
                Return System.Convert.ToInt32(0)
            Else
                Return CType(curObj("NormalMin"), Integer)
            End If
        End Get
    End Property

    <Description("Indicates the Win32 Plug and Play device ID of the logical device.  Example: *PNP030b"), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [PNPDeviceID]() As String
        Get
            Return CType(curObj("PNPDeviceID"), String)
        End Get
    End Property

    <Description("Indicates the specific power-related capabilities of the logical device. The array values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-explanatory. The value, 3=""Enabled"" indicates that the power management features are currently enabled but the exact feature set is unknown or the information is unavailable. ""Power Saving Modes Entered Automatically"" (4) describes that a device can change its power state based on usage or other criteria. ""Power State Settable"" (5) indicates that the SetPowerState method is supported. ""Power Cycling Supported"" (6) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle"") and the Time parameter set to a specific date and time, or interval, for power-on."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [PowerManagementCapabilities]() As PowerManagementCapabilitiesValues()
        Get
            ' Elements are converted one by one, so numbers with no enum member come out as
            ' unnamed values. An empty WMI array gives upper bound -1 on the next line, which
            ' yields an empty result.
            Dim arrEnumVals As System.Array = CType(curObj("PowerManagementCapabilities"), System.Array)
            If (arrEnumVals Is Nothing) Then
                Return Nothing
            End If
            Dim iCounter As Integer
            Dim arrRetEnums(arrEnumVals.Length - 1) As PowerManagementCapabilitiesValues

            For iCounter = 0 To arrEnumVals.Length - 1
                arrRetEnums(iCounter) = CType(System.Convert.ToInt32(arrEnumVals.GetValue(iCounter)), PowerManagementCapabilitiesValues)
            Next iCounter
            Return arrRetEnums

        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
        Get
            If (curObj("PowerManagementSupported") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("Boolean indicating that the Device can be power managed - ie, put into a power save state. This boolean does not indicate that power management features are currently enabled, or if enabled, what features are supported. Refer to the PowerManagementCapabilities array for this information. If this boolean is false, the integer value 1, for the string, ""Not Supported"", should be the only entry in the PowerManagementCapabilities array."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [PowerManagementSupported]() As Boolean
        Get
            ' A missing value reads as False, the same as "cannot be power managed".
            ' IsPowerManagementSupportedNull separates the two cases.
            If (curObj("PowerManagementSupported") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("PowerManagementSupported"), Boolean)
            End If
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsResolutionNull() As Boolean
        Get
            If (curObj("Resolution") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("Resolution indicates the ability of the sensor to resolve differences in the measured property.  This value may vary depending on whether the device is linear over its dynamic range."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [Resolution]() As UInt32
        Get
            If (curObj("Resolution") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' DirectCast again: the boxed value must be exactly UInt32.
                Return DirectCast(curObj("Resolution"), UInt32)
            End If
        End Get
    End Property

    <Description("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [Status]() As String
        Get
            Return CType(curObj("Status"), String)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsStatusInfoNull() As Boolean
        Get
            If (curObj("StatusInfo") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Description("StatusInfo is a string indicating whether the logical device is in an enabled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this property does not apply to the logical device, the value, 5 (""Not Applicable""), should be used."), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [StatusInfo]() As StatusInfoValues
        Get
            ' A missing value becomes 0, which maps to INVALID_ENUM_VALUE rather than Unknown
            ' (2).
            If (curObj("StatusInfo") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0), StatusInfoValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("StatusInfo")), StatusInfoValues)
            End If
        End Get
    End Property

    <Description("The scoping System's CreationClassName."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [SystemCreationClassName]() As String
        Get
            Return CType(curObj("SystemCreationClassName"), String)
        End Get
    End Property

    <Description("The scoping System's Name."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [SystemName]() As String
        Get
            Return CType(curObj("SystemName"), String)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsToleranceNull() As Boolean
        Get
            If (curObj("Tolerance") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("Indicates the tolerance of the sensor for the measured property. Tolerance, along with resolution and accuracy, is used to calculate the actual value of the measured physical property.  Tolerance may vary depending on whether the device is linear over its dynamic range."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [Tolerance]() As Integer
        Get
            If (curObj("Tolerance") Is Nothing) Then
                Return System.Convert.ToInt32(0)
            Else
                Return CType(curObj("Tolerance"), Integer)
            End If
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsUpperThresholdCriticalNull() As Boolean
        Get
            If (curObj("UpperThresholdCritical") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("The sensor's threshold values specify the ranges (min and max values) for determining whether the Sensor is operating under Normal, NonCritical, Critical or Fatal conditions. If the CurrentReading is between UpperThresholdCritical and UpperThresholdFatal, then the CurrentState is Critical."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [UpperThresholdCritical]() As Integer
        Get
            If (curObj("UpperThresholdCritical") Is Nothing) Then
                Return System.Convert.ToInt32(0)
            Else
                Return CType(curObj("UpperThresholdCritical"), Integer)
            End If
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsUpperThresholdFatalNull() As Boolean
        Get
            If (curObj("UpperThresholdFatal") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("The sensor's threshold values specify the ranges (min and max values) for determining whether the Sensor is operating under Normal, NonCritical, Critical or Fatal conditions. If the CurrentReading is above UpperThresholdFatal, then the CurrentState is Fatal."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [UpperThresholdFatal]() As Integer
        Get
            If (curObj("UpperThresholdFatal") Is Nothing) Then
                Return System.Convert.ToInt32(0)
            Else
                Return CType(curObj("UpperThresholdFatal"), Integer)
            End If
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsUpperThresholdNonCriticalNull() As Boolean
        Get
            If (curObj("UpperThresholdNonCritical") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), _
    Description("The sensor's threshold values specify the ranges (min and max values) for determining whether the Sensor is operating under Normal, NonCritical, Critical or Fatal conditions. If the CurrentReading is between LowerThresholdNonCritical and UpperThresholdNonCritical, then the Sensor is reporting a normal value. If the CurrentReading is between UpperThresholdNonCritical and UpperThresholdCritical, then the CurrentState is NonCritical."), _
    Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property [UpperThresholdNonCritical]() As Integer
        Get
            If (curObj("UpperThresholdNonCritical") Is Nothing) Then
                Return System.Convert.ToInt32(0)
            Else
                Return CType(curObj("UpperThresholdNonCritical"), Integer)
            End If
        End Get
    End Property

#End Region

#Region "Private methods and properties"

    Private Function CheckIfProperClass(mgmtScope As ManagementScope, path As ManagementPath, OptionsParam As ObjectGetOptions) As Boolean
        ' The comparison is case-insensitive and culture-invariant. A path whose class name
        ' matches is accepted without contacting WMI. Any other path makes the next line fetch
        ' the object to read its class, which costs a round trip and can fail if the path does
        ' not resolve.
        If (Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            ' The fetched object is judged by its own __CLASS and __DERIVATION. This lets a
            ' path naming a subclass, or a path without a class name, still pass.
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    Private Function CheckIfProperClass(theObj As ManagementBaseObject) As Boolean
        ' Accepts the class itself, or any object whose __DERIVATION lists it, so instances of
        ' subclasses pass too. The name compared is ManagementClassName, which is
        ' "Win32_TemperatureProbe" while no object is wrapped yet.
        If (Not (theObj) Is Nothing) AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim iCounter As Integer = 0
                For iCounter = 0 To parentClasses.Length - 1
                    If (String.Compare(CType(parentClasses.GetValue(iCounter), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                Next iCounter
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Found by name through reflection, so renaming it or its property silently drops the
    ''' "(Property values not initialized)" display. It is private because nothing in the code
    ''' calls it directly.
    ''' </summary>
    Private Function ShouldSerializeAccuracy() As Boolean
        If (Me.IsAccuracyNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeAvailability() As Boolean
        If (Me.IsAvailabilityNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
        If (Me.IsConfigManagerErrorCodeNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
        If (Me.IsConfigManagerUserConfigNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeCurrentReading() As Boolean
        If (Me.IsCurrentReadingNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeErrorCleared() As Boolean
        If (Me.IsErrorClearedNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Converts a given datetime in DMTF format to a System.Datetime object
    Public Shared Function ToDateTime(dmtfDate As String) As DateTime
        ' Each field starts at the matching part of DateTime.MinValue (year 1, month 1, day 1,
        ' 00:00:00). A field written as asterisks therefore keeps that value instead of
        ' failing to parse.
        Dim initializer As DateTime = System.DateTime.MinValue
        Dim year As Integer = initializer.Year
        initializer = System.DateTime.MinValue
        Dim month As Integer = initializer.Month
        initializer = System.DateTime.MinValue
        Dim day As Integer = initializer.Day
        initializer = System.DateTime.MinValue
        Dim hour As Integer = initializer.Hour
        initializer = System.DateTime.MinValue
        Dim minute As Integer = initializer.Minute
        initializer = System.DateTime.MinValue
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim strDmtf As String = dmtfDate
        Dim dateRet As DateTime = System.DateTime.MinValue
        Dim tempString As String = String.Empty
        ' Nothing, empty and any length other than 25 all end in ArgumentOutOfRangeException.
        ' The Nothing test comes first so that Length is never read on Nothing.
        If strDmtf Is Nothing Then
            Throw New ArgumentOutOfRangeException
        End If
        If strDmtf.Length = 0 Then
            Throw New ArgumentOutOfRangeException
        End If
        ' A DMTF datetime is exactly 25 characters: yyyymmddHHMMSS, a dot, six digits of
        ' microseconds, a sign, and three digits of offset minutes. Every substring below
        ' relies on this fixed length.
        If strDmtf.Length <> 25 Then
            Throw New ArgumentOutOfRangeException
        End If
        Try
            ' Fixed positions: year at 0, month at 4, day at 6, hour at 8, minute at 10 and
            ' second at 12. Position 14 holds the dot, which is never checked.
            tempString = strDmtf.Substring(0, 4)
            If "****" <> tempString Then
                year = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(4, 2)
            If "**" <> tempString Then
                month = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(6, 2)
            If "**" <> tempString Then
                day = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(8, 2)
            If "**" <> tempString Then
                hour = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(10, 2)
            If "**" <> tempString Then
                minute = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(12, 2)
            If "**" <> tempString Then
                second = Integer.Parse(tempString)
            End If
            ' Positions 15 to 20 hold microseconds. A tick is 100 ns, so one microsecond is
            ' TicksPerMillisecond / 1000 = 10 ticks. "123456" becomes 1,234,560 ticks, which
            ' is 123.456 ms.
            tempString = strDmtf.Substring(15, 6)
            If "******" <> tempString Then
                ticks = Int64.Parse(tempString) * (TimeSpan.TicksPerMillisecond / 1000)
            End If
            ' Integer.Parse accepts a leading sign, so a field such as "-1" parses. This check
            ' turns it into the same exception as any other bad field.
            If year < 0 OrElse month < 0 OrElse day < 0 OrElse hour < 0 OrElse minute < 0 OrElse minute < 0 OrElse second < 0 OrElse ticks < 0 Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch e As Exception
            ' Every failure inside the block, including the exception thrown just above, is
            ' replaced by a bare ArgumentOutOfRangeException. Callers see one exception type
            ' and no inner detail.
            Throw New ArgumentOutOfRangeException
        End Try
        ' Out-of-range values such as month 00 or 13, or day 31 in a 30-day month, pass the
        ' checks above. The DateTime constructor rejects them here, also with
        ' ArgumentOutOfRangeException. Milliseconds are 0 because the sub-second part is added
        ' as ticks on the next line.
        dateRet = (New System.DateTime(year, month, day, hour, minute, second, 0))
        dateRet = dateRet.AddTicks(ticks)
        ' The local offset is taken for the parsed wall-clock value before any shift. Near a
        ' daylight-saving change, it is the offset of that unshifted time.
        Dim tempTimeSpan As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dateRet)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Int64 = 0
        Dim OffsetMins As Int64 = (tempTimeSpan.Ticks / TimeSpan.TicksPerMinute)
        ' Only the three digits after the sign are tested for asterisks. When they are
        ' present, the sign is parsed together with them, so "+060" gives 60 and "-300" gives
        ' -300. An all-asterisk offset leaves the time as written, with no zone conversion.
        tempString = strDmtf.Substring(22, 3)
        If "***" <> tempString Then
            tempString = strDmtf.Substring(21, 4)
            Try
                UTCOffset = Integer.Parse(tempString)
            Catch e As Exception
                Throw New ArgumentOutOfRangeException
            End Try
            ' This shifts from the string's offset to this machine's offset. Example: 10:00
            ' written with +060 on a machine at -300 minutes gives -300 - 60 = -360 minutes,
            ' so the result is 04:00 local time.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            dateRet = dateRet.AddMinutes(CDbl(OffsetToBeAdjusted))
        End If
        Return dateRet
    End Function 'ToDateTime

    ' Converts a given System.Datetime object to a DMTF datetime string.
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        ' Writes the 25-character layout that ToDateTime reads. The argument is treated as
        ' local time and is tagged with this machine's UTC offset for that moment.
        Dim initializer As DateTime
        Dim utcString As String = String.Empty
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Int64 = (tickOffset.Ticks / TimeSpan.TicksPerMinute)
        Dim dmtfDateTime As String
        ' The offset field has room for three digits only, so an offset beyond 999 minutes
        ' cannot be written. The value is moved to UTC and tagged "+000" instead.
        If [Math].Abs(OffsetMins) > 999 Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            ' A zero or positive offset is padded to three digits: 330 minutes gives "+330"
            ' and 60 gives "+060".
            If tickOffset.Ticks >= 0 Then
                utcString = "+" & (tickOffset.Ticks / TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c)
            Else
                ' For a negative offset, the minus sign is stripped from the number before
                ' padding. So -60 becomes "-060" rather than "0-60".
                Dim strTemp As String = OffsetMins.ToString
                utcString = "-" & strTemp.Substring(1, strTemp.Length - 1).PadLeft(3, "0"c)
            End If
        End If
        dmtfDateTime = [date].Year.ToString.PadLeft(4, "0"c)
        dmtfDateTime = dmtfDateTime & [date].Month.ToString.PadLeft(2, "0"c)
        dmtfDateTime = dmtfDateTime & [date].Day.ToString.PadLeft(2, "0"c)
        dmtfDateTime = dmtfDateTime & [date].Hour.ToString.PadLeft(2, "0"c)
        dmtfDateTime = dmtfDateTime & [date].Minute.ToString.PadLeft(2, "0"c)
        dmtfDateTime = dmtfDateTime & [date].Second.ToString.PadLeft(2, "0"c)
        dmtfDateTime = dmtfDateTime & "."
        ' This is the same value cut to whole seconds. The tick difference from it is the
        ' sub-second part.
        initializer = New System.DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Ticks are 100 ns, so ticks * 1000 / TicksPerMillisecond equals ticks / 10, which is
        ' microseconds. For example, 1,234,560 ticks past the second give 123456.
        Dim microsec As Int64 = ((([date].Ticks - initializer.Ticks) * 1000) \ TimeSpan.TicksPerMillisecond)
        Dim strMicrosec As String = microsec.ToString
        ' Keeps the microsecond field at six characters, so the whole string stays at the 25
        ' characters ToDateTime demands.
        If strMicrosec.Length > 6 Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        ' Left padding keeps small values in place: 42 microseconds are written as "000042".
        dmtfDateTime = dmtfDateTime & strMicrosec.PadLeft(6, "0"c)
        dmtfDateTime = dmtfDateTime & utcString
        Return dmtfDateTime
    End Function 'ToDmtfDateTime

    Private Function ShouldSerializeInstallDate() As Boolean
        If (Me.IsInstallDateNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeIsLinear() As Boolean
        If (Me.IsIsLinearNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeLastErrorCode() As Boolean
        If (Me.IsLastErrorCodeNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeLowerThresholdCritical() As Boolean
        If (Me.IsLowerThresholdCriticalNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeLowerThresholdFatal() As Boolean
        If (Me.IsLowerThresholdFatalNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeLowerThresholdNonCritical() As Boolean
        If (Me.IsLowerThresholdNonCriticalNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeMaxReadable() As Boolean
        If (Me.IsMaxReadableNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeMinReadable() As Boolean
        If (Me.IsMinReadableNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeNominalReading() As Boolean
        If (Me.IsNominalReadingNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeNormalMax() As Boolean
        If (Me.IsNormalMaxNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeNormalMin() As Boolean
        If (Me.IsNormalMinNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializePowerManagementSupported() As Boolean
        If (Me.IsPowerManagementSupportedNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeResolution() As Boolean
        If (Me.IsResolutionNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeStatusInfo() As Boolean
        If (Me.IsStatusInfoNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeTolerance() As Boolean
        If (Me.IsToleranceNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeUpperThresholdCritical() As Boolean
        If (Me.IsUpperThresholdCriticalNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeUpperThresholdFatal() As Boolean
        If (Me.IsUpperThresholdFatalNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeUpperThresholdNonCritical() As Boolean
        If (Me.IsUpperThresholdNonCriticalNull = False) Then
            Return True
        End If
        Return False
    End Function


#End Region

#Region "Public methods"
    '''<summary>Commits object to WMI</summary>
    <Browsable(True)> _
    Public Sub CommitObject()
        ' Put writes the whole bound object back to WMI. An embedded object has no place to be
        ' written, so the call does nothing.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' Returns the path that binds to a WMI object using specific key fields
    ''' </summary>
    ''' <param name="keyDeviceID">The DeviceID key value for the object</param>
    ''' <returns>String representing the path</returns>
    Private Shared Function ConstructPath(keyDeviceID As String) As String
        ' For the key ABC the result is root\CimV2:Win32_TemperatureProbe.DeviceID="ABC". The
        ' key is placed between the quotes with its backslashes and quotes escaped.
        Dim strConstruct As String = "root\CimV2:Win32_TemperatureProbe"
        strConstruct = strConstruct & ".DeviceID=" & """" & keyDeviceID.Replace("\", "\\").Replace("""", "\""") & """"
        Return strConstruct
    End Function

    '''<summary>Static method used to return a collection of objects for the class.</summary>
    '''<returns>Collection of objects <c>TemperatureProbeCollection</c></returns>
    '''<remarks>
    ''' This method returns all instances of the WMI class. It can be used to browse
    ''' the available instances of the class.
    '''</remarks>
    Public Shared Function GetInstances() As TemperatureProbeCollection
        ' The casts select the (ManagementScope, EnumerationOptions) overload. A bare
        ' GetInstances(Nothing, Nothing) would also fit the string and string-array overloads
        ' and would not resolve.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    '''<summary>Static method used to return a collection of objects for the class.</summary>
    '''<param name='condition'>WHERE condition for limiting returned WMI objects</param>
    '''<returns>Collection of WMI objects</returns>
    '''<remarks>
    ''' This method returns only the required instances of the WMI class, based
    ''' on the filter condition specified. It can be used to browse
    ''' the desired instances of the class.
    '''</remarks>
    Public Shared Function GetInstances(condition As String) As TemperatureProbeCollection
        ' Passing Nothing for scope means StaticScope, or failing that a new scope on
        ' root\CimV2. Nothing for the property list selects all properties.
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    '''<summary>Static method used to return a collection of objects for the class.</summary>
    '''<param name='selectedProperties'>Array of property names selected to be populated</param>
    '''<returns>Collection of WMI objects</returns>
    '''<remarks>
    ''' This overload of <c>GetInstances</c> method limits the returned properties
    ''' to the selected ones specified in the <c>selectedProperties</c> array.
    ''' Reducing the number of properties returned by the WMI API speeds up
    ''' the WMI query and can help improve performance. The specified properties
    ''' are returned completely populated and can be accessed via properties,
    ''' whereas the remaining properties are not populated. Trying to access
    ''' the properties of the object that are not specified in the selected
    ''' property list results in an exception thrown from the managed object
    ''' object.
    ''' All objects retrieved with this method are bound and can be updated with
    ''' calls to <c>Put()</c>
    ''' It can be used to browse the desired instances of the class.
    '''</remarks>
    Public Shared Function GetInstances(selectedProperties() As String) As TemperatureProbeCollection
        ' Objects fetched with a property list contain only those properties. Getters for the
        ' others fail on the underlying object rather than returning a default.
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '''<summary>Static method used to return a collection of objects for the class.</summary>
    '''<param name='condition'>WHERE condition for limiting returned WMI objects</param>
    '''<param name='selectedProperties'>Array of property names selected to be populated</param>
    '''<returns>Collection of WMI objects</returns>
    '''<remarks>
    ''' This overload of <c>GetInstances</c> method limits the returned properties
    ''' to the selected ones specified in the <c>selectedProperties</c> array.
    ''' Reducing the number of properties returned by the WMI API speeds up
    ''' the WMI query and can help improve performance. The specified properties
    ''' are returned completely populated and can be accessed via properties,
    ''' whereas the remaining properties are not populated. Trying to access
    ''' the properties of the object that are not specified in the selected
    ''' property list results in an exception thrown from the managed object
    ''' object.
    ''' All objects retrieved with this method are bound and can be updated with
    ''' calls to <c>Put()</c>
    ''' It can be used to browse the desired instances of the class.
    '''</remarks>
    Public Shared Function GetInstances(condition As String, selectedProperties() As String) As TemperatureProbeCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    '''<summary>Static method used to return a collection of objects for the class.</summary>
    '''<param name='mgmtScope'>Management Scope to be used for populating the collection.</param>
    '''<param name='enumOptions'>Options and filters used when retrieving objects from WMI</param>
    '''<returns>Collection of objects <c>TemperatureProbeCollection</c></returns>
    '''<remarks>
    ''' This method returns all instances of the WMI class. It can be used to browse
    ''' the available instances of the class.
    '''</remarks>
    Public Shared Function GetInstances(mgmtScope As ManagementScope, enumOptions As EnumerationOptions) As TemperatureProbeCollection
        ' The scope is chosen in this order: the argument, then StaticScope, then a new scope
        ' on root\CimV2 of the local machine.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ClassObj As ManagementClass
        Dim pathObj As ManagementPath = New ManagementPath
        pathObj.ClassName = "Win32_TemperatureProbe"
        pathObj.NamespacePath = "root\CimV2"
        ' Enumerates through the class rather than a query, so no condition or property list
        ' applies in this overload.
        ClassObj = New ManagementClass(mgmtScope, pathObj, Nothing)
        ' EnsureLocatable makes each returned object carry its path, so it can later be
        ' written back with Put. Options passed in by the caller are used as they are, without
        ' forcing this setting.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = True
        End If
        Return New TemperatureProbeCollection(ClassObj.GetInstances(enumOptions))
    End Function

    '''<summary>Static method used to return a collection of objects for the class.</summary>
    '''<param name='mgmtScope'>Management Scope to be used for populating the collection.</param>
    '''<param name='condition'>WHERE condition for limiting returned WMI objects</param>
    '''<returns>Collection of WMI objects</returns>
    '''<remarks>
    ''' This method returns only the required instances of the WMI class, based
    ''' on the filter condition specified. It can be used to browse
    ''' the desired instances of the class.
    '''</remarks>
    Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String) As TemperatureProbeCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    '''<summary>Static method used to return a collection of objects for the class.</summary>
    '''<param name='mgmtScope'>Management Scope to be used for populating the collection.</param>
    '''<param name='selectedProperties'>Array of property names selected to be populated</param>
    '''<returns>Collection of WMI objects</returns>
    '''<remarks>
    ''' This overload of <c>GetInstances</c> method limits the returned properties
    ''' to the selected ones specified in the <c>selectedProperties</c> array.
    ''' Reducing the number of properties returned by the WMI API speeds up
    ''' the WMI query and can help improve performance. The specified properties
    ''' are returned completely populated and can be accessed via properties,
    ''' whereas the remaining properties are not populated. Trying to access
    ''' the properties of the object that are not specified in the selected
    ''' property list results in an exception thrown from the managed object
    ''' object.
    ''' All objects retrieved with this method are bound and can be updated with
    ''' calls to <c>Put()</c>
    ''' It can be used to browse the desired instances of the class.
    '''</remarks>
    Public Shared Function GetInstances(mgmtScope As ManagementScope, selectedProperties() As String) As TemperatureProbeCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    '''<summary>Static method used to return a collection of objects for the class.</summary>
    ''' <param name='mgmtScope'>ManagementScope to be used for populating the collection.</param>
    '''<param name='condition'>WHERE condition for limiting returned WMI objects</param>
    '''<param name='selectedProperties'>Array of property names selected to be populated</param>
    '''<returns>Collection of objects <c>TemperatureProbeCollection</c></returns>
    '''<remarks>
    ''' This overload of <c>GetInstances</c> method limits the returned properties
    ''' to the selected ones specified in the <c>selectedProperties</c> array.
    ''' Reducing the number of properties returned by the WMI API speeds up
    ''' the WMI query and can help improve performance. The specified properties
    ''' are returned completely populated and can be accessed via properties,
    ''' whereas the remaining properties are not populated. Trying to access
    ''' the properties of the object that are not specified in the selected
    ''' property list results in an exception thrown from the managed object
    ''' object.
    ''' All objects retrieved with this method are bound and can be updated with
    ''' calls to <c>Put()</c>
    ''' It can be used to browse the desired instances of the class.
    '''</remarks>
    Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String, selectedProperties() As String) As TemperatureProbeCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' condition is the WHERE clause text without the keyword, inserted as given. A Nothing
        ' condition means no filter, and a Nothing selectedProperties means all properties.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_TemperatureProbe", condition, selectedProperties))
        ' Options are always replaced in this overload, so every returned object is locatable
        ' and can be updated with Put.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New TemperatureProbeCollection(ObjectSearcher.Get)
    End Function

    '''<summary>
    ''' Creates a new instance of the WMI class.
    '''</summary>
    <Browsable(True)> _
    Public Shared Function CreateInstance() As TemperatureProbe
        ' Uses the same scope rule as GetInstances: StaticScope when set, otherwise a new
        ' scope on CreatedWmiNamespace.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim tempMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the bound constructor
        ' is chosen. The new instance exists only in memory until CommitObject calls Put.
        Return New TemperatureProbe(tempMgmtClass.CreateInstance)
    End Function

    '''<summary>
    ''' Deletes the WMI object represented by the path property.
    '''</summary>
    <Browsable(True)> _
    Public Sub Delete()
        ' Removes the object at Path from WMI itself, not just this wrapper.
        PrivateLateBoundObject.Delete()
    End Sub

    '''<summary>Resets the device.</summary>
    '''<returns>0 on success, 1 if the transition is not supported, 4 if the request is not supported, 5 if the element will not accept this request.</returns>
    Public Function [Reset]() As UInt32
        ' An embedded object returns 0 without calling WMI, which is the same value as
        ' success. A 0 from an embedded wrapper does not mean the device was reset.
        If (isEmbedded = False) Then
            Dim inValue As System.Management.ManagementBaseObject = Nothing
            ' The WMI Reset method takes no input, so no in-parameter object is built.
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Reset", inValue, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    '''<summary>Sets the power state of the device.</summary>
    '''<returns>0 on success, 1 if not supported, other values for unknown or unspecified errors.</returns>
    Public Function SetPowerState(PowerState As UInt16, Time As DateTime) As UInt32
        If (isEmbedded = False) Then
            Dim inValue As System.Management.ManagementBaseObject = Nothing
            ' The parameter object is taken from the method's definition, so its property
            ' names and types match what SetPowerState expects.
            inValue = PrivateLateBoundObject.GetMethodParameters("SetPowerState")
            inValue("PowerState") = PowerState
            ' WMI takes datetimes as DMTF strings. Time is written with this machine's UTC
            ' offset, or in UTC tagged "+000" when that offset exceeds 999 minutes.
            inValue("Time") = ToDmtfDateTime(Time)
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetPowerState", inValue, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            ' As with Reset, an embedded object reports 0 although no power state was set.
            Return System.Convert.ToUInt32(0)
        End If
    End Function
#End Region
End Class
