' Wraps one Win32_MemoryDevice instance from root\CimV2 as a component so that a property grid can
' show its WMI values and blank the missing ones. The typed read-only properties, Is...Null flags,
' ShouldSerialize methods and the nested type converter work together to do this. Each constructor
' ends with curObj pointing at either a bound ManagementObject or an embedded
' ManagementBaseObject, and every getter reads that object on each access. Shared GetInstances
' overloads run a class enumeration or a WQL query and return a MemoryDeviceCollection whose
' enumerator builds a new wrapper per item, while CreateInstance, CommitObject and Delete create,
' write and remove instances through the bound object. ToDateTime and ToDmtfDateTime convert
' between DMTF strings and DateTime for the date properties and the SetPowerState argument, and
' StaticScope is the shared scope the shared methods fall back to when given none.
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

''' <summary>
''' Typed wrapper over one Win32_MemoryDevice instance in root\CimV2, shaped for display in a
''' property grid. Getters read values live from the underlying object and substitute 0, False
''' or DateTime.MinValue for a null value. The Is...Null properties report which values are
''' actually missing.
''' </summary>
Public Class MemoryDevice
	Inherits System.ComponentModel.Component


#Region "Private variables"

''' <summary>
''' The system-properties view that every constructor builds over the same object curObj ends up
''' pointing at, so SystemProperties always describes the object the getters read.
''' </summary>
Private PrivateSystemProperties As ManagementSystemProperties
   ''' <summary>
   ''' Set by the path-binding constructors and the ManagementObject constructor and left Nothing in
   ''' an embedded wrapper, which is why Scope, Path, CommitObject, Reset and SetPowerState look at
   ''' isEmbedded before using it.
   ''' </summary>
   Private PrivateLateBoundObject As System.Management.ManagementObject

''' <summary>
''' Backing field for AutoCommit, True until a caller assigns another value.
''' </summary>
Private AutoCommitProp As Boolean = True
   ''' <summary>
   ''' Holds the object passed to the ManagementBaseObject constructor; it is Nothing in every
   ''' wrapper built any other way.
   ''' </summary>
   Private embeddedObj As System.Management.ManagementBaseObject
   ''' <summary>
   ''' The object all getters read from. It is PrivateLateBoundObject for a bound wrapper and
   ''' embeddedObj for an embedded one.
   ''' </summary>
   Private curObj As System.Management.ManagementBaseObject
''' <summary>
''' Becomes True only in the ManagementBaseObject constructor and does not change afterwards, since
''' no other member assigns it.
''' </summary>
Private isEmbedded As Boolean = False
''' <summary>
''' Namespace given to any scope the shared methods create for themselves, and to the class path
''' GetInstances enumerates.
''' </summary>
Shared CreatedWmiNamespace As String = "root\CimV2"
''' <summary>
''' Class name that ManagementClassName falls back to and that CreateInstance instantiates; the
''' class checks compare against ManagementClassName, so while curObj is unset this is the name they
''' test.
''' </summary>
Shared CreatedClassName As String = "Win32_MemoryDevice"

#End Region

#Region "Component constructor"

''' <summary>
''' Passes a null path, so no class check or WMI lookup happens and the wrapper holds a
''' ManagementObject with no instance path until Path is assigned.
''' </summary>
Public Sub New()
	Me.New(Nothing, Nothing, Nothing)
End Sub

#End Region

#Region "Constructors"

   ''' <summary>
   ''' ConstructPath turns the key into a full root\CimV2 object path before binding; a Nothing key
   ''' fails inside ConstructPath when Replace is called on it.
   ''' </summary>
   Public Sub New(ByVal keyDeviceID As String)
	Me.New(Nothing, New ManagementPath(ConstructPath(keyDeviceID)), Nothing)
End Sub

   ''' <summary>
   ''' Same as the key-only constructor but binds within mgmtScope; passing Nothing leaves the scope
   ''' choice to ManagementObject.
   ''' </summary>
   Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyDeviceID As String)
	Me.New(mgmtScope, New ManagementPath(ConstructPath(keyDeviceID)), Nothing)
End Sub

''' <summary>
''' Binds an existing path with the caller's get options and no explicit scope; the path still goes
''' through the class check.
''' </summary>
Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
	Me.New(Nothing, path, getOptions)
End Sub

   ''' <summary>
   ''' Binds within mgmtScope using default get options, after the path is checked against
   ''' Win32_MemoryDevice.
   ''' </summary>
   Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
       Me.New(mgmtScope, path, Nothing)
   End Sub

   ''' <summary>
   ''' Binds a path alone with no scope or options; a path of another class throws ArgumentException
   ''' from the main constructor.
   ''' </summary>
   Public Sub New(ByVal path As ManagementPath)
       Me.New(Nothing, path, Nothing)
   End Sub

   ''' <summary>
   ''' Main constructor. The class check runs before binding, so a path of the wrong class throws
   ''' ArgumentException before any field is set. A null path skips the check and leaves an unbound
   ''' object; the parameterless constructor relies on this.
   ''' </summary>
   Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
       MyBase.New()
	If (Not path Is Nothing) Then
		' curObj is still unset here, so ManagementClassName falls back to Win32_MemoryDevice
		' for this comparison.
		If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
			Throw New ArgumentException("Class name does not match.")
		End If
	End If
       ' The object is created from the same scope, path and options that the class check used, so
       ' the path accepted above is the one wrapped here.
       PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)

       ' The system-properties view is built over this object, so it follows any later change made
       ' through Path.
       PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
       ' Every typed getter reads through curObj, so it must point at the bound object once
       ' construction ends.
       curObj = PrivateLateBoundObject
   End Sub

   ''' <summary>
   ''' Keeps a reference to the given object rather than a copy. Changes made through this wrapper
   ''' or through the object are visible to both.
   ''' </summary>
   Public Sub New(ByVal theObject As ManagementObject)
       MyBase.New()
       ' Accepts instances of Win32_MemoryDevice and of classes whose __DERIVATION lists it; a
       ' mismatch throws before any field is assigned.
       If CheckIfProperClass(theObject) = True Then
           PrivateLateBoundObject = theObject
           ' The system-properties view and curObj both share the caller's object, so Path, Scope
           ' and CommitObject act on that same instance.
           PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
           curObj = PrivateLateBoundObject
       Else
           Throw New ArgumentException("Class name does not match.")
       End If
   End Sub

   ''' <summary>
   ''' Wraps an object that has no path of its own, such as one embedded in another result. Scope
   ''' and Path then return Nothing, and their setters and CommitObject do nothing. Reset and
   ''' SetPowerState return 0 without calling WMI.
   ''' </summary>
   Public Sub New(ByVal theObject As ManagementBaseObject)
       MyBase.New()
       ' Runs the same class-and-ancestry test as the ManagementObject constructor, reading the
       ' object's own __CLASS and __DERIVATION.
       If CheckIfProperClass(theObject) = True Then
           embeddedObj = theObject
           ' The view is built directly over theObject because this constructor does not set
           ' PrivateLateBoundObject.
           PrivateSystemProperties = New ManagementSystemProperties(theObject)
           curObj = embeddedObj
           ' Set last; from here on Path, Scope, CommitObject, Reset and SetPowerState take their
           ' embedded branches.
           isEmbedded = True
       Else
           Throw New ArgumentException("Class name does not match.")
       End If
   End Sub

#End Region

#Region "Namespace"

   ''' <summary>
   ''' Shown in the grid but hidden from designer serialization; the getter returns the fixed
   ''' namespace string whatever scope or path the wrapper was built with.
   ''' </summary>
   <Browsable(True)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property OriginatingNamespace( ) As String
       Get
           Return "root\CimV2"
       End Get
   End Property

   <Browsable(True)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property ManagementClassName() As String
	Get
		Dim strRet As String
		strRet = CreatedClassName
		' A bound or embedded object reports its own __CLASS, so a derived class name is
		' returned when the instance is one. Otherwise the fixed class name is used.
		If curObj Is Nothing = false Then
			' The __CLASS lookup is tried only when the object reports a class path; otherwise the
			' fixed name stays in strRet.
			if Not curObj.ClassPath Is Nothing Then
				strRet = CType(curObj("__CLASS"), String)
				' A Nothing __CLASS value is replaced by the fixed name, so CheckIfProperClass
				' does not compare against Nothing from this branch.
				If strRet Is Nothing OrElse strRet is string.Empty Then
					strRet = CreatedClassName
				End If
			End If
		End If
		Return strRet
	End Get
End Property

#End Region

#Region "System properties"

<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property SystemProperties() As ManagementSystemProperties
       Get
           ' Returns the view built in the constructor; every constructor that completes assigns
           ' it, so it is not Nothing on a constructed wrapper.
           Return PrivateSystemProperties
       End Get
   End Property

#End Region

#Region "LateBoundObject property"

''' <summary>
''' Returns whichever object the wrapper was built on, bound or embedded, for access to
''' properties not mapped here.
''' </summary>
<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
       Get
           Return curObj
       End Get
   End Property

#End Region

#Region "Scope property"

<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
   Public Property Scope() As ManagementScope
       Get
           ' Embedded objects have no scope, and the setter below ignores the value for them.
           If isEmbedded = False Then
               Return PrivateLateBoundObject.Scope
           Else
               Return Nothing
           End If
       End Get
       Set(ByVal Value As ManagementScope)
           If isEmbedded = False Then
               ' The value is assigned straight to the bound object, so later Put, Delete and
               ' method calls through that object use the new scope.
               PrivateLateBoundObject.Scope = Value
           End If
       End Set
   End Property

#End Region

#Region "Enumerator implementation"

   ''' <summary>
   ''' Wraps a WMI result set and hands out a MemoryDevice for each object in it.
   ''' </summary>
   Public Class MemoryDeviceCollection
       Implements ICollection

       ''' <summary>
       ''' The raw result set from WMI; the wrapper delegates every member to it and converts items
       ''' to MemoryDevice only as they are handed out.
       ''' </summary>
       Private ObjectCollection As ManagementObjectCollection

       ''' <summary>
       ''' Keeps the given collection without copying, filtering or enumerating it.
       ''' </summary>
       Public Sub New(ByVal objCollection As ManagementObjectCollection)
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
       ''' Returns the wrapper itself, not anything from the inner collection.
       ''' </summary>
       Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
           Get
               Return Me
           End Get
       End Property

       ''' <summary>
       ''' The target array first receives raw ManagementObject items, then MemoryDevice wrappers
       ''' in the same slots. Its element type must therefore accept both, such as Object.
       ''' </summary>
       Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
           Dim nCtr As Integer

           ObjectCollection.CopyTo(array, index)

           ' Walks exactly the slots the inner CopyTo filled: for index 2 and a result set of
           ' three objects, nCtr runs over 2, 3 and 4.
           For nCtr = index To index + ObjectCollection.Count - 1
               ' Each raw item is read back, cast to ManagementObject and replaced in place by a
               ' wrapper built through the ManagementObject constructor, which repeats the class
               ' check for every item.
               array.SetValue(New MemoryDevice(CType(array.GetValue(nCtr), ManagementObject)), nCtr)
           Next
       End Sub

       Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
           ' Only the enumerator is wrapped here; wrappers are created one by one as Current is
           ' read, not when enumeration starts.
           Return New MemoryDeviceEnumerator(ObjectCollection.GetEnumerator())
       End Function

       ''' <summary>
       ''' Adapts the inner enumerator so that For Each over MemoryDeviceCollection yields
       ''' MemoryDevice objects; MoveNext and Reset pass through untouched.
       ''' </summary>
       Public Class MemoryDeviceEnumerator
           Implements IEnumerator

           ''' <summary>
           ''' The enumerator taken from the inner result set; its position is the only state this
           ''' class has.
           ''' </summary>
           Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

           Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
               ObjectEnumerator = objEnum
           End Sub

           ''' <summary>
           ''' A new wrapper is built on every read, so two reads of Current give different
           ''' MemoryDevice instances over the same object.
           ''' </summary>
           Public ReadOnly Property Current() As Object Implements IEnumerator.Current
               Get
                   ' The cast expects ManagementObject items, and the wrapper constructor throws
                   ' ArgumentException for any item whose class and ancestry do not include
                   ' Win32_MemoryDevice.
                   Return New MemoryDevice(CType(ObjectEnumerator.Current, ManagementObject))
               End Get
           End Property

           Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
               ' Advances only the inner enumerator; no MemoryDevice is built until Current is
               ' read, so skipped items cost no wrappers.
               Return (ObjectEnumerator.MoveNext())
           End Function

           Public Sub Reset() Implements IEnumerator.Reset
               ' Resetting is left entirely to the inner enumerator, whose own rules decide
               ' whether the result set can be walked again.
               ObjectEnumerator.Reset()
           End Sub
       End Class
   End Class

#End Region

#Region "Property Accesors"

#Region "StaticScope property"

''' <summary>
''' Shared by every MemoryDevice and every thread. GetInstances and CreateInstance read it when
''' no scope is given; the constructors never do.
''' </summary>
<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
Public Shared Property StaticScope() As ManagementScope
	Get
		Return statMgmtScope
	End Get
	Set(ByVal Value As ManagementScope)
		' Assigning Nothing sends the shared methods back to creating a fresh root\CimV2 scope on
		' every call.
		statMgmtScope = Value
	End Set
End Property

#End Region

#Region "AutoCommit property"

''' <summary>
''' Hidden from both the grid and designer serialization; the property only reads and writes
''' AutoCommitProp.
''' </summary>
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<Browsable(False)> _
Public Property AutoCommit() As Boolean
	Get
		Return AutoCommitProp
	End Get
	Set(ByVal Value As Boolean)
		AutoCommitProp = Value
	End Set
End Property

#End Region

#Region "Instance Path property"

<BrowsableAttribute(True)> _
   Public Property Path() As ManagementPath
       Get
           If isEmbedded = False Then
               ' Returns the bound object's live path, so a value assigned through the setter
               ' below is what the next read returns.
               Return PrivateLateBoundObject.Path
           Else
               Return Nothing
           End If
       End Get
       Set(ByVal Value As ManagementPath)
           ' The new path is checked the same way as in the constructor. On an embedded object
           ' the assignment is silently ignored.
           If isEmbedded = False Then
               ' Scope and options are passed as Nothing, so when the class name in Value differs,
               ' the ancestry lookup binds with default scope and options rather than those of the
               ' current object.
               If CheckIfProperClass(Nothing, Value, Nothing) = True Then
                   PrivateLateBoundObject.Path = Value
               Else
                   Throw New ArgumentException("Class name does not match.")
               End If
           End If
       End Set
   End Property

#End Region

#Region "IsAccessNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsAccessNull() As Boolean
       Get
           ' The typed getter returns a zero default for a null value, so a check like this one
           ' is the only way to tell a missing value from a real zero. Every Is...Null property
           ' follows the same rule.
           If curObj("Access") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "Access property"

   ''' <summary>
   ''' Member values equal the integers WMI reports for Access, which lets the getter cast the
   ''' reported number straight into the enum.
   ''' </summary>
   Public Enum AccessValues
       Unknown = 0
       Readable = 1
       Writeable = 2
       Read_Write_Supported = 3
       Write_Once = 4
   End Enum

''' <summary>
''' WMIValueTypeConverter on this property asks ShouldSerializeAccess, through the property
''' descriptor, before formatting, so a null Access shows as an empty cell instead of Unknown.
''' </summary>
<TypeConverter(GetType(WMIValueTypeConverter))> _
<DescriptionAttribute("Access describes whether the media is readable (value=1), writeable (value=2), or both (value=3). ""Unknown"" (0) and ""Write Once"" (4) can also be defined.")> _
<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property Access() As AccessValues
       Get
           ' A null value maps to Unknown, the same as a reported 0. A number not listed in the
           ' enum is passed through as that number.
           If curObj("Access") Is Nothing Then
               Return CType( 0, AccessValues )
           Else
               ' Convert.ToInt32 takes whatever boxed integer type WMI supplies and widens it
               ' before the enum cast.
               Return CType( System.Convert.ToInt32(curObj("Access")), AccessValues)
           End If
       End Get
   End Property

#End Region

#Region "AdditionalErrorData property"

<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<DescriptionAttribute("The AdditionalErrorData property contains additional error information. An example is ECC Syndrome, or the return of the check bits if a CRC-based ErrorMethodology is used. In the latter case, if a single bit error is recognized and the CRC algorithm is known, it is possible to determine the exact bit that failed. This type of data (ECC Syndrome, Check Bit, Parity Bit data, or other vendor-supplied information) is included in this field. This property is used only when the ErrorInfo property is not equal to 3.")> _
Public ReadOnly Property AdditionalErrorData( ) As Byte()
	Get
		' Byte arrays have no Is...Null or ShouldSerialize partner; a null value comes back as
		' Nothing, not as an empty array.
		Return CType(curObj("AdditionalErrorData"),Byte( ))
	End Get
End Property

#End Region

#Region "IsAvailabilityNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsAvailabilityNull() As Boolean
       Get
           If curObj("Availability") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "Availability property"

   ''' <summary>
   ''' Numbered from 0 to 21 in step with the integers WMI reports, so the getter needs no lookup
   ''' table.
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

<DescriptionAttribute("The availability and status of the device.  For example, the Availability property indicates that the device is running and has full power (value=3), or is in a warning (4), test (5), degraded (10) or power save state (values 13-15 and 17). Regarding the power saving states, these are defined as follows: Value 13 (""Power Save - Unknown"") indicates that the device is known to be in a power save mode, but its exact status in this mode is unknown; 14 (""Power Save - Low Power Mode"") indicates that the device is in a power save state but still functioning, and may exhibit degraded performance; 15 (""Power Save - Standby"") describes that the device is not functioning but could be brought to full power 'quickly'; and value 17 (""Power Save - Warning"") indicates that the device is in a warning state, though also in a power save mode.")> _
<TypeConverter(GetType(WMIValueTypeConverter))> _
<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property Availability() As AvailabilityValues
       Get
           ' 0 has no meaning of its own in this enum and is returned for a null value.
           If curObj("Availability") Is Nothing Then
               Return CType( 0, AvailabilityValues )
           Else
               ' The reported integer is widened through Convert.ToInt32 and cast, so a value
               ' beyond 21 comes back as a bare number with no member name.
               Return CType( System.Convert.ToInt32(curObj("Availability")), AvailabilityValues)
           End If
       End Get
   End Property

#End Region

#Region "IsBlockSizeNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsBlockSizeNull() As Boolean
       Get
           If curObj("BlockSize") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "BlockSize property"

''' <summary>
''' Carries the converter so that a null BlockSize shows blank rather than as a block size of 0.
''' </summary>
<TypeConverter(GetType(WMIValueTypeConverter))> _
<DescriptionAttribute("Size in bytes of the blocks which form this StorageExtent. If variable block size, then the maximum block size in bytes should be specified. If the block size is unknown or if a block concept is not valid (for example, for Aggregate Extents, Memory or LogicalDisks), enter a 1.")> _
<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property BlockSize() As ULong
       Get
           If curObj("BlockSize") Is Nothing Then
               Return System.Convert.ToUInt64(0)
           Else
               ' A uint64 WMI value arrives boxed as UInt64, so the CType unboxes it without
               ' narrowing.
               Return CType(curObj("BlockSize"), ULong)
           End If
       End Get
   End Property

#End Region

#Region "Caption property"

<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<DescriptionAttribute("The Caption property is a short textual description (one-line string) of the object.")> _
   Public ReadOnly Property Caption() As String
       Get
           ' Strings need no null guard: CType of Nothing to String gives Nothing, so a missing
           ' caption is returned as Nothing.
           Return CType(curObj("Caption"),String)
       End Get
   End Property

#End Region

#Region "IsConfigManagerErrorCodeNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
       Get
           If curObj("ConfigManagerErrorCode") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "ConfigManagerErrorCode property"

   ''' <summary>
   ''' Declared As Long so the getter can cast an Int64 into it; members 19 and 20 appear out of
   ''' numeric order, which leaves their values unchanged.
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
       ''' Number 26 has the same text as 25, so the trailing 0 keeps the two member names distinct.
       ''' </summary>
       Windows_is_still_setting_up_this_device_0 = 26
       This_device_does_not_have_valid_log_configuration_ = 27
       The_drivers_for_this_device_are_not_installed_ = 28
       This_device_is_disabled_because_the_firmware_of_the_device_did_not_give_it_the_required_resources_ = 29
       This_device_is_using_an_Interrupt_Request_IRQ_resource_that_another_device_is_using_ = 30
       This_device_is_not_working_properly_because_Windows_cannot_load_the_drivers_required_for_this_device_ = 31
   End Enum

''' <summary>
''' The description is built from string constants joined with vbLf and vbTab, which keeps it a
''' constant expression as attribute arguments require, and puts each code and its text on its own
''' line in the help pane.
''' </summary>
<DescriptionAttribute("Indicates the Win32 Configuration Manager error code.  The following values may be returned: " & _
	vbLf & _
	"0" & vbTab & "This device is working properly. " & _
	vbLf & _
	"1" & vbTab & "This device is not configured correctly. " & _
	vbLf & _
	"2" & vbTab & "Windows cannot load the driver for this device. " & _
	vbLf & _
	"3" & vbTab & "The driver for this device might be corrupted, or your system may be running low on memory or other resources. " & _
	vbLf & _
	"4" & vbTab & "This device is not working properly. One of its drivers or your registry might be corrupted. " & _
	vbLf & _
	"5" & vbTab & "The driver for this device needs a resource that Windows cannot manage. " & _
	vbLf & _
	"6" & vbTab & "The boot configuration for this device conflicts with other devices. " & _
	vbLf & _
	"7" & vbTab & "Cannot filter. " & _
	vbLf & _
	"8" & vbTab & "The driver loader for the device is missing. " & _
	vbLf & _
	"9" & vbTab & "This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. " & _
	vbLf & _
	"10" & vbTab & "This device cannot start. " & _
	vbLf & _
	"11" & vbTab & "This device failed. " & _
	vbLf & _
	"12" & vbTab & "This device cannot find enough free resources that it can use. " & _
	vbLf & _
	"13" & vbTab & "Windows cannot verify this device's resources. " & _
	vbLf & _
	"14" & vbTab & "This device cannot work properly until you restart your computer. " & _
	vbLf & _
	"15" & vbTab & "This device is not working properly because there is probably a re-enumeration problem. " & _
	vbLf & _
	"16" & vbTab & "Windows cannot identify all the resources this device uses. " & _
	vbLf & _
	"17" & vbTab & "This device is asking for an unknown resource type. " & _
	vbLf & _
	"18" & vbTab & "Reinstall the drivers for this device. " & _
	vbLf & _
	"19" & vbTab & "Your registry might be corrupted. " & _
	vbLf & _
	"20" & vbTab & "Failure using the VxD loader. " & _
	vbLf & _
	"21" & vbTab & "System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. " & _
	vbLf & _
	"22" & vbTab & "This device is disabled. " & _
	vbLf & _
	"23" & vbTab & "System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. " & _
	vbLf & _
	"24" & vbTab & "This device is not present, is not working properly, or does not have all its drivers installed. " & _
	vbLf & _
	"25" & vbTab & "Windows is still setting up this device. " & _
	vbLf & _
	"26" & vbTab & "Windows is still setting up this device. " & _
	vbLf & _
	"27" & vbTab & "This device does not have valid log configuration. " & _
	vbLf & _
	"28" & vbTab & "The drivers for this device are not installed. " & _
	vbLf & _
	"29" & vbTab & "This device is disabled because the firmware of the device did not give it the required resources. " & _
	vbLf & _
	"30" & vbTab & "This device is using an Interrupt Request (IRQ) resource that another device is using. " & _
	vbLf & _
	"31" & vbTab & "This device is not working properly because Windows cannot load the drivers required for this device.")> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<BrowsableAttribute(True)> _
<TypeConverter(GetType(WMIValueTypeConverter))> _
   Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
       Get
           If curObj("ConfigManagerErrorCode") Is Nothing Then
               ' A null code reads as This_device_is_working_properly_, and
               ' IsConfigManagerErrorCodeNull is what tells that apart from a code WMI actually
               ' reported.
               Return CType(0, ConfigManagerErrorCodeValues)
           Else
               ' The enum is declared As Long, so the value is widened to Int64 before the cast.
               Return CType(System.Convert.ToInt64(curObj("ConfigManagerErrorCode")), ConfigManagerErrorCodeValues)
           End If
       End Get
   End Property

#End Region

#Region "IsConfigManagerUserConfigNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
       Get
           If curObj("ConfigManagerUserConfig") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "ConfigManagerUserConfig property"

''' <summary>
''' Boolean properties carry the converter too, so an unset flag shows blank in the grid instead of
''' False.
''' </summary>
<DescriptionAttribute("Indicates whether the device is using a user-defined configuration.")> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<BrowsableAttribute(True)> _
<TypeConverter(GetType(WMIValueTypeConverter))> _
   Public ReadOnly Property ConfigManagerUserConfig() As Boolean
       Get
           If curObj("ConfigManagerUserConfig") Is Nothing Then
               Return System.Convert.ToBoolean(0)
           Else
               ' CType applies Visual Basic conversion rules to the boxed value; a WMI boolean
               ' arrives as Boolean and passes through unchanged.
               Return CType(curObj("ConfigManagerUserConfig"), Boolean)
           End If
       End Get
   End Property

#End Region

#Region "IsCorrectableErrorNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsCorrectableErrorNull() As Boolean
       Get
           If curObj("CorrectableError") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "CorrectableError property"

<BrowsableAttribute(True)> _
<TypeConverter(GetType(WMIValueTypeConverter))> _
<DescriptionAttribute("CorrectableError property indicates whether the most recent error was correctable. This property is not used if ErrorInfo is set to 3." & vbLf & _
"Values: TRUE or FALSE.  If TRUE, the error is correctable.")> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property CorrectableError() As Boolean
       Get
           If curObj("CorrectableError") Is Nothing Then
               Return System.Convert.ToBoolean(0)
           Else
               Return CType(curObj("CorrectableError"), Boolean)
           End If
       End Get
   End Property

#End Region

#Region "CreationClassName property"

<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<DescriptionAttribute("CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified.")> _
   Public ReadOnly Property CreationClassName() As String
       Get
           ' Read as a plain string with no check that it names Win32_MemoryDevice;
           ' ManagementClassName is the property that reports the object's actual class through
           ' __CLASS.
           Return CType(curObj("CreationClassName"),String)
       End Get
   End Property

#End Region

#Region "Description property"

<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<DescriptionAttribute("The Description property provides a textual description of the object. ")> _
   Public ReadOnly Property Description() As String
       Get
           Return CType(curObj("Description"),String)
       End Get
   End Property

#End Region

#Region "DeviceID property"

<DescriptionAttribute("The DeviceID property contains a string that uniquely identifies the memory device." & vbLf & _
"Example: Memory Device 1")> _
<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property DeviceID() As String
       Get
           ' DeviceID is the key ConstructPath writes into the object path, so it is the value the
           ' key-taking constructors bind by.
           Return CType(curObj("DeviceID"),String)
       End Get
   End Property

#End Region

#Region "IsEndingAddressNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsEndingAddressNull() As Boolean
       Get
           If curObj("EndingAddress") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "EndingAddress property"

<TypeConverter(GetType(WMIValueTypeConverter))> _
<DescriptionAttribute("The EndingAddress property specifies the ending address referenced by an application or operating system. This memory address is mapped by a memory controller for this memory object.")> _
<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property EndingAddress() As ULong
       Get
           If curObj("EndingAddress") Is Nothing Then
               Return System.Convert.ToUInt64(0)
           Else
               ' Unboxed directly as ULong, matching a uint64 value from WMI; together with
               ' StartingAddress it bounds the address range this device maps.
               Return CType(curObj("EndingAddress"), ULong)
           End If
       End Get
   End Property

#End Region

#Region "IsErrorAccessNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsErrorAccessNull() As Boolean
       Get
           If curObj("ErrorAccess") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "ErrorAccess property"

   ''' <summary>
   ''' Zero is INVALID_ENUM_VALUE here, the member the getter returns for a null ErrorAccess.
   ''' </summary>
   Public Enum ErrorAccessValues
       INVALID_ENUM_VALUE = 0
       Other = 1
       Unknown = 2
       Read = 3
       Write = 4
       Partial_Write = 5
   End Enum

<TypeConverter(GetType(WMIValueTypeConverter))> _
<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<DescriptionAttribute("The ErrorAccess property indicates the memory access operation that caused the last error. This property is valid only when ErrorInfo is not set to 3.")> _
   Public ReadOnly Property ErrorAccess() As ErrorAccessValues
       Get
           If curObj("ErrorAccess") Is Nothing Then
               Return CType(0, ErrorAccessValues)
           Else
               Return CType(System.Convert.ToInt32(curObj("ErrorAccess")), ErrorAccessValues)
           End If
       End Get
   End Property

#End Region

#Region "IsErrorAddressNull property"

<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<Browsable(False)> _
   Public ReadOnly Property IsErrorAddressNull() As Boolean
       Get
           If curObj("ErrorAddress") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "ErrorAddress property"

''' <summary>
''' Whether this number is a system-level or a physical address is given separately by
''' SystemLevelAddress.
''' </summary>
<BrowsableAttribute(True)> _
<TypeConverter(GetType(WMIValueTypeConverter))> _
<DescriptionAttribute("The ErrorAddress property specifies the address of the last memory error. This property is used only when ErrorInfo is not set to 3.")> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property ErrorAddress() As ULong
       Get
           If curObj("ErrorAddress") Is Nothing Then
               Return System.Convert.ToUInt64(0)
           Else
               Return CType(curObj("ErrorAddress"), ULong)
           End If
       End Get
   End Property

#End Region

#Region "IsErrorClearedNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsErrorClearedNull() As Boolean
       Get
           If curObj("ErrorCleared") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "ErrorCleared property"

<BrowsableAttribute(True)> _
<TypeConverter(GetType(WMIValueTypeConverter))> _
<DescriptionAttribute("ErrorCleared is a boolean property indicating that the error reported in LastErrorCode property is now cleared.")> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property ErrorCleared() As Boolean
       Get
           If curObj("ErrorCleared") Is Nothing Then
               Return System.Convert.ToBoolean(0)
           Else
               Return CType(curObj("ErrorCleared"), Boolean)
           End If
       End Get
   End Property

#End Region

#Region "ErrorData property"

<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<DescriptionAttribute("The ErrorData property contains data captured from the last memory access with an error. The data occupies the first n octets of the array necessary to hold the number of bits specified by the ErrorTransferSize property. If ErrorTransferSize is 0, then this property is not used.")> _
Public ReadOnly Property ErrorData( ) As Byte()
	Get
		' Returned as Nothing when WMI holds no data; the description ties its meaningful length
		' to ErrorTransferSize.
		Return CType(curObj("ErrorData"),Byte( ))
	End Get
End Property

#End Region

#Region "IsErrorDataOrderNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsErrorDataOrderNull() As Boolean
       Get
           If curObj("ErrorDataOrder") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "ErrorDataOrder property"

   ''' <summary>
   ''' Zero is the named Unknown member, so a null ErrorDataOrder and a reported Unknown read the
   ''' same through this enum.
   ''' </summary>
   Public Enum ErrorDataOrderValues
       Unknown = 0
       Least_Significant_Byte_First = 1
       Most_Significant_Byte_First = 2
   End Enum

<TypeConverter(GetType(WMIValueTypeConverter))> _
<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<DescriptionAttribute("The ErrorDataOrder property indicates the ordering for data stored in the ErrorData property. This property is used only when ErrorTransferSize is 0.")> _
   Public ReadOnly Property ErrorDataOrder() As ErrorDataOrderValues
       Get
           If curObj("ErrorDataOrder") Is Nothing Then
               Return CType(0, ErrorDataOrderValues)
           Else
               Return CType(System.Convert.ToInt32(curObj("ErrorDataOrder")), ErrorDataOrderValues)
           End If
       End Get
   End Property

#End Region

#Region "ErrorDescription property"

<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<BrowsableAttribute(True)> _
<DescriptionAttribute("ErrorDescription is a free-form string supplying more information about the error recorded in LastErrorCode property, and information on any corrective actions that may be taken.")> _
   Public ReadOnly Property ErrorDescription() As String
       Get
           Return CType(curObj("ErrorDescription"),String)
       End Get
   End Property

#End Region

#Region "IsErrorGranularityNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsErrorGranularityNull() As Boolean
       Get
           If curObj("ErrorGranularity") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "ErrorGranularity property"

   ''' <summary>
   ''' Numbered to match the integers WMI reports: a reported 3 maps to Device_level and 4 to
   ''' Memory_partition_level.
   ''' </summary>
   Public Enum ErrorGranularityValues
       INVALID_ENUM_VALUE = 0
       Other = 1
       Unknown = 2
       Device_level = 3
       Memory_partition_level = 4
   End Enum

<DescriptionAttribute("The ErrorGranularity property identifies the level where the error can be resolved." & vbLf & _
"Example: Device level.")> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<TypeConverter(GetType(WMIValueTypeConverter))> _
<BrowsableAttribute(True)> _
   Public ReadOnly Property ErrorGranularity() As ErrorGranularityValues
       Get
           If curObj("ErrorGranularity") Is Nothing Then
               Return CType(0, ErrorGranularityValues)
           Else
               Return CType(System.Convert.ToInt32(curObj("ErrorGranularity")), ErrorGranularityValues)
           End If
       End Get
   End Property

#End Region

#Region "IsErrorInfoNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsErrorInfoNull() As Boolean
       Get
           If curObj("ErrorInfo") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "ErrorInfo property"

   ''' <summary>
   ''' Values 12 to 14 stay as members, so a reported 12 still converts to
   ''' Corrected_single_bit_error even though the description excludes them from this property.
   ''' </summary>
   Public Enum ErrorInfoValues
       INVALID_ENUM_VALUE = 0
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
   End Enum

<TypeConverter(GetType(WMIValueTypeConverter))> _
<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<DescriptionAttribute("The ErrorInfo property contains an integer enumeration describing the type of error that occurred most recently.  The values, 12-14 are not used with this property. These values indicate whether an error is correctable but this information is found in the CorrectableError property.")> _
   Public ReadOnly Property ErrorInfo() As ErrorInfoValues
       Get
           If curObj("ErrorInfo") Is Nothing Then
               Return CType(0, ErrorInfoValues)
           Else
               Return CType(System.Convert.ToInt32(curObj("ErrorInfo")), ErrorInfoValues)
           End If
       End Get
   End Property

#End Region

#Region "ErrorMethodology property"

<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<DescriptionAttribute("The ErrorMethodology property specifies the types of error checking used by the memory hardware.")> _
   Public ReadOnly Property ErrorMethodology() As String
       Get
           ' Returned as text exactly as WMI reports it; the class does not map it to any enum.
           Return CType(curObj("ErrorMethodology"),String)
       End Get
   End Property

#End Region

#Region "IsErrorResolutionNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsErrorResolutionNull() As Boolean
       Get
           If curObj("ErrorResolution") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "ErrorResolution property"

<TypeConverter(GetType(WMIValueTypeConverter))> _
<DescriptionAttribute("The ErrorResolution property specifies the amount of data actually determined to cause the error. This property is unused when the ErrorInfo property is set to 3.")> _
<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property ErrorResolution() As ULong
       Get
           If curObj("ErrorResolution") Is Nothing Then
               Return System.Convert.ToUInt64(0)
           Else
               ' Unboxed as ULong like the other uint64 properties; ShouldSerializeErrorResolution
               ' reports a null value to the grid.
               Return CType(curObj("ErrorResolution"), ULong)
           End If
       End Get
   End Property

#End Region

#Region "IsErrorTimeNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsErrorTimeNull() As Boolean
       Get
           If curObj("ErrorTime") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "ErrorTime property"

<BrowsableAttribute(True)> _
<TypeConverter(GetType(WMIValueTypeConverter))> _
<DescriptionAttribute("The ErrorTime property contains the time that the last memory error occurred. This property is valid only when ErrorInfo is not set to 3.")> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property ErrorTime() As DateTime
       Get
           If curObj("ErrorTime") Is Nothing = False Then
               ' A non-null value goes through ToDateTime, so a malformed string makes this
               ' getter throw ArgumentOutOfRangeException. A null value gives DateTime.MinValue,
               ' which IsErrorTimeNull tells apart.
               Return ToDateTime(CType(curObj("ErrorTime"), String))
           Else
               Return DateTime.MinValue
           End If
       End Get
   End Property

#End Region

#Region "IsErrorTransferSizeNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsErrorTransferSizeNull() As Boolean
       Get
           If curObj("ErrorTransferSize") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "ErrorTransferSize property"

<DescriptionAttribute("The ErrorTransferSize property specifies the size of the data (containing the last error) being transferred. This property is set to 0 if there is no error.")> _
<TypeConverter(GetType(WMIValueTypeConverter))> _
<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property ErrorTransferSize() As UInteger
       Get
           If curObj("ErrorTransferSize") Is Nothing Then
               Return System.Convert.ToUInt32(0)
           Else
               ' Unboxed as UInteger, matching a uint32 value from WMI.
               Return CType(curObj("ErrorTransferSize"), UInteger)
           End If
       End Get
   End Property

#End Region

#Region "IsInstallDateNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsInstallDateNull() As Boolean
       Get
           If curObj("InstallDate") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "InstallDate property"

<BrowsableAttribute(True)> _
<TypeConverter(GetType(WMIValueTypeConverter))> _
<DescriptionAttribute("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.")> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property InstallDate() As DateTime
       Get
           If curObj("InstallDate") Is Nothing = False Then
               ' Same rule as ErrorTime: malformed strings throw and a null value gives
               ' DateTime.MinValue.
               Return ToDateTime(CType(curObj("InstallDate"), String))
           Else
               Return DateTime.MinValue
           End If
       End Get
   End Property

#End Region

#Region "IsLastErrorCodeNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsLastErrorCodeNull() As Boolean
       Get
           If curObj("LastErrorCode") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "LastErrorCode property"

<BrowsableAttribute(True)> _
<TypeConverter(GetType(WMIValueTypeConverter))> _
<DescriptionAttribute("LastErrorCode captures the last error code reported by the logical device.")> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property LastErrorCode() As UInteger
       Get
           If curObj("LastErrorCode") Is Nothing Then
               Return System.Convert.ToUInt32(0)
           Else
               ' Unboxed as UInteger; the code is passed through without any interpretation.
               Return CType(curObj("LastErrorCode"), UInteger)
           End If
       End Get
   End Property

#End Region

#Region "Name property"

<BrowsableAttribute(True)> _
<DescriptionAttribute("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.")> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property Name() As String
       Get
           Return CType(curObj("Name"),String)
       End Get
   End Property

#End Region

#Region "IsNumberOfBlocksNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsNumberOfBlocksNull() As Boolean
       Get
           If curObj("NumberOfBlocks") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "NumberOfBlocks property"

<TypeConverter(GetType(WMIValueTypeConverter))> _
<DescriptionAttribute("Total number of consecutive blocks, each block the size of the value contained in the BlockSize property, which form this storage extent. Total size of the storage extent can be calculated by multiplying the value of the BlockSize property by the value of this property. If the value of BlockSize is 1, this property is the total size of the storage extent.")> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<BrowsableAttribute(True)> _
   Public ReadOnly Property NumberOfBlocks() As ULong
       Get
           If curObj("NumberOfBlocks") Is Nothing Then
               Return System.Convert.ToUInt64(0)
           Else
               ' The extent size is BlockSize times this count; with a BlockSize of 1, this count
               ' alone is the size in bytes. The class leaves that multiplication to callers.
               Return CType(curObj("NumberOfBlocks"), ULong)
           End If
       End Get
   End Property

#End Region

#Region "OtherErrorDescription property"

<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<DescriptionAttribute("The OtherErrorDescription property provides more information when the ErrorInfo property is set to 1.")> _
   Public ReadOnly Property OtherErrorDescription() As String
       Get
           ' The description ties this text to ErrorInfo being Other, value 1, but the getter
           ' returns it whatever ErrorInfo holds.
           Return CType(curObj("OtherErrorDescription"),String)
       End Get
   End Property

#End Region

#Region "PNPDeviceID property"

<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<BrowsableAttribute(True)> _
<DescriptionAttribute("Indicates the Win32 Plug and Play device ID of the logical device.  Example: *PNP030b")> _
   Public ReadOnly Property PNPDeviceID() As String
       Get
           Return CType(curObj("PNPDeviceID"),String)
       End Get
   End Property

#End Region

#Region "PowerManagementCapabilities property"

   ''' <summary>
   ''' Zero here is Unknown; these values are used only for the array elements of
   ''' PowerManagementCapabilities.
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

<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<BrowsableAttribute(True)> _
<DescriptionAttribute("Indicates the specific power-related capabilities of the logical device. The array values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-explanatory. The value, 3=""Enabled"" indicates that the power management features are currently enabled but the exact feature set is unknown or the information is unavailable. ""Power Saving Modes Entered Automatically"" (4) describes that a device can change its power state based on usage or other criteria. ""Power State Settable"" (5) indicates that the SetPowerState method is supported. ""Power Cycling Supported"" (6) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle"") and the Time parameter set to a specific date and time, or interval, for power-on.")> _
   Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
       Get
           ' Each element is converted through Int32 into the enum, one entry per element of the
           ' WMI array, keeping the order.
           Dim arrEnumValues As System.Array = CType(curObj("PowerManagementCapabilities"), System.Array)
           If arrEnumValues Is Nothing Then
               ' A missing array returns Nothing rather than an empty array, and with no
               ' ShouldSerialize method for this property the grid gets no null signal for it.
               Return Nothing
           End If
           ' Visual Basic declares arrays by upper bound, so Length minus 1 gives exactly Length
           ' elements; a three-element WMI array yields slots 0 to 2, and an empty one a
           ' zero-length result.
           Dim arrPowerManagementCapabilities(arrEnumValues.Length - 1) As PowerManagementCapabilitiesValues
           Dim count As Integer
           count = 0
           count = 0
           While count < arrEnumValues.Length
               ' Convert.ToInt32 widens each boxed element, whatever integer type it is, before
               ' the enum cast.
               arrPowerManagementCapabilities(count) = CType(System.Convert.ToInt32(arrEnumValues.GetValue(count)), PowerManagementCapabilitiesValues)
               count += 1
           End While
           Return arrPowerManagementCapabilities
       End Get
   End Property

#End Region

#Region "IsPowerManagementSupportedNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
       Get
           If curObj("PowerManagementSupported") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "PowerManagementSupported property"

<TypeConverter(GetType(WMIValueTypeConverter))> _
<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<DescriptionAttribute("Boolean indicating that the Device can be power managed - ie, put into a power save state. This boolean does not indicate that power management features are currently enabled, or if enabled, what features are supported. Refer to the PowerManagementCapabilities array for this information. If this boolean is false, the integer value 1, for the string, ""Not Supported"", should be the only entry in the PowerManagementCapabilities array.")> _
   Public ReadOnly Property PowerManagementSupported() As Boolean
       Get
           If curObj("PowerManagementSupported") Is Nothing Then
               Return System.Convert.ToBoolean(0)
           Else
               ' The cast leaves the WMI boolean unchanged;
               ' ShouldSerializePowerManagementSupported lets the grid blank a null value.
               Return CType(curObj("PowerManagementSupported"), Boolean)
           End If
       End Get
   End Property

#End Region

#Region "Purpose property"

<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<DescriptionAttribute("A free form string describing the media and/or its use.")> _
   Public ReadOnly Property Purpose() As String
       Get
           Return CType(curObj("Purpose"),String)
       End Get
   End Property

#End Region

#Region "IsStartingAddressNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsStartingAddressNull() As Boolean
       Get
           If curObj("StartingAddress") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "StartingAddress property"

<BrowsableAttribute(True)> _
<TypeConverter(GetType(WMIValueTypeConverter))> _
<DescriptionAttribute("The StartingAddress property specifies the beginning address referenced by an application or the operating system. This memory address is mapped by a memory controller for this memory object.")> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property StartingAddress() As ULong
       Get
           If curObj("StartingAddress") Is Nothing Then
               Return System.Convert.ToUInt64(0)
           Else
               ' Unboxed as ULong; EndingAddress reads the other end of the same range.
               Return CType(curObj("StartingAddress"), ULong)
           End If
       End Get
   End Property

#End Region

#Region "Status property"

<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<BrowsableAttribute(True)> _
<DescriptionAttribute("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states.")> _
   Public ReadOnly Property Status() As String
       Get
           ' Status is plain text, not an enum, so values such as OK or Degraded come back exactly
           ' as WMI spells them.
           Return CType(curObj("Status"),String)
       End Get
   End Property

#End Region

#Region "IsStatusInfoNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsStatusInfoNull() As Boolean
       Get
           If curObj("StatusInfo") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "StatusInfo property"

   ''' <summary>
   ''' Zero is INVALID_ENUM_VALUE, so a null StatusInfo returns a member whose name marks it as no
   ''' valid state.
   ''' </summary>
   Public Enum StatusInfoValues
       INVALID_ENUM_VALUE = 0
       Other = 1
       Unknown = 2
       Enabled = 3
       Disabled = 4
       Not_Applicable = 5
   End Enum

<TypeConverter(GetType(WMIValueTypeConverter))> _
<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<DescriptionAttribute("StatusInfo is a string indicating whether the logical device is in an enabled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this property does not apply to the logical device, the value, 5 (""Not Applicable""), should be used.")> _
   Public ReadOnly Property StatusInfo() As StatusInfoValues
       Get
           If curObj("StatusInfo") Is Nothing Then
               Return CType(0, StatusInfoValues)
           Else
               ' Widened with Convert.ToInt32 before the cast; a number beyond 5 keeps its numeric
               ' value with no member name.
               Return CType(System.Convert.ToInt32(curObj("StatusInfo")), StatusInfoValues)
           End If
       End Get
   End Property

#End Region

#Region "SystemCreationClassName property"

<BrowsableAttribute(True)> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<DescriptionAttribute("The scoping System's CreationClassName.")> _
   Public ReadOnly Property SystemCreationClassName() As String
       Get
           ' With SystemName, names the scoping system this device belongs to; both are plain
           ' strings, Nothing when absent.
           Return CType(curObj("SystemCreationClassName"),String)
       End Get
   End Property

#End Region

#Region "IsSystemLevelAddressNull property"

<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property IsSystemLevelAddressNull() As Boolean
       Get
           If curObj("SystemLevelAddress") Is Nothing Then
               Return True
           Else
               Return False
           End If
       End Get
   End Property

#End Region

#Region "SystemLevelAddress property"

<BrowsableAttribute(True)> _
<TypeConverter(GetType(WMIValueTypeConverter))> _
<DescriptionAttribute("The SystemLevelAddress property indicates whether the address information in the ErrorAddress property is a system-level address (TRUE) or a physical address (FALSE). This property is used only when ErrorInfo is not set to 3." & vbLf & _
"Values: TRUE or FALSE. If TRUE, ErrorAddress contains a system-level address.")> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
   Public ReadOnly Property SystemLevelAddress() As Boolean
       Get
           If curObj("SystemLevelAddress") Is Nothing Then
               Return System.Convert.ToBoolean(0)
           Else
               ' True means ErrorAddress holds a system-level address and False a physical one; a
               ' null value also reads as False.
               Return CType(curObj("SystemLevelAddress"), Boolean)
           End If
       End Get
   End Property

#End Region

#Region "SystemName property"

<DescriptionAttribute("The scoping System's Name.")> _
<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
<BrowsableAttribute(True)> _
   Public ReadOnly Property SystemName() As String
       Get
           Return CType(curObj("SystemName"),String)
       End Get
   End Property

#End Region
#End Region

   ''' <summary>
   ''' Accepts a path whose class name matches ManagementClassName, ignoring case. Any other path
   ''' is bound to a new object and checked by class and ancestry, which queries WMI at that path.
   ''' </summary>
   Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
       ' The name test needs no WMI call, so a path that already names Win32_MemoryDevice, in any
       ' letter case, is accepted at once.
       If (path Is Nothing = False) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
           Return True
       Else
           ' Reached for a path naming another class; binding it with the caller's scope and
           ' options lets the second overload read that object's __CLASS and __DERIVATION from
           ' WMI.
           Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
       End If
   End Function

   ''' <summary>
   ''' Checks the object's own __CLASS first, then each name in __DERIVATION, so instances of
   ''' classes derived from Win32_MemoryDevice are accepted as well. All comparisons are
   ''' case-insensitive and culture-invariant.
   ''' </summary>
   Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
       ' __CLASS holds the object's most derived class, so an instance of a subclass fails here
       ' and falls through to the ancestry scan.
       If (theObj Is Nothing = False) AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
           Return True
       Else
           ' __DERIVATION lists the superclasses of the object's class; a match anywhere in it
           ' accepts the object.
           Dim arrClassNames As System.Array = CType(theObj("__DERIVATION"), System.Array)
           If (arrClassNames Is Nothing = False) Then
               Dim count As Integer = 0
               count = 0
               While count < arrClassNames.Length
                   If (String.Compare(CType(arrClassNames.GetValue(count), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                       Return True
                   End If
                   count += 1
               End While
           End If
       End If
       ' Reached when neither the class nor any ancestor matches, or when __DERIVATION is absent.
       Return False
   End Function

#Region "Custom mapping code"

''' <summary>
''' The component model finds ShouldSerialize methods by name, private ones included, so each
''' must keep the exact name of its property. A False result marks the WMI value as null, which
''' is also what blanks it in the grid through WMIValueTypeConverter.
''' </summary>
Private Function ShouldSerializeAccess() As Boolean
	' Tests only for null: a value WMI actually reported, even 0, still serializes and is shown.
	If False = IsAccessNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializeAvailability() As Boolean
	If False = IsAvailabilityNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializeBlockSize() As Boolean
	If False = IsBlockSizeNull Then
		Return True
	End If
	Return False
End Function

''' <summary>
''' A reported code of 0 still counts as present here, so the grid shows the working-properly
''' member; only a null code blanks the cell.
''' </summary>
Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
	If False = IsConfigManagerErrorCodeNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
	If False = IsConfigManagerUserConfigNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializeCorrectableError() As Boolean
	If False = IsCorrectableErrorNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializeEndingAddress() As Boolean
	If False = IsEndingAddressNull Then
		Return True
	End If
	Return False
End Function

''' <summary>
''' Lets the converter blank a null ErrorAccess instead of showing INVALID_ENUM_VALUE.
''' </summary>
Private Function ShouldSerializeErrorAccess() As Boolean
	If False = IsErrorAccessNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializeErrorAddress() As Boolean
	If False = IsErrorAddressNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializeErrorCleared() As Boolean
	If False = IsErrorClearedNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializeErrorDataOrder() As Boolean
	If False = IsErrorDataOrderNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializeErrorGranularity() As Boolean
	If False = IsErrorGranularityNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializeErrorInfo() As Boolean
	If False = IsErrorInfoNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializeErrorResolution() As Boolean
	If False = IsErrorResolutionNull Then
		Return True
	End If
	Return False
End Function

''' <summary>
''' Parses a 25-character DMTF datetime (yyyymmddHHMMSS, a separator, six digits of
''' microseconds, a sign and three digits of offset minutes) and returns it in the local time
''' zone. A field written as asterisks is unknown and keeps the matching part of
''' DateTime.MinValue: year 1, month 1, day 1, 00:00:00, no fraction. Null, empty or
''' wrong-length input throws ArgumentOutOfRangeException.
''' </summary>
Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
	Dim year As Integer = DateTime.MinValue.Year
	Dim month As Integer = DateTime.MinValue.Month
	Dim day As Integer = DateTime.MinValue.Day
	Dim hour As Integer = DateTime.MinValue.Hour
	Dim minute As Integer = DateTime.MinValue.Minute
	Dim second As Integer = DateTime.MinValue.Second
	Dim millisec As Long = 0
	Dim tempString As String = dmtfDate
	Dim dtmRet As DateTime = DateTime.MinValue
	Dim tempDate As String = String.Empty
	' Null and empty are tested apart from the length check so that Length is never read on
	' Nothing.
	If (Nothing Is tempString) Then
		Throw New ArgumentOutOfRangeException
	End If
	If (tempString.Length = 0) Then
		Throw New ArgumentOutOfRangeException
	End If
	' The fixed offsets below depend on exactly this length. Date and time sit in 0-13, the
	' separator at 14, microseconds in 15-20, the offset sign at 21 and offset minutes in
	' 22-24.
	If (tempString.Length <> 25) Then
		Throw New ArgumentOutOfRangeException
	End If
	' Every parse below sits inside this Try, so a non-digit in any field comes out as
	' ArgumentOutOfRangeException rather than FormatException.
	Try
		' Characters 0 to 3 are the year; exactly four asterisks leave year 1, while a mix of
		' digits and asterisks fails Int32.Parse.
		tempDate = tempString.Substring(0, 4)
		If ("****" <> tempDate) Then
			year = Int32.Parse(tempDate)
		End If
		tempDate = tempString.Substring(4, 2)
		If ("**" <> tempDate) Then
			month = Int32.Parse(tempDate)
		End If
		tempDate = tempString.Substring(6, 2)
		If ("**" <> tempDate) Then
			day = Int32.Parse(tempDate)
		End If
		tempDate = tempString.Substring(8, 2)
		If ("**" <> tempDate) Then
			hour = Int32.Parse(tempDate)
		End If
		tempDate = tempString.Substring(10, 2)
		If ("**" <> tempDate) Then
			minute = Int32.Parse(tempDate)
		End If
		tempDate = tempString.Substring(12, 2)
		If ("**" <> tempDate) Then
			second = Int32.Parse(tempDate)
		End If
		' Position 14, the separator, is never read, so any character there is accepted.
		tempDate = tempString.Substring(15, 6)
		If ("******" <> tempDate) Then
			' One tick is 100 nanoseconds, so microseconds times 10 gives ticks. For example,
			' 123456 microseconds becomes 1234560 ticks, added after the DateTime is built.
			millisec = Int64.Parse(tempDate) * 10
		End If
		' Int32.Parse accepts a leading minus sign, so a field such as "-1" parses cleanly and
		' has to be rejected here.
		If (year < 0) OrElse (month < 0) _
				OrElse (day < 0) OrElse (hour < 0) _
				OrElse (minute < 0) OrElse (minute < 0) _
				OrElse (second < 0) OrElse (millisec < 0) Then
			Throw New ArgumentOutOfRangeException
		End If
	Catch e As Exception
		' The original exception, including the one thrown just above for a negative field, is
		' replaced by a new ArgumentOutOfRangeException without an inner exception.
		Throw New ArgumentOutOfRangeException
	End Try
	' Fields that parsed but are out of range, such as month 13 or hour 25, are rejected here
	' by the DateTime constructor, outside the Try block.
	dtmRet = New DateTime(year, month, day, hour, minute, second, 0)
	' Ticks are added after construction because the constructor's last argument counts only whole
	' milliseconds and is passed 0.
	dtmRet = dtmRet.AddTicks(millisec)
	' The local offset is taken for the parsed moment itself, so the daylight-saving rule in
	' force at that date applies, not the current one.
	Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dtmRet)
	Dim UTCOffset As Integer = 0
	Dim OffsetToBeAdjusted As Long = 0
	' 600000000 ticks make one minute, so this is the local UTC offset in minutes. Two hours
	' ahead of UTC gives 120.
	Dim OffsetMins As Long = (tickOffset.Ticks / TimeSpan.TicksPerMinute)
	tempDate = tempString.Substring(22, 3)
	' Three asterisks mean the offset is unknown, and the value is returned as written with no
	' time-zone shift.
	If (tempDate <> "***") Then
		' Sign and digits are parsed together, so an offset written as -300 comes out as -300
		' minutes.
		tempDate = tempString.Substring(21, 4)
		Try
			' Any text after the sign that is not a number is reported as
			' ArgumentOutOfRangeException, the same type every other bad input raises.
			UTCOffset = Int32.Parse(tempDate)
		Catch e As Exception
			Throw New ArgumentOutOfRangeException
		End Try
		' Shifts from the offset in the string to the local one. With +060 in the string and a
		' local offset of +120, 60 minutes are added.
		OffsetToBeAdjusted = OffsetMins - UTCOffset
		dtmRet = dtmRet.AddMinutes(CType(OffsetToBeAdjusted, Double))
	End If
	' The result's Kind stays Unspecified, since it comes from the seven-argument DateTime
	' constructor and Add calls that keep the Kind.
	Return dtmRet
End Function

''' <summary>
''' Formats a DateTime as the 25-character DMTF string that ToDateTime reads back, using the
''' local offset in force at that moment.
''' </summary>
Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
	Dim utcString As String = String.Empty
	' The offset is taken for the given moment, so a value inside daylight-saving time gets that
	' period's offset for this machine's zone.
	Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
	' Converts the offset from ticks to minutes; an offset of minus five hours gives -300.
	Dim OffsetMins As Long = (tickOffset.Ticks / TimeSpan.TicksPerMinute)
	' Offset minutes get only three digits. An offset beyond 999 minutes is handled by
	' converting the value to UTC and writing +000.
	If (Math.Abs(OffsetMins) > 999) Then
		' The digits written below are then in UTC, matching the +000 suffix chosen here.
		[date] = [date].ToUniversalTime
		utcString = "+000"
	Else
		If (tickOffset.Ticks >= 0) Then
			' Positive and zero offsets are padded to three digits: 60 minutes gives +060 and 0
			' gives +000.
			utcString = "+" + (tickOffset.Ticks / TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c)
		Else
			' The minus sign is stripped from the number and written separately so the digits
			' can be zero-padded. -300 stays -300 and -60 becomes -060.
			Dim strTemp As String = OffsetMins.ToString
			utcString = "-" + strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c)
		End If
	End If
	' Every field is zero-padded to a fixed width so its position matches the offsets
	' ToDateTime reads.
	Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, "0"c)
	dmtfDateTime += [date].Month.ToString.PadLeft(2, "0"c)
	dmtfDateTime += [date].Day.ToString.PadLeft(2, "0"c)
	dmtfDateTime += [date].Hour.ToString.PadLeft(2, "0"c)
	dmtfDateTime += [date].Minute.ToString.PadLeft(2, "0"c)
	dmtfDateTime += [date].Second.ToString.PadLeft(2, "0"c)
	' Always a period; ToDateTime skips this position, so any separator would read back the same.
	dmtfDateTime += "."
	' dtTemp keeps everything down to whole seconds, so subtracting its ticks leaves only the
	' fraction below one second.
	Dim dtTemp As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
	' Ticks past the whole second, times 1000 and divided by 10000, give microseconds. For
	' example, 1234560 leftover ticks give 123456.
	Dim microsec As Long = ((([date].Ticks - dtTemp.Ticks) * 1000) \ TimeSpan.TicksPerMillisecond)
	Dim strMicrosec As String = microsec.ToString
	' Keeps the fraction within the six characters the format allows, so the whole string
	' stays 25 characters long.
	If (strMicrosec.Length > 6) Then
		strMicrosec = strMicrosec.Substring(0, 6)
	End If
	' Left padding keeps leading zeros: 1230 microseconds is written as 001230, the six characters
	' ToDateTime expects.
	dmtfDateTime += strMicrosec.PadLeft(6, "0"c)
	' The four-character offset completes the 25 characters: fourteen for date and time, one
	' separator, six fraction digits and four for the offset.
	dmtfDateTime += utcString
	Return dmtfDateTime
End Function

''' <summary>
''' Lets the converter blank ErrorTime when WMI holds no time, instead of showing DateTime.MinValue.
''' </summary>
Private Function ShouldSerializeErrorTime() As Boolean
	If False = IsErrorTimeNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializeErrorTransferSize() As Boolean
	If False = IsErrorTransferSizeNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializeInstallDate() As Boolean
	If False = IsInstallDateNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializeLastErrorCode() As Boolean
	If False = IsLastErrorCodeNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializeNumberOfBlocks() As Boolean
	If False = IsNumberOfBlocksNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializePowerManagementSupported() As Boolean
	If False = IsPowerManagementSupportedNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializeStartingAddress() As Boolean
	If False = IsStartingAddressNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializeStatusInfo() As Boolean
	If False = IsStatusInfoNull Then
		Return True
	End If
	Return False
End Function

Private Function ShouldSerializeSystemLevelAddress() As Boolean
	If False = IsSystemLevelAddressNull Then
		Return True
	End If
	Return False
End Function

#End Region

#Region "Method Implementations"

#Region "CommitObject"

<BrowsableAttribute(True)> _
Public Sub CommitObject()
	' An embedded object has no path to write to, so nothing is sent.
	If isEmbedded = False Then
		' Put sends the bound object's current property values to WMI; since the WMI-valued
		' properties here are read-only, changes have to come through LateBoundObject.
		PrivateLateBoundObject.Put()
	End If
End Sub

#End Region

#Region "Helper functions"

#Region "Private, static variable to hold the user supplied WMI namespace."

   ''' <summary>
   ''' Backing field for StaticScope; it is Nothing until a caller sets it, and while it is Nothing
   ''' the shared methods build their own scope.
   ''' </summary>
   Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

#End Region

#Region "Static helper function to generate a path string for this object."

''' <summary>
''' Builds a full object path keyed by DeviceID. The key Memory Device 1 gives
''' root\CimV2:Win32_MemoryDevice.DeviceID="Memory Device 1". Backslashes and quotes in the
''' key are escaped.
''' </summary>
Private Shared Function ConstructPath( keyDeviceID As String ) As String
	Dim strPath As String = "root\CimV2:Win32_MemoryDevice"
       ' Backslashes are doubled before quotes are escaped; in the other order the backslash just
       ' added before each quote would be doubled too, turning a"b into a\\"b instead of a\"b.
       strPath = String.Concat(strPath, ".DeviceID=", """", keyDeviceID.Replace("\", "\\").Replace("""", "\"""), """")
       Return strPath
   End Function
#End Region

#Region "Enumerator implementation"

Public Shared Function GetInstances() As MemoryDeviceCollection
	' The typed Nothing selects the overload taking EnumerationOptions; a bare Nothing would
	' match more than one overload.
	Return GetInstances(Nothing, CType(Nothing, EnumerationOptions))
End Function

''' <summary>
''' condition is the body of a WQL where clause; no property list is given, so every property is
''' returned.
''' </summary>
Public Shared Function GetInstances(ByVal condition As String) As MemoryDeviceCollection
	Return GetInstances(Nothing, condition, Nothing)
End Function

''' <summary>
''' Returns all instances, with only the named properties filled and the rest null.
''' </summary>
Public Shared Function GetInstances(ByVal selectedProperties As String()) As MemoryDeviceCollection
	Return GetInstances(Nothing, Nothing, selectedProperties)
End Function

''' <summary>
''' Filters by condition and fills only the selected properties.
''' </summary>
Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As MemoryDeviceCollection
	Return GetInstances(Nothing, condition, selectedProperties)
End Function

''' <summary>
''' Without a scope, StaticScope is used if set, otherwise a new scope on root\CimV2. Options
''' passed by the caller are used unchanged; only the default options set EnsureLocatable.
''' </summary>
Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As MemoryDeviceCollection
	If (mgmtScope Is Nothing) Then
		If (statMgmtScope Is Nothing) Then
			' The new scope gets root\CimV2 as its namespace, and its server stays at the
			' ManagementScope default, the local machine.
			mgmtScope = New ManagementScope
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
	End If
	' The class path names Win32_MemoryDevice in root\CimV2; the scope chosen above supplies the
	' connection.
	Dim pathObj As New ManagementPath
       pathObj.ClassName = "Win32_MemoryDevice"
	pathObj.NamespacePath = CreatedWmiNamespace
	Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
	If enumOptions Is Nothing Then
		enumOptions = New EnumerationOptions
		' Makes each returned object carry its path, so its wrapper can later be committed,
		' deleted or have methods invoked.
		enumOptions.EnsureLocatable = true
	End If
	' GetInstances on the class enumerates its instances, and the result set is wrapped here
	' without being walked.
	Return New MemoryDeviceCollection(clsObject.GetInstances(enumOptions))
End Function

''' <summary>
''' Uses the given scope, or the StaticScope fallback, with a condition and every property.
''' </summary>
Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As MemoryDeviceCollection
	Return GetInstances(mgmtScope, condition, Nothing)
End Function

''' <summary>
''' Uses the given scope with no condition and only the named properties.
''' </summary>
Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties As String()) As MemoryDeviceCollection
	Return GetInstances(mgmtScope, Nothing, selectedProperties)
End Function


''' <summary>
''' Builds a WQL select on Win32_MemoryDevice from condition and selectedProperties. A null
''' condition returns every instance. Properties left out of the selection come back null, so
''' their typed getters return zero defaults.
''' </summary>
Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As MemoryDeviceCollection
	If (mgmtScope Is Nothing) Then
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New ManagementScope
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
	End If
       ' SelectQuery assembles the WQL text from the class name, condition and property list, so
       ' condition is inserted as written and must be valid WQL on its own.
       Dim objectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_MemoryDevice", condition, selectedProperties))
	Dim enumOptions As EnumerationOptions = New EnumerationOptions
	' Always set here, unlike in the overload taking EnumerationOptions.
	enumOptions.EnsureLocatable = true
	objectSearcher.Options = enumOptions
	' Get runs the query; the result set is wrapped, and each MemoryDevice is built only as it is
	' enumerated.
	Return New MemoryDeviceCollection(objectSearcher.Get)
End Function

#End Region

''' <summary>
''' The new instance exists only in memory until CommitObject writes it. It uses StaticScope if
''' set, otherwise a new scope on root\CimV2.
''' </summary>
<BrowsableAttribute(True)> _
Public Shared Function CreateInstance() As MemoryDevice
	Dim mgmtScope As ManagementScope = Nothing
	If (statMgmtScope Is Nothing) Then
		mgmtScope = New ManagementScope
		mgmtScope.Path.NamespacePath = CreatedWmiNamespace
	Else
		mgmtScope = statMgmtScope
	End If
       ' A path holding only the class name; the scope chosen above supplies server and namespace.
       Dim mgmtPath As New ManagementPath(CreatedClassName)
       Dim tmpMgmtClass As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
       ' CreateInstance on the class gives an unsaved ManagementObject, which the ManagementObject
       ' constructor wraps as a bound, non-embedded wrapper. Values for it have to be set through
       ' LateBoundObject, because every WMI-valued property here is read-only.
       Return New MemoryDevice(tmpMgmtClass.CreateInstance)
   End Function
''' <summary>
''' Removes the instance through WMI using the path of the bound object.
''' </summary>
<BrowsableAttribute(True)> _
   Public Sub Delete()
       PrivateLateBoundObject.Delete()
   End Sub


#End Region

#End Region

#Region "GetMethodParameters"

   ''' <summary>
   ''' Calls the WMI Reset method, which takes no input, and returns its ReturnValue. An embedded
   ''' object returns 0 without any call, so 0 on its own does not prove the device was reset.
   ''' </summary>
   Public Function [Reset]() As UInteger
       If isEmbedded = False Then
           ' Reset takes no arguments, so Nothing is passed where an in-parameters object would
           ' go.
           Dim inParams As System.Management.ManagementBaseObject = Nothing
           Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Reset", inParams, Nothing)
           ' ReturnValue arrives boxed in the out-parameters; Convert.ToUInt32 unboxes it whatever
           ' integer type it has.
           Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
       Else
           Return System.Convert.ToUInt32(0)
       End If
   End Function

   ''' <summary>
   ''' PowerState is passed as is, and Time is sent as a DMTF string from ToDmtfDateTime. Returns
   ''' the ReturnValue from WMI, or 0 for an embedded object without any call.
   ''' </summary>
   Public Function SetPowerState(ByVal PowerState As UInt16, ByVal Time As DateTime) As UInteger
       If isEmbedded = False Then
           Dim inParams As System.Management.ManagementBaseObject = Nothing
           ' GetMethodParameters returns an object shaped by the method's input signature, so only
           ' PowerState and Time need filling.
           inParams = PrivateLateBoundObject.GetMethodParameters("SetPowerState")
           inParams("PowerState") = PowerState
           ' The DMTF text carries this machine's UTC offset at that moment, or +000 with the time
           ' in UTC when that offset exceeds 999 minutes.
           inParams("Time") = ToDmtfDateTime(Time)
           Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)
           ' Same ReturnValue handling as Reset.
           Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
       Else
           Return System.Convert.ToUInt32(0)
       End If
   End Function

#End Region

#Region "Type converter"

''' <summary>
''' Property-grid converter that forwards every call to the standard converter of the property's
''' own type. The only change is how missing values are displayed.
''' </summary>
Public Class WMIValueTypeConverter
	Inherits TypeConverter
	''' <summary>
	''' Converter for the declared property type, obtained once when this converter is created.
	''' </summary>
	Private baseConverter As TypeConverter

	''' <summary>
	''' The component model passes the declared property type when it creates a converter that
	''' has a constructor of this shape.
	''' </summary>
	Public Sub New(ByVal baseType As Type)
		baseConverter = TypeDescriptor.GetConverter(baseType)
	End Sub

	''' <summary>
	''' This and the other Can..., Get... and CreateInstance overrides delegate unchanged, so enums,
	''' numbers, Booleans and dates keep their usual parsing and drop-downs.
	''' </summary>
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

	''' <summary>
	''' For an enum property the base converter lists its members, which the grid offers as choices.
	''' </summary>
	Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
		Return baseConverter.GetStandardValues(context)
	End Function

	Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
		Return baseConverter.GetStandardValuesExclusive(context)
	End Function

	Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
		Return baseConverter.GetStandardValuesSupported(context)
	End Function

	''' <summary>
	''' For a property whose WMI value is null, the grid shows an empty string instead of the
	''' zero, False or MinValue that the typed getter substitutes. Without a context the value
	''' is always converted normally.
	''' </summary>
	Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
		' context.Instance is the MemoryDevice being shown, and the descriptor's answer comes from
		' that object's ShouldSerialize method for the property.
		If context Is Nothing OrElse context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
			Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End If

		' Empty text is returned for a null WMI value whatever destinationType was asked for.
		Return ""
	End Function

End Class

#End Region

#Region "System properties class"

''' <summary>
''' Exposes the WMI system properties, the ones named with a double underscore, of the wrapped
''' object. ExpandableObjectConverter lets a property grid show it as a nested node.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class ManagementSystemProperties
	''' <summary>
	''' Reference to the wrapped object; for a MemoryDevice this is the same object its getters
	''' read.
	''' </summary>
	Private PrivateLateBoundObject As System.Management.ManagementBaseObject
	''' <summary>
	''' Holds a reference to the object, so every property is read live at each access.
	''' </summary>
	Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
		PrivateLateBoundObject = ManagedObject
	End Sub
	<Browsable(True)> _
	Public ReadOnly Property GENUS() As Integer
		Get
			' __GENUS separates a class from an instance; WMI reports 1 for a class and 2 for an
			' instance.
			Return CType(PrivateLateBoundObject("__GENUS"), Integer)
		End Get
	End Property
	<Browsable(True)> _
	Public ReadOnly Property [CLASS]( ) As String
		Get
			Return CType(PrivateLateBoundObject("__CLASS"),String)
		End Get
	End Property
	<Browsable(True)> _
	Public ReadOnly Property SUPERCLASS( ) As String
		Get
			' Name of the immediate superclass, the first entry in DERIVATION.
			Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
		End Get
	End Property
	<Browsable(True)> _
	Public ReadOnly Property DYNASTY( ) As String
		Get
			' Top class of the inheritance chain the object belongs to.
			Return CType(PrivateLateBoundObject("__DYNASTY"),String)
		End Get
	End Property
	<Browsable(True)> _
	Public ReadOnly Property RELPATH( ) As String
		Get
			' Relative path: the class name plus key values, without server or namespace.
			Return CType(PrivateLateBoundObject("__RELPATH"),String)
		End Get
	End Property
	<Browsable(True)> _
	Public ReadOnly Property PROPERTY_COUNT( ) As Integer
		Get
			' Count of the object's non-system properties.
			Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
		End Get
	End Property
	<Browsable(True)> _
	Public ReadOnly Property DERIVATION( ) As String()
		Get
			' Ancestor class names from the immediate superclass outward; CheckIfProperClass scans
			' the same data.
			Return CType(PrivateLateBoundObject("__DERIVATION"),String())
		End Get
	End Property
	<Browsable(True)> _
	Public ReadOnly Property SERVER( ) As String
		Get
			' Name of the computer the object came from.
			Return CType(PrivateLateBoundObject("__SERVER"),String)
		End Get
	End Property
	<Browsable(True)> _
	Public ReadOnly Property [NAMESPACE]( ) As String
		Get
			Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
		End Get
	End Property
	<Browsable(True)> _
	Public ReadOnly Property PATH( ) As String
		Get
			' Full path including server and namespace; an object with no path of its own can
			' return Nothing here.
			Return CType(PrivateLateBoundObject("__PATH"),String)
		End Get
	End Property
End Class

#End Region


End Class
