' Wraps one instance of the WMI class Win32_CDROMDrive in root\CimV2 as a designer-visible
' Component, and every property getter reads late-bound from a single current object. Constructors
' either bind a ManagementObject from a scope and a path, built from a DeviceID key when one is
' given, or wrap an existing object. Anything whose class and derivation chain both lack
' Win32_CDROMDrive is rejected, unless no path was given. Missing WMI values come back as zero,
' False or Nothing, and the matching Is…Null and ShouldSerialize… members let the nested
' WMIValueTypeConverter show them blank. Shared GetInstances and CreateInstance fall back from an
' explicit scope to StaticScope to a fresh root\CimV2 scope, and the DMTF helpers convert
' InstallDate and SetPowerState's Time.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management

''' <summary>
''' Represents the properties and methods of a WMI class.
''' <para>
''' CDROM Drive. The CDROM Drive object represents the capabilities and management capacity of a common read-only media access device. Removable media may or may not be supported. Some of the properties are inherited from CIM_MediaAccessDevice, the parent class of this class (through inheritance on CIM_LogicalDevice and CIM_LogicalDevice->CIM_LogicalDisk).
''' </para>
''' </summary>
Public Class CDROMDrive
    Inherits System.ComponentModel.Component

    'Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    'Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_CDROMDrive"

    'Private member variable to hold the ManagementScope which is used by the various methods.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    ''' <summary>
    ''' Wraps the same object as curObj and exposes its double-underscore system properties. Every
    ''' constructor that completes sets it, so SystemProperties is not Nothing after a successful
    ''' construction.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties

    ''' <summary>
    ''' The bound instance used for Scope, Path, Put, Delete and method calls. Only the path-based
    ''' constructors and the ManagementObject constructor set it, so it stays Nothing when a plain
    ''' ManagementBaseObject is wrapped.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject

    ''' <summary>
    ''' Backing flag for AutoCommit. It starts True and is read only by that property's getter.
    ''' </summary>
    Private AutoCommitProp As Boolean = True

    'Private variables to hold the embedded property representing the WMI object.
    Private embeddedObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' The object every WMI property getter reads: the bound PrivateLateBoundObject, or embeddedObj
    ''' for embedded wrappers. Each constructor assigns it last, so ManagementClassName still sees
    ''' Nothing while CheckIfProperClass runs during construction.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' Set to True only by the ManagementBaseObject constructor. Scope, Path, CommitObject, Reset
    ''' and SetPowerState test it and skip the bound object, returning Nothing or 0 or ignoring
    ''' assignments instead.
    ''' </summary>
    Private isEmbedded As Boolean = False

#Region "Constructors"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Initializes a new instance of the <see cref="CDROMDrive" /> class.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub New()
        ' Delegates with every argument Nothing. Because the path is Nothing, the full constructor
        ' skips the class check and creates the ManagementObject without a path, so Path must be
        ' assigned before the wrapper addresses a real instance.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Initializes a new instance of the <see cref="CDROMDrive" /> class.
    '''     Uses the specified path to bind to the object.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal keyDeviceID As String)
        ' Builds the object path from the DeviceID key with ConstructPath and leaves the scope
        ' Nothing, so the namespace comes from the path text itself. A Nothing key raises
        ' NullReferenceException inside ConstructPath before any WMI call.
        Me.New(CType(Nothing, System.Management.ManagementScope), New ManagementPath(ConstructPath(keyDeviceID)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Initializes a new instance of the <see cref="CDROMDrive" /> class.
    '''     Binds to the specified management scope.
    ''' </summary>
    ''' <param name="mgmtScope">Binds to the specified management scope.</param>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyDeviceID As String)
        ' Same key-to-path conversion as the single-key constructor, but the given scope is passed
        ' on both to the class check and to the ManagementObject that gets created.
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyDeviceID)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Initializes a new instance of the <see cref="CDROMDrive" /> class.
    '''     Uses the specified parameters to bind.
    ''' </summary>
    ''' <param name="path">A <see cref="ManagementPath" />.</param>
    ''' <param name="getOptions">An <see cref="ObjectGetOptions" />.</param>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        ' The scope is Nothing here. No constructor consults the shared StaticScope; only
        ' GetInstances and CreateInstance fall back to it.
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Initializes a new instance of the <see cref="CDROMDrive" /> class.
    '''     Binds to the specified management scope.
    ''' </summary>
    ''' <param name="mgmtScope">A <see cref="ManagementScope" />.</param>
    ''' <param name="path">A <see cref="ManagementPath" />.</param>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As ManagementPath)
        ' Passes getOptions as Nothing, unchanged, to both CheckIfProperClass and the
        ' ManagementObject constructor.
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Initializes a new instance of the <see cref="CDROMDrive" /> class.
    '''     Uses the specified parameters to bind.
    ''' </summary>
    ''' <param name="path">A <see cref="ManagementPath" />.</param>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal path As ManagementPath)
        ' Equivalent to the path-and-options constructor with both scope and options Nothing.
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Initializes a new instance of the <see cref="CDROMDrive" /> class.
    '''     Uses the specified parameters to bind.
    ''' </summary>
    ''' <param name="mgmtScope">Binds to the specified management scope.</param>
    ''' <param name="path">A <see cref="ManagementPath" />.</param>
    ''' <param name="getOptions">An <see cref="ObjectGetOptions" />.</param>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As ManagementPath, _
                   ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        ' The class check runs only for a non-null path. A null path goes straight to creating an
        ' unbound object.
        If ((path Is Nothing) _
                    = False) Then
            ' ManagementClassName still returns the constant Win32_CDROMDrive at this point
            ' because curObj is unset. A path naming that class passes without a WMI round trip;
            ' any other class name makes the check fetch the object and inspect its derivation.
            If (CheckIfProperClass(mgmtScope, path, getOptions) = False) Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If
        ' The object is created only after the check passes. Nothing is set on this wrapper if the
        ' check throws.
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' curObj must point at the bound object, because every property getter reads through it.
        Me.curObj = Me.PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Wraps an existing ManagementObject, such as one produced by enumeration or CreateInstance.
    ''' VB overload resolution prefers this constructor over the ManagementBaseObject one for such
    ''' arguments, so the result stays non-embedded and keeps Path, Scope, Put and method calls.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        'Check that the object is the proper class
        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Wraps a ManagementBaseObject that is not a ManagementObject, for example an object-valued
    ''' property of another instance, for reading only. No bound object exists, so the scope, path,
    ''' commit and method members become no-ops.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        If CheckIfProperClass(theObject) Then
            embeddedObj = theObject
            ' The system-property view reads from the embedded object directly, since no bound
            ' object exists to read from.
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

#End Region

#Region "ManagementSystemProperties"

    'The ManagementSystemProperties type is used to expose WMI system properties as properties of this WMI class.
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        ''' <summary>
        ''' The object whose system properties are read. It is the same reference the outer
        ''' wrapper's getters use, so both views show the same data.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New()
            Me.PrivateLateBoundObject = ManagedObject
        End Sub

        ''' <summary>
        ''' CInt turns a missing value into 0 under VB conversion rules instead of throwing.
        ''' </summary>
        <BrowsableAttribute(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                Return CInt(Me.PrivateLateBoundObject("__GENUS"))
            End Get
        End Property

        ''' <summary>
        ''' The brackets escape the VB keyword. The value is the instance's own class, which can be
        ''' a subclass of Win32_CDROMDrive when the derivation check accepted it.
        ''' </summary>
        <BrowsableAttribute(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CStr(Me.PrivateLateBoundObject("__CLASS"))
            End Get
        End Property

        ''' <summary>
        ''' Name of the direct parent class. As with the other string system properties, CStr gives
        ''' Nothing for a missing value.
        ''' </summary>
        <BrowsableAttribute(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CStr(Me.PrivateLateBoundObject("__SUPERCLASS"))
            End Get
        End Property

        ''' <summary>
        ''' Name of the top-most class in the instance's derivation chain.
        ''' </summary>
        <BrowsableAttribute(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CStr(Me.PrivateLateBoundObject("__DYNASTY"))
            End Get
        End Property

        ''' <summary>
        ''' The class-and-key part of the path, where the key is DeviceID, the same key
        ''' ConstructPath writes.
        ''' </summary>
        <BrowsableAttribute(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CStr(Me.PrivateLateBoundObject("__RELPATH"))
            End Get
        End Property

        ''' <summary>
        ''' Number of non-system properties on the instance, read through the same CInt conversion
        ''' as GENUS.
        ''' </summary>
        <BrowsableAttribute(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CInt(Me.PrivateLateBoundObject("__PROPERTY_COUNT"))
            End Get
        End Property

        ''' <summary>
        ''' Array of ancestor class names, nearest first. CheckIfProperClass walks this same system
        ''' property to accept subclasses. The CType needs the stored value to be a String array or
        ''' Nothing.
        ''' </summary>
        <BrowsableAttribute(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        ''' <summary>
        ''' Name of the machine the instance came from, read as text.
        ''' </summary>
        <BrowsableAttribute(True)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CStr(Me.PrivateLateBoundObject("__SERVER"))
            End Get
        End Property

        ''' <summary>
        ''' Namespace of the instance; for objects created by this class it is root\CimV2 unless a
        ''' different scope was supplied.
        ''' </summary>
        <BrowsableAttribute(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CStr(Me.PrivateLateBoundObject("__NAMESPACE"))
            End Get
        End Property

        ''' <summary>
        ''' Full path as text, including server and namespace. The outer Path property instead
        ''' returns a ManagementPath object taken from the bound instance.
        ''' </summary>
        <BrowsableAttribute(True)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CStr(Me.PrivateLateBoundObject("__PATH"))
            End Get
        End Property
    End Class

#End Region

#Region "Property mapping for WMI properties"

    '''<summary>
    ''' <para>Originating Namespace: Root\CimV2</para>
    '''<para>Originating Class: Win32_CDROMDrive</para>
    '''</summary>
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns a literal rather than CreatedWmiNamespace, so the two must change together
            ' if the namespace ever changes.
            Return "root\CimV2"
        End Get
    End Property

    '''<summary>
    ''' <para>Originating Namespace: Root\CimV2</para>
    '''<para>Originating Class: Win32_CDROMDrive</para>
    '''</summary>
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the constant and replaces it with the live __CLASS only when an object
            ' with a class path is present. An empty or missing __CLASS falls back to the
            ' constant, so the result is never Nothing or empty.
            Dim strRet As String = CreatedClassName
            If Not (curObj Is Nothing) Then
                If Not (curObj.ClassPath Is Nothing) Then
                    ' For a subclass instance this returns the subclass name, so a later Path
                    ' check compares against that subclass rather than Win32_CDROMDrive.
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

    ''' <summary>
    ''' Always the wrapper built in the constructor. It is not rebuilt when Path changes, but it
    ''' reads through the same object reference.
    ''' </summary>
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property

    ''' <summary>
    ''' Hidden from the property browser. It returns curObj, which for embedded wrappers is the
    ''' embedded object and not PrivateLateBoundObject.
    ''' </summary>
    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return Me.curObj
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Reads and writes go to the bound object's scope. An embedded wrapper reports Nothing
            ' and drops assignments without error.
            If (Me.isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            If (Me.isEmbedded = False) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            Me.AutoCommitProp = value
        End Set
    End Property

    <BrowsableAttribute(True)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' Embedded wrappers have no path of their own and return Nothing.
            If (Me.isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementPath)
            If (Me.isEmbedded = False) Then
                ' Validates before assigning: a path to a class that does not derive from
                ' Win32_CDROMDrive throws ArgumentException and leaves the current binding as it
                ' was. Scope and options are Nothing here, so a path that fails the name match is
                ' fetched with default settings to read its derivation.
                If (CheckIfProperClass(Nothing, value, Nothing) = False) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                ' Assigning the path rebinds the ManagementObject, so later getters read the newly
                ' addressed instance.
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared across all instances. Setting it changes the scope used by later GetInstances
            ' and CreateInstance calls that are given no scope, but not constructors or objects
            ' already bound.
            Return statMgmtScope
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            statMgmtScope = value
        End Set
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsAvailabilityNull() As Boolean
        Get
            ' Separates a missing Availability from a real one, because the getter turns a missing
            ' value into INVALID_ENUM_VALUE (0).
            If (Me.curObj("Availability") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("The availability and status of the device.  For example, the Availability property indicates that the device is running and has full power (value=3), or is in a warning (4), test (5), degraded (10) or power save state (values 13-15 and 17). Regarding the power saving states, these are defined as follows: Value 13 (""Power Save - Unknown"") indicates that the device is known to be in a power save mode, but its exact status in this mode is unknown; 14 (""Power Save - Low Power Mode"") indicates that the device is in a power save state but still functioning, and may exhibit degraded performance; 15 (""Power Save - Standby"") describes that the device is not functioning but could be brought to full power 'quickly'; and value 17 (""Power Save - Warning"") indicates that the device is in a warning state, though also in a power save mode.")> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property Availability() As AvailabilityValues
        Get
            ' A missing value is cast from 0, which is INVALID_ENUM_VALUE. Numbers outside the
            ' declared members are still cast and keep their number, since VB enum casts do no
            ' range check.
            If (Me.curObj("Availability") Is Nothing) Then
                Return CType(Convert.ToInt32(0), AvailabilityValues)
            Else
                ' Convert.ToInt32 accepts whatever integer width WMI boxed the value in, before
                ' the enum cast.
                Return CType(Convert.ToInt32(Me.curObj("Availability")), AvailabilityValues)
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("Capabilities of the media access device.  For example, the device may support ""Random Access"", removable media and ""Automatic Cleaning"".  In this case, the values 3, 7 and 9 would be written to the array. " & vbLf & "Several of the enumerated values require some explanation: 1) Value 11, Supports Dual Sided Media, distinguishes a Device that can access both sides of dual sided Media, from a Device that reads only a single side and requires the Media to be flipped; and, 2) Value 12, Predismount Eject Not Required, indicates that Media does not have to be explicitly ejected from the Device before being accessed by a PickerElement.")> _
    Public ReadOnly Property Capabilities() As CapabilitiesValues()
        Get
            ' Copies the WMI array into a typed enum array element by element. A missing property
            ' returns Nothing, and an empty WMI array gives a zero-length result because arrayTemp
            ' is declared with upper bound -1.
            Dim arrEnumVals As Array = CType(Me.curObj("Capabilities"), Array)
            If (arrEnumVals Is Nothing) Then
                Return Nothing
            End If
            Dim arrayTemp(arrEnumVals.Length - 1) As CapabilitiesValues
            Dim enumCount As Integer = 0
            enumCount = 0
            Do While (enumCount < arrEnumVals.Length)
                ' Each element goes through Convert.ToInt32, so any integer width converts. For
                ' example, a stored {4, 12} becomes {Supports_Writing,
                ' Predismount_Eject_Not_Required}.
                arrayTemp(enumCount) = CType(Convert.ToInt32(arrEnumVals.GetValue(enumCount)), CapabilitiesValues)
                enumCount = (enumCount + 1)
            Loop
            Return arrayTemp
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("An array of free-form strings providing more detailed explanations for any of the access device features indicated in the Capabilities array. Note, each entry of this array is related to the entry in the Capabilities array that is located at the same index.")> _
    Public ReadOnly Property CapabilityDescriptions() As String()
        Get
            ' No element-wise conversion happens here, unlike Capabilities. Entries pair by index
            ' with Capabilities, so both arrays should be read from the same object.
            Return CType(Me.curObj("CapabilityDescriptions"), String())
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("The Caption property is a short textual description (one-line string) of the object.")> _
    Public ReadOnly Property Caption() As String
        Get
            ' String getters have no Is…Null companion: CStr of a missing value returns Nothing,
            ' so callers test the result itself.
            Return CStr(Me.curObj("Caption"))
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("A free form string indicating the algorithm or tool used by the device to support compression. If it is not possible or not desired to describe the compression scheme (perhaps because it is not known), recommend using the following words: ""Unknown"" to represent that it is not known whether the device supports compression capabilities or not, ""Compressed"" to represent that the device supports compression capabilities but either its compression scheme is not known or not disclosed, and ""Not Compressed"" to represent that the devices does not support compression capabilities.")> _
    Public ReadOnly Property CompressionMethod() As String
        Get
            Return CStr(Me.curObj("CompressionMethod"))
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
        Get
            If (Me.curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("Indicates the Win32 Configuration Manager error code.  The following values may be returned: " & vbLf & "0" & vbTab & "This device is working properly. " & vbLf & "1" & vbTab & "This device is not configured correctly. " & vbLf & "2" & vbTab & "Windows cannot load the driver for this device. " & vbLf & "3" & vbTab & "The driver for this device might be corrupted, or your system may be running low on memory or other resources. " & vbLf & "4" & vbTab & "This device is not working properly. One of its drivers or your registry might be corrupted. " & vbLf & "5" & vbTab & "The driver for this device needs a resource that Windows cannot manage. " & vbLf & "6" & vbTab & "The boot configuration for this device conflicts with other devices. " & vbLf & "7" & vbTab & "Cannot filter. " & vbLf & "8" & vbTab & "The driver loader for the device is missing. " & vbLf & "9" & vbTab & "This device is not working properly because the controlling firmware is reporting the resources for the device incorrectly. " & vbLf & "10" & vbTab & "This device cannot start. " & vbLf & "11" & vbTab & "This device failed. " & vbLf & "12" & vbTab & "This device cannot find enough free resources that it can use. " & vbLf & "13" & vbTab & "Windows cannot verify this device's resources. " & vbLf & "14" & vbTab & "This device cannot work properly until you restart your computer. " & vbLf & "15" & vbTab & "This device is not working properly because there is probably a re-enumeration problem. " & vbLf & "16" & vbTab & "Windows cannot identify all the resources this device uses. " & vbLf & "17" & vbTab & "This device is asking for an unknown resource type. " & vbLf & "18" & vbTab & "Reinstall the drivers for this device. " & vbLf & "19" & vbTab & "Your registry might be corrupted. " & vbLf & "20" & vbTab & "Failure using the VxD loader. " & vbLf & "21" & vbTab & "System failure: Try changing the driver for this device. If that does not work, see your hardware documentation. Windows is removing this device. " & vbLf & "22" & vbTab & "This device is disabled. " & vbLf & "23" & vbTab & "System failure: Try changing the driver for this device. If that doesn't work, see your hardware documentation. " & vbLf & "24" & vbTab & "This device is not present, is not working properly, or does not have all its drivers installed. " & vbLf & "25" & vbTab & "Windows is still setting up this device. " & vbLf & "26" & vbTab & "Windows is still setting up this device. " & vbLf & "27" & vbTab & "This device does not have valid log configuration. " & vbLf & "28" & vbTab & "The drivers for this device are not installed. " & vbLf & "29" & vbTab & "This device is disabled because the firmware of the device did not give it the required resources. " & vbLf & "30" & vbTab & "This device is using an Interrupt Request (IRQ) resource that another device is using. " & vbLf & "31" & vbTab & "This device is not working properly because Windows cannot load the drivers required for this device.")> _
    Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
        Get
            ' A missing code is cast from 0, the member meaning the device works properly, so
            ' check IsConfigManagerErrorCodeNull before trusting a 0 result. Convert.ToInt64
            ' matches the enum's Long base type.
            If (Me.curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return CType(Convert.ToInt64(0), ConfigManagerErrorCodeValues)
            Else
                Return CType(Convert.ToInt64(Me.curObj("ConfigManagerErrorCode")), ConfigManagerErrorCodeValues)
            End If
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
        Get
            If (Me.curObj("ConfigManagerUserConfig") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("Indicates whether the device is using a user-defined configuration.")> _
    Public ReadOnly Property ConfigManagerUserConfig() As Boolean
        Get
            If (Me.curObj("ConfigManagerUserConfig") Is Nothing) Then
                ' Convert.ToBoolean(0) is False, so without IsConfigManagerUserConfigNull a
                ' missing value looks the same as a stored False.
                Return Convert.ToBoolean(0)
            Else
                ' CBool converts the boxed WMI boolean. This getter and the other Boolean getters
                ' return False for missing values.
                Return CBool(Me.curObj("ConfigManagerUserConfig"))
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified.")> _
    Public ReadOnly Property CreationClassName() As String
        Get
            ' Class name used when the instance was created. Together with the other key
            ' properties it identifies the instance, and it can name a subclass.
            Return CStr(Me.curObj("CreationClassName"))
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDefaultBlockSizeNull() As Boolean
        Get
            If (Me.curObj("DefaultBlockSize") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <System.ComponentModel.DescriptionAttribute("Default block size, in bytes, for this device.")> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property DefaultBlockSize() As System.UInt64
        Get
            ' Missing values become 0, so a genuine 0 and an absent block size differ only through
            ' IsDefaultBlockSizeNull.
            If (Me.curObj("DefaultBlockSize") Is Nothing) Then
                Return Convert.ToUInt64(0)
            Else
                ' DirectCast unboxes without conversion, so the stored value must be exactly
                ' UInt64; any other boxed integer type throws InvalidCastException. The enum
                ' getters use Convert instead and accept any width.
                Return DirectCast(Me.curObj("DefaultBlockSize"), System.UInt64)
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("The Description property provides a textual description of the object. ")> _
    Public ReadOnly Property Description() As String
        Get
            Return CStr(Me.curObj("Description"))
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("The DeviceID property contains a string to uniquely identify this CD-ROM drive.")> _
    Public ReadOnly Property DeviceID() As String
        Get
            ' DeviceID is the key ConstructPath uses, so a value read here can be passed back to
            ' the keyDeviceID constructors to rebind the same drive.
            Return CStr(Me.curObj("DeviceID"))
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("The Drive property indicates the drive letter of the CD ROM drive." & vbLf & "Example: d:\")> _
    Public ReadOnly Property Drive() As String
        Get
            ' Drive letter text as WMI reports it. Nothing is returned for a missing value.
            Return CStr(Me.curObj("Drive"))
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDriveIntegrityNull() As Boolean
        Get
            If (Me.curObj("DriveIntegrity") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("The DriveIntegrity property indicates whether files can be accurately read from the CD device. This is achieved by reading a block of data twice and comparing the data against itself.")> _
    Public ReadOnly Property DriveIntegrity() As Boolean
        Get
            If (Me.curObj("DriveIntegrity") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                ' CType on the boxed value converts as CBool does. A missing value yields False,
                ' like the other Boolean getters.
                Return CType(Me.curObj("DriveIntegrity"), Boolean)
            End If
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsErrorClearedNull() As Boolean
        Get
            If (Me.curObj("ErrorCleared") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("ErrorCleared is a boolean property indicating that the error reported in LastErrorCode property is now cleared.")> _
    Public ReadOnly Property ErrorCleared() As Boolean
        Get
            If (Me.curObj("ErrorCleared") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                ' Meaningful together with LastErrorCode. Check IsErrorClearedNull, because a
                ' missing value also reads as False.
                Return CType(Me.curObj("ErrorCleared"), Boolean)
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("ErrorDescription is a free-form string supplying more information about the error recorded in LastErrorCode property, and information on any corrective actions that may be taken.")> _
    Public ReadOnly Property ErrorDescription() As String
        Get
            Return CStr(Me.curObj("ErrorDescription"))
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("ErrorMethodology is a free-form string describing the type(s) of error detection and correction supported by this device.")> _
    Public ReadOnly Property ErrorMethodology() As String
        Get
            Return CStr(Me.curObj("ErrorMethodology"))
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsFileSystemFlagsNull() As Boolean
        Get
            If (Me.curObj("FileSystemFlags") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("The FileSystemFlags property is deprecated in favor of FileSystemFlagsEx")> _
    Public ReadOnly Property FileSystemFlags() As System.UInt16
        Get
            If (Me.curObj("FileSystemFlags") Is Nothing) Then
                Return Convert.ToUInt16(0)
            Else
                ' Stored as UInt16 and unboxed with DirectCast, so the value must already be that
                ' exact type.
                Return DirectCast(Me.curObj("FileSystemFlags"), System.UInt16)
            End If
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsFileSystemFlagsExNull() As Boolean
        Get
            If (Me.curObj("FileSystemFlagsEx") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("The FileSystemFlagsEx property indicates the file system flags associated with the Win32 CD-ROM drive. This parameter can be any combination of flags. FS_FILE_COMPRESSION and FS_VOL_IS_COMPRESSED are mutually exclusive." & vbLf & "Example: 0.")> _
    Public ReadOnly Property FileSystemFlagsEx() As FileSystemFlagsExValues
        Get
            ' The result can be any bitwise combination of the single-bit members. For example, a
            ' stored 3 casts to Case_Sensitive_Search Or Case_Preserved_Names, and callers test
            ' individual bits with And.
            If (Me.curObj("FileSystemFlagsEx") Is Nothing) Then
                Return CType(Convert.ToInt32(0), FileSystemFlagsExValues)
            Else
                Return CType(Convert.ToInt32(Me.curObj("FileSystemFlagsEx")), FileSystemFlagsExValues)
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("The Id property indicates the driver letter uniquely identifying this CD-ROM drive." & vbLf & "Example: d:\ ")> _
    Public ReadOnly Property Id() As String
        Get
            ' Another text identifier of the drive, read the same way as Drive and returning
            ' Nothing when missing.
            Return CStr(Me.curObj("Id"))
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (Me.curObj("InstallDate") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.")> _
    Public ReadOnly Property InstallDate() As DateTime
        Get
            ' A present value is parsed from DMTF text by ToDateTime, which throws
            ' ArgumentOutOfRangeException unless the text is exactly 25 characters. A missing
            ' value returns Nothing, which for DateTime is DateTime.MinValue.
            If (Not (Me.curObj("InstallDate")) Is Nothing) Then
                Return ToDateTime(CStr(Me.curObj("InstallDate")))
            Else
                Return Nothing
            End If
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsLastErrorCodeNull() As Boolean
        Get
            If (Me.curObj("LastErrorCode") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("LastErrorCode captures the last error code reported by the logical device.")> _
    Public ReadOnly Property LastErrorCode() As System.UInt32
        Get
            If (Me.curObj("LastErrorCode") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                ' UInt32 unboxed with DirectCast. A missing code becomes 0, indistinguishable from
                ' a stored 0 without IsLastErrorCodeNull.
                Return DirectCast(Me.curObj("LastErrorCode"), System.UInt32)
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("The Manufacturer property indicates the manufacturer of the Win32 CD-ROM drive." & vbLf & "Example: PLEXTOR")> _
    Public ReadOnly Property Manufacturer() As String
        Get
            Return CStr(Me.curObj("Manufacturer"))
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMaxBlockSizeNull() As Boolean
        Get
            If (Me.curObj("MaxBlockSize") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("Maximum block size, in bytes, for media accessed by this device.")> _
    Public ReadOnly Property MaxBlockSize() As System.UInt64
        Get
            If (Me.curObj("MaxBlockSize") Is Nothing) Then
                Return Convert.ToUInt64(0)
            Else
                ' Same exact-type UInt64 unboxing as DefaultBlockSize. MinBlockSize and
                ' MaxBlockSize are independent reads and can be missing separately.
                Return DirectCast(Me.curObj("MaxBlockSize"), System.UInt64)
            End If
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMaximumComponentLengthNull() As Boolean
        Get
            If (Me.curObj("MaximumComponentLength") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("The MaximumComponentLength property indicates the maximum length of a filename component supported by the Win32 CD-ROM drive. A filename component the portion of a filename between backslashes. The value can be used to indicate that long names are supported by the specified file system. For example, for a FAT file system supporting long names, the function stores the value 255, rather than the previous 8.3 indicator. Long names can also be supported on systems that use the NTFS file system." & vbLf & "Example: 255.")> _
    Public ReadOnly Property MaximumComponentLength() As System.UInt32
        Get
            If (Me.curObj("MaximumComponentLength") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                ' Exact UInt32 unboxing. For example, a stored 255 means file name components of
                ' up to 255 characters.
                Return DirectCast(Me.curObj("MaximumComponentLength"), System.UInt32)
            End If
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMaxMediaSizeNull() As Boolean
        Get
            If (Me.curObj("MaxMediaSize") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("Maximum size, in Kbytes, of media supported by this device. KBytes is interpreted as the number of bytes multiplied by 1000 (NOT the number of bytes multiplied by 1024).")> _
    Public ReadOnly Property MaxMediaSize() As System.UInt64
        Get
            ' The unit is thousands of bytes, so multiply by 1000, not 1024, to get bytes. For
            ' example, 650000 means 650,000,000 bytes.
            If (Me.curObj("MaxMediaSize") Is Nothing) Then
                Return Convert.ToUInt64(0)
            Else
                Return DirectCast(Me.curObj("MaxMediaSize"), System.UInt64)
            End If
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMediaLoadedNull() As Boolean
        Get
            If (Me.curObj("MediaLoaded") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("The MediaLoaded property indicates whether a CD-ROM is in the drive." & vbLf & "Values: TRUE or FALSE. If TRUE, the CD is in the drive.")> _
    Public ReadOnly Property MediaLoaded() As Boolean
        Get
            ' False is returned both for an empty drive and for a missing value; IsMediaLoadedNull
            ' tells them apart.
            If (Me.curObj("MediaLoaded") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                Return CType(Me.curObj("MediaLoaded"), Boolean)
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("The MediaType property indicates the type of media used or accessed by this device. In this class, the value will always be ""CD-ROM"".")> _
    Public ReadOnly Property MediaType() As String
        Get
            ' Plain text from WMI; no value is forced here, so a missing MediaType returns
            ' Nothing.
            Return CStr(Me.curObj("MediaType"))
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("The MfrAssignedRevisionLevel property indicates the manufacturer assigned firmware revision level of the CDROM drive." & vbLf)> _
    Public ReadOnly Property MfrAssignedRevisionLevel() As String
        Get
            Return CStr(Me.curObj("MfrAssignedRevisionLevel"))
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMinBlockSizeNull() As Boolean
        Get
            If (Me.curObj("MinBlockSize") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("Minimum block size, in bytes, for media accessed by this device.")> _
    Public ReadOnly Property MinBlockSize() As System.UInt64
        Get
            If (Me.curObj("MinBlockSize") Is Nothing) Then
                Return Convert.ToUInt64(0)
            Else
                ' Same exact-type UInt64 unboxing as the other block-size getters.
                Return DirectCast(Me.curObj("MinBlockSize"), System.UInt64)
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.")> _
    Public ReadOnly Property Name() As String
        Get
            ' Display label text. It can differ from DeviceID, which is the key used for paths.
            Return CStr(Me.curObj("Name"))
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsNeedsCleaningNull() As Boolean
        Get
            If (Me.curObj("NeedsCleaning") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("Boolean indicating that the media access device needs cleaning. Whether manual or automatic cleaning is possible is indicated in the Capabilities array property. ")> _
    Public ReadOnly Property NeedsCleaning() As Boolean
        Get
            If (Me.curObj("NeedsCleaning") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                ' A missing value reads as False, the same as "no cleaning needed";
                ' IsNeedsCleaningNull tells the two apart.
                Return CType(Me.curObj("NeedsCleaning"), Boolean)
            End If
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsNumberOfMediaSupportedNull() As Boolean
        Get
            If (Me.curObj("NumberOfMediaSupported") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("When the media access device supports multiple individual media, this property defines the maximum number which can be supported or inserted.")> _
    Public ReadOnly Property NumberOfMediaSupported() As System.UInt32
        Get
            If (Me.curObj("NumberOfMediaSupported") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                ' UInt32 count unboxed with DirectCast; a missing value becomes 0.
                Return DirectCast(Me.curObj("NumberOfMediaSupported"), System.UInt32)
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("Indicates the Win32 Plug and Play device ID of the logical device.  Example: *PNP030b")> _
    Public ReadOnly Property PNPDeviceID() As String
        Get
            ' Plug and Play identifier text, returned unchanged or Nothing.
            Return CStr(Me.curObj("PNPDeviceID"))
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("Indicates the specific power-related capabilities of the logical device. The array values, 0=""Unknown"", 1=""Not Supported"" and 2=""Disabled"" are self-explanatory. The value, 3=""Enabled"" indicates that the power management features are currently enabled but the exact feature set is unknown or the information is unavailable. ""Power Saving Modes Entered Automatically"" (4) describes that a device can change its power state based on usage or other criteria. ""Power State Settable"" (5) indicates that the SetPowerState method is supported. ""Power Cycling Supported"" (6) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indicates that the SetPowerState method can be invoked with the PowerState input variable set to 5 (""Power Cycle"") and the Time parameter set to a specific date and time, or interval, for power-on.")> _
    Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
        Get
            ' Same element-wise conversion as Capabilities. For example, a stored {1} becomes
            ' {Not_Supported}, and a missing property returns Nothing.
            Dim arrEnumVals As Array = CType(Me.curObj("PowerManagementCapabilities"), Array)
            If (arrEnumVals Is Nothing) Then
                Return Nothing
            End If
            Dim arrayTemp(arrEnumVals.Length - 1) As PowerManagementCapabilitiesValues
            Dim enumCount As Integer = 0
            enumCount = 0
            Do While (enumCount < arrEnumVals.Length)
                arrayTemp(enumCount) = CType(Convert.ToInt32(arrEnumVals.GetValue(enumCount)), PowerManagementCapabilitiesValues)
                enumCount = (enumCount + 1)
            Loop
            Return arrayTemp
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
        Get
            If (Me.curObj("PowerManagementSupported") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("Boolean indicating that the Device can be power managed - ie, put into a power save state. This boolean does not indicate that power management features are currently enabled, or if enabled, what features are supported. Refer to the PowerManagementCapabilities array for this information. If this boolean is false, the integer value 1, for the string, ""Not Supported"", should be the only entry in the PowerManagementCapabilities array.")> _
    Public ReadOnly Property PowerManagementSupported() As Boolean
        Get
            If (Me.curObj("PowerManagementSupported") Is Nothing) Then
                Return Convert.ToBoolean(0)
            Else
                ' Missing reads as False. PowerManagementCapabilities, read separately, carries
                ' the detail.
                Return CType(Me.curObj("PowerManagementSupported"), Boolean)
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("The RevisionLevel property indicates the firmware revision level of the Win32 CD-ROM drive.")> _
    Public ReadOnly Property RevisionLevel() As String
        Get
            Return CStr(Me.curObj("RevisionLevel"))
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSCSIBusNull() As Boolean
        Get
            If (Me.curObj("SCSIBus") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("The SCSIBus property indicates the SCSI bus number for the disk drive." & vbLf & "Example: 0")> _
    Public ReadOnly Property SCSIBus() As System.UInt32
        Get
            If (Me.curObj("SCSIBus") Is Nothing) Then
                Return Convert.ToUInt32(0)
            Else
                ' SCSIBus unboxes as UInt32, while SCSILogicalUnit, SCSIPort and SCSITargetId
                ' unbox as UInt16. Each DirectCast must match the stored width exactly.
                Return DirectCast(Me.curObj("SCSIBus"), System.UInt32)
            End If
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSCSILogicalUnitNull() As Boolean
        Get
            If (Me.curObj("SCSILogicalUnit") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("The SCSILogicalUnit property indicates the SCSI logical unit number (LUN) of the disk drive.  The LUN is used to designate which SCSI controller is being accessed in a system with more than one controller being used. The SCSI device ID is similar, but is the designation for multiple devices on one controller." & vbLf & "Example: 0")> _
    Public ReadOnly Property SCSILogicalUnit() As System.UInt16
        Get
            If (Me.curObj("SCSILogicalUnit") Is Nothing) Then
                Return Convert.ToUInt16(0)
            Else
                ' UInt16 unboxing; a missing logical unit reads as 0, which is also a valid unit
                ' number, so use IsSCSILogicalUnitNull.
                Return DirectCast(Me.curObj("SCSILogicalUnit"), System.UInt16)
            End If
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSCSIPortNull() As Boolean
        Get
            If (Me.curObj("SCSIPort") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("The SCSIPort property indicates the SCSI port number of the disk drive." & vbLf & "Example: 1")> _
    Public ReadOnly Property SCSIPort() As System.UInt16
        Get
            If (Me.curObj("SCSIPort") Is Nothing) Then
                Return Convert.ToUInt16(0)
            Else
                ' UInt16 unboxing; a missing port reads as 0.
                Return DirectCast(Me.curObj("SCSIPort"), System.UInt16)
            End If
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSCSITargetIdNull() As Boolean
        Get
            If (Me.curObj("SCSITargetId") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("The SCSITargetId property indicates the SCSI ID number of the Win32 CD-ROM drive." & vbLf & "Example: 0.")> _
    Public ReadOnly Property SCSITargetId() As System.UInt16
        Get
            If (Me.curObj("SCSITargetId") Is Nothing) Then
                Return Convert.ToUInt16(0)
            Else
                ' UInt16 unboxing; a missing target ID reads as 0, which is also a valid ID.
                Return DirectCast(Me.curObj("SCSITargetId"), System.UInt16)
            End If
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSizeNull() As Boolean
        Get
            If (Me.curObj("Size") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("The Size property indicates the size of the disk drive.")> _
    Public ReadOnly Property Size() As System.UInt64
        Get
            If (Me.curObj("Size") Is Nothing) Then
                Return Convert.ToUInt64(0)
            Else
                ' UInt64 unboxing; a missing size reads as 0.
                Return DirectCast(Me.curObj("Size"), System.UInt64)
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states.")> _
    Public ReadOnly Property Status() As String
        Get
            ' Free-form status text; values are not mapped to an enum here.
            Return CStr(Me.curObj("Status"))
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsStatusInfoNull() As Boolean
        Get
            If (Me.curObj("StatusInfo") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("StatusInfo is a string indicating whether the logical device is in an enabled (value = 3), disabled (value = 4) or some other (1) or unknown (2) state. If this property does not apply to the logical device, the value, 5 (""Not Applicable""), should be used.")> _
    Public ReadOnly Property StatusInfo() As StatusInfoValues
        Get
            ' A missing value maps to INVALID_ENUM_VALUE (0), as with Availability.
            If (Me.curObj("StatusInfo") Is Nothing) Then
                Return CType(Convert.ToInt32(0), StatusInfoValues)
            Else
                Return CType(Convert.ToInt32(Me.curObj("StatusInfo")), StatusInfoValues)
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("The scoping System's CreationClassName.")> _
    Public ReadOnly Property SystemCreationClassName() As String
        Get
            ' Text read from the scoping system's properties. Like SystemName, it returns Nothing
            ' when missing.
            Return CStr(Me.curObj("SystemCreationClassName"))
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("The scoping System's Name.")> _
    Public ReadOnly Property SystemName() As String
        Get
            Return CStr(Me.curObj("SystemName"))
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTransferRateNull() As Boolean
        Get
            If (Me.curObj("TransferRate") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DescriptionAttribute("The TransferRate property indicates the CD-ROM drive's transfer rate. A value of -1 indicates that the rate could not be determined. This could potentially happen, for example, if the CD is not in the drive.")> _
    Public ReadOnly Property TransferRate() As System.Double
        Get
            If (Me.curObj("TransferRate") Is Nothing) Then
                Return Convert.ToDouble(0)
            Else
                ' CDbl converts any numeric type. A stored -1 (rate unknown) passes through
                ' unchanged while a missing value gives 0, so 0 and -1 mean different things.
                Return CDbl(Me.curObj("TransferRate"))
            End If
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("The VolumeName property indicates the volume name of the Win32 CD-ROM drive.")> _
    Public ReadOnly Property VolumeName() As String
        Get
            ' Volume label of the loaded media, or Nothing.
            Return CStr(Me.curObj("VolumeName"))
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.DescriptionAttribute("The VolumeSerialNumber property indicates the volume serial number of the media in the CD-ROM drive." & vbLf & "Example: A8C3-D032")> _
    Public ReadOnly Property VolumeSerialNumber() As String
        Get
            ' Serial number text as WMI formats it, with no parsing here.
            Return CStr(Me.curObj("VolumeSerialNumber"))
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Accepts a path whose class name equals ManagementClassName, ignoring case under the
    ''' invariant culture, so win32_cdromdrive matches. Otherwise it binds a ManagementObject from
    ''' the scope, path and options and defers to the object overload, so a subclass path costs a
    ''' WMI fetch but still passes.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((path Is Nothing) _
                    = False) Then
            If (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                Return True
            End If
        End If
        ' The lookup uses the caller's scope and options. It happens when the object overload
        ' reads __CLASS, so a failed fetch surfaces from that read rather than returning False.
        Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
    End Function

    ''' <summary>
    ''' Passes when __CLASS matches ManagementClassName case-insensitively, or when any entry of
    ''' __DERIVATION does. For example, an object whose class derives from Win32_CDROMDrive lists
    ''' that name among its ancestors and is accepted.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Dim parentClasses As Array = CType(theObj("__DERIVATION"), Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim parentCount As Integer = 0
                parentCount = 0
                ' A linear scan that returns on the first match. A missing or empty derivation
                ' list falls through to False.
                Do While (parentCount < parentClasses.Length)
                    If (String.Compare(CStr(parentClasses.GetValue(parentCount)), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                    parentCount = (parentCount + 1)
                Loop
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' ComponentModel finds this method by name for the Availability property. Returning False for
    ''' a missing value makes PropertyDescriptor.ShouldSerializeValue false, which
    ''' WMIValueTypeConverter.ConvertTo turns into an empty string.
    ''' </summary>
    Private Function ShouldSerializeAvailability() As Boolean
        If (Me.IsAvailabilityNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same pattern for ConfigManagerErrorCode, so a missing code is not shown as the "working
    ''' properly" member the getter substitutes.
    ''' </summary>
    Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
        If (Me.IsConfigManagerErrorCodeNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Keeps a missing ConfigManagerUserConfig from showing as False.
    ''' </summary>
    Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
        If (Me.IsConfigManagerUserConfigNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' DefaultBlockSize counterpart; a stored 0 still serializes, and only a missing value is
    ''' suppressed.
    ''' </summary>
    Private Function ShouldSerializeDefaultBlockSize() As Boolean
        If (Me.IsDefaultBlockSizeNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeDriveIntegrity() As Boolean
        If (Me.IsDriveIntegrityNull = False) Then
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

    ''' <summary>
    ''' Follows the same rule for FileSystemFlags; FileSystemFlagsEx below has its own, so each
    ''' property is judged independently.
    ''' </summary>
    Private Function ShouldSerializeFileSystemFlags() As Boolean
        If (Me.IsFileSystemFlagsNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeFileSystemFlagsEx() As Boolean
        If (Me.IsFileSystemFlagsExNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''<summary>
    ''' Converts a DMTF datetime string to a System.DateTime object.
    '''</summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' Each component starts at DateTime.MinValue's value (year 1, month 1, day 1, 00:00:00),
        ' so a field given as asterisks keeps that default.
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
        ' Despite its name, this holds ticks (100 ns units) once parsed, ready for AddTicks.
        Dim millisec As Long = 0
        Dim dmtf As String = dmtfDate
        Dim datetimeValue As DateTime = DateTime.MinValue
        Dim tempString As String = String.Empty
        If (dmtf Is Nothing) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (dmtf.Length = 0) Then
            Throw New ArgumentOutOfRangeException
        End If
        ' DMTF text is fixed-width: yyyymmddHHMMSS, a dot, six microsecond digits, then a sign and
        ' three offset digits, 25 characters in all. Any other length is rejected before parsing.
        If Not (dmtf.Length = 25) Then
            Throw New ArgumentOutOfRangeException
        End If
        Try
            ' Each field is read at a fixed offset and left at its default when it is all
            ' asterisks. For example, the hour field at offsets 8–9 holding "14" parses to 14.
            tempString = dmtf.Substring(0, 4)
            If Not (tempString = "****") Then
                year = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(4, 2)
            If Not (tempString = "**") Then
                month = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(6, 2)
            If Not (tempString = "**") Then
                day = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(8, 2)
            If Not (tempString = "**") Then
                hour = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(10, 2)
            If Not (tempString = "**") Then
                minute = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(12, 2)
            If Not (tempString = "**") Then
                second = Integer.Parse(tempString)
            End If
            ' Offsets 15–20 hold the microseconds; offset 14 is the dot and is never read.
            tempString = dmtf.Substring(15, 6)
            If Not (tempString = "******") Then
                ' Microseconds times TicksPerMillisecond/1000 (10.0) gives ticks; for example,
                ' 250000 µs becomes 2,500,000 ticks, or 0.25 s. With Option Strict Off, the Double
                ' product is narrowed to Long implicitly.
                millisec = (Long.Parse(tempString) * (System.TimeSpan.TicksPerMillisecond / 1000))
            End If
            ' Integer.Parse accepts a sign, so a two-character field such as "-1" parses; these
            ' checks reject such negative components.
            If (year < 0) Then
                Throw New ArgumentOutOfRangeException
            End If
            If (month < 0) Then
                Throw New ArgumentOutOfRangeException
            End If
            If (day < 0) Then
                Throw New ArgumentOutOfRangeException
            End If
            If (hour < 0) Then
                Throw New ArgumentOutOfRangeException
            End If
            If (minute < 0) Then
                Throw New ArgumentOutOfRangeException
            End If
            If (minute < 0) Then
                Throw New ArgumentOutOfRangeException
            End If
            If (second < 0) Then
                Throw New ArgumentOutOfRangeException
            End If
            If (millisec < 0) Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch ex As System.Exception
            ' Every parse or range failure inside the block, including the checks' own exceptions,
            ' is rethrown as a new ArgumentOutOfRangeException, so callers see a single exception
            ' type.
            Throw New ArgumentOutOfRangeException
        End Try
        ' Invalid combinations such as month 13 or day 32 pass the checks above and fail here,
        ' with ArgumentOutOfRangeException from the DateTime constructor, outside the catch.
        datetimeValue = New DateTime(year, month, day, hour, minute, second, 0)
        datetimeValue = datetimeValue.AddTicks(millisec)
        ' The local zone's offset at that moment, including any daylight-saving shift.
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(datetimeValue)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' Double division narrowed implicitly to Long; for example, a +2 h offset gives 120
        ' minutes.
        Dim OffsetMins As Long = (tickOffset.Ticks / System.TimeSpan.TicksPerMinute)
        ' Offsets 22–24 are the offset digits. When they are asterisks, the value stays as parsed
        ' with no zone shift.
        tempString = dmtf.Substring(22, 3)
        If Not (tempString = "***") Then
            ' Re-reads from offset 21 so the sign is included; for example, "-300" parses to -300
            ' minutes.
            tempString = dmtf.Substring(21, 4)
            Try
                UTCOffset = Integer.Parse(tempString)
            Catch ex As System.Exception
                Throw New ArgumentOutOfRangeException
            End Try
            ' Shifts from the text's zone to local time. With a local offset of 120 and a text
            ' offset of +060, 60 minutes are added; with a text offset of -300 and a local offset
            ' of 0, 300 are added.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            datetimeValue = datetimeValue.AddMinutes(OffsetToBeAdjusted)
        End If
        Return datetimeValue
    End Function

    '''<summary>
    ''' Converts a System.DateTime object to a DMTF datetime string.
    '''</summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim utcString As String = String.Empty
        ' The local zone's offset for the given value, so the output describes the value as local
        ' time.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = (tickOffset.Ticks / System.TimeSpan.TicksPerMinute)
        ' The offset field holds only three digits, so offsets beyond ±999 minutes switch to UTC
        ' with "+000".
        If (System.Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                ' Zero or positive offsets are written as minutes padded to three digits; for
                ' example, 60 becomes "+060" and 0 becomes "+000".
                utcString = ("+" + (tickOffset.Ticks / System.TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c))
            Else
                ' For negative offsets the minus sign is stripped from the text and added back
                ' after padding; for example, -300 becomes "-300" and -60 becomes "-060".
                Dim strTemp As String = OffsetMins.ToString
                utcString = ("-" + strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c))
            End If
        End If
        ' Every date and time field is zero-padded to a fixed width, so the result keeps the
        ' 25-character layout ToDateTime requires.
        Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, "0"c)
        dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ".")
        ' The same moment truncated to whole seconds; the tick difference from it is the
        ' sub-second part.
        Dim initializer As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Ticks are 100 ns, so ticks × 1000 \ 10000 gives microseconds. For example, 2,500,000
        ' leftover ticks become 250000, written ".250000"; integer division drops any fraction of
        ' a microsecond.
        Dim microsec As Long = ((([date].Ticks - initializer.Ticks) * 1000) _
                    \ System.TimeSpan.TicksPerMillisecond)
        Dim strMicrosec As String = microsec.ToString
        ' Keeps the field at six characters. PadLeft then fills short values, so 5000 becomes
        ' "005000".
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        dmtfDateTime = (dmtfDateTime + strMicrosec.PadLeft(6, "0"c))
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function

    ''' <summary>
    ''' Keeps a missing InstallDate, which the getter reports as DateTime.MinValue, out of
    ''' serialization and display.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (Me.IsInstallDateNull = False) Then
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

    Private Function ShouldSerializeMaxBlockSize() As Boolean
        If (Me.IsMaxBlockSizeNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeMaximumComponentLength() As Boolean
        If (Me.IsMaximumComponentLengthNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeMaxMediaSize() As Boolean
        If (Me.IsMaxMediaSizeNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' MediaLoaded counterpart; it stops a missing value from displaying as False.
    ''' </summary>
    Private Function ShouldSerializeMediaLoaded() As Boolean
        If (Me.IsMediaLoadedNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeMinBlockSize() As Boolean
        If (Me.IsMinBlockSizeNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeNeedsCleaning() As Boolean
        If (Me.IsNeedsCleaningNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeNumberOfMediaSupported() As Boolean
        If (Me.IsNumberOfMediaSupportedNull = False) Then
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

    ''' <summary>
    ''' One of four SCSI counterparts. Each suppresses only its own missing value, whatever the
    ''' others hold.
    ''' </summary>
    Private Function ShouldSerializeSCSIBus() As Boolean
        If (Me.IsSCSIBusNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeSCSILogicalUnit() As Boolean
        If (Me.IsSCSILogicalUnitNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeSCSIPort() As Boolean
        If (Me.IsSCSIPortNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeSCSITargetId() As Boolean
        If (Me.IsSCSITargetIdNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeSize() As Boolean
        If (Me.IsSizeNull = False) Then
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

    ''' <summary>
    ''' A stored -1 is present and still serializes; only a missing rate is suppressed.
    ''' </summary>
    Private Function ShouldSerializeTransferRate() As Boolean
        If (Me.IsTransferRateNull = False) Then
            Return True
        End If
        Return False
    End Function

    <BrowsableAttribute(True)> _
    Public Sub CommitObject()
        ' Put writes the bound object's current property values to WMI, which is what makes an
        ' instance from CreateInstance exist there. Embedded wrappers have no bound object and
        ' return without doing anything.
        If (Me.isEmbedded = False) Then
            Me.PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' The key is inserted between double quotes, with backslashes and quotes escaped. For a
    ''' key of ABC the result is root\CimV2:Win32_CDROMDrive.DeviceID="ABC".
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyDeviceID As String) As String
        Dim strPath As String = "root\CimV2:Win32_CDROMDrive"
        ' Backslashes are doubled before quotes are escaped, because the reverse order would also
        ' double the backslash added for each quote. For example, a\b"c becomes a\\b\"c inside the
        ' quotes.
        strPath = (strPath _
                    + (".DeviceID=" + ("""" _
                    + (keyDeviceID.Replace("\", "\\").Replace("""", "\""") + """"))))
        Return strPath
    End Function

    '''<summary>
    ''' Enumerates the instances of this class
    '''</summary>
    Public Shared Function GetInstances() As CDROMDriveCollection
        ' The typed Nothing values select the (scope, EnumerationOptions) overload; an untyped
        ' Nothing pair would match several two-argument overloads.
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    '''<summary>
    ''' Enumerates the instances of this class using the specified condition
    '''</summary>
    Public Shared Function GetInstances(ByVal [condition] As String) As CDROMDriveCollection
        ' Goes through the query overload with scope and property list Nothing, so all properties
        ' are selected from the fallback scope.
        Return GetInstances(Nothing, [condition], Nothing)
    End Function

    '''<summary>
    ''' Enumerates the instances of this class using the specified array of selectedProperties
    '''</summary>
    Public Shared Function GetInstances(ByVal selectedProperties As String()) As CDROMDriveCollection
        ' No condition, so every instance is returned, each carrying only the listed properties.
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '''<summary>
    ''' Enumerates the instances of this class using the specified condition and array of selectedProperties
    '''</summary>
    Public Shared Function GetInstances(ByVal [condition] As String, ByVal selectedProperties As String()) As CDROMDriveCollection
        Return GetInstances(Nothing, [condition], selectedProperties)
    End Function

    '''<param name='mgmtScope'>Specifies the management scope (namespace) in which the WMI object is to be found.  </param>
    '''<summary>
    ''' Enumerates the instances of this class in the given ManagementScope.
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As CDROMDriveCollection
        ' Scope fallback order: the argument, then the shared StaticScope, then a new scope on
        ' root\CimV2 of the local machine.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath()
        pathObj.ClassName = "Win32_CDROMDrive"
        pathObj.NamespacePath = "root\CimV2"
        ' A ManagementClass for Win32_CDROMDrive in that scope. Its GetInstances enumerates
        ' instances with no WQL condition.
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            ' EnsureLocatable asks WMI to return path information with each instance, which Path,
            ' Put, Delete and method calls on the wrappers rely on. It is applied only when the
            ' caller passes no options.
            enumOptions.EnsureLocatable = True
        End If
        ' The collection wraps results lazily; CDROMDrive objects are created only when items are
        ' enumerated or copied.
        Return New CDROMDriveCollection(clsObject.GetInstances(enumOptions))
    End Function

    '''<param name='mgmtScope'>Specifies the management scope (namespace) in which the WMI object is to be found.  </param>
    '''<summary>
    ''' Enumerates the instances of this class in the given ManagementScope, using the specified condition.
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal [condition] As String) As CDROMDriveCollection
        ' Condition only; the property list is Nothing, so all properties come back.
        Return GetInstances(mgmtScope, [condition], Nothing)
    End Function

    '''<param name='mgmtScope'>Specifies the management scope (namespace) in which the WMI object is to be found.  </param>
    '''<summary>
    ''' Enumerates the instances of this class in the given ManagementScope, using the specified array of property names to return.
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties As String()) As CDROMDriveCollection
        ' Property list only; with a Nothing condition the query has no WHERE clause.
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    '''<param name='mgmtScope'>Specifies the management scope (namespace) in which the WMI object is to be found.  </param>
    '''<summary>
    ''' Enumerates the instances of this class in the given ManagementScope, using the specified condition and array of properties to return.
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal [condition] As String, ByVal selectedProperties As String()) As CDROMDriveCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds the WQL from the class, condition and property list. For example,
        ' condition MediaLoaded = TRUE with properties {DeviceID} returns only DeviceID for loaded
        ' drives, and every other getter on those results gives its missing-value default.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_CDROMDrive", [condition], selectedProperties))
        Dim enumOptions As New EnumerationOptions()
        enumOptions.EnsureLocatable = True
        ' The options object is replaced entirely, so only EnsureLocatable differs from the
        ' EnumerationOptions defaults.
        ObjectSearcher.Options = enumOptions
        Return New CDROMDriveCollection(ObjectSearcher.Get)
    End Function

    '''<summary>
    ''' Creates a new instance of this class in the hosting scope.
    '''</summary>
    <BrowsableAttribute(True)> _
    Public Shared Function CreateInstance() As CDROMDrive
        'Create an instance on the basis of the hosting scope
        Dim mgmtScope As ManagementScope = Nothing
        ' Same scope fallback as GetInstances, without a caller-supplied scope.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' A ManagementPath from the bare class name; the namespace comes from the scope.
        Dim pathObj As New ManagementPath(CreatedClassName)
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        ' CreateInstance yields a new, unsaved instance that exists in WMI only after CommitObject
        ' calls Put. It is a ManagementObject, so the non-embedded constructor runs and the class
        ' check reads its __CLASS.
        Return New CDROMDrive(clsObject.CreateInstance)
    End Function

    ''' <summary>
    ''' Deletes the WMI object corresponding to this managed object.
    ''' </summary>
    <BrowsableAttribute(True)> _
    Public Sub Delete()
        ' Acts on PrivateLateBoundObject, the bound instance, rather than on curObj.
        Me.PrivateLateBoundObject.Delete()
    End Sub

    ''' <summary>
    '''     Invokes the Reset method of the object.
    ''' </summary>
    ''' <returns>   Returns the status of the method call.</returns>
    ''' <remarks>
    ''' <para>No Parameters.</para>
    ''' </remarks>
    Public Function Reset() As System.UInt32
        If (Me.isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' Reset takes no input, so inParams stays Nothing. The method's status comes back as
            ' ReturnValue in outParams and is converted to UInt32.
            Dim outParams As System.Management.ManagementBaseObject = Me.PrivateLateBoundObject.InvokeMethod("Reset", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            ' Embedded wrappers report 0 without contacting WMI.
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    ''' <summary>
    '''     Invokes the SetPowerState method of the object.
    ''' </summary>
    ''' <returns>   Returns the status of the method call.</returns>
    Public Function SetPowerState(ByVal PowerState As System.UInt16, ByVal Time As System.DateTime) As System.UInt32
        If (Me.isEmbedded = False) Then
            Dim inParams As ManagementBaseObject = Nothing
            ' GetMethodParameters returns an object shaped to the method's in-parameters, which is
            ' then filled in by name.
            inParams = Me.PrivateLateBoundObject.GetMethodParameters("SetPowerState")
            inParams("PowerState") = PowerState
            ' WMI takes datetimes as DMTF text, so Time is formatted in the local zone. For
            ' example, 10:05:07.25 at offset +060 ends in 100507.250000+060.
            inParams("Time") = ToDmtfDateTime(Time)
            Dim outParams As System.Management.ManagementBaseObject = Me.PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            ' Embedded wrappers skip the call and report 0.
            Return System.Convert.ToUInt32(0)
        End If
    End Function

#End Region

    '''<summary>
    ''' Represents a collection of CDROMDrive objects.
    '''</summary>
    Public Class CDROMDriveCollection
        Implements ICollection

        ''' <summary>
        ''' The underlying results. Items stay raw ManagementObjects until they are enumerated or
        ''' copied, when each is wrapped.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New()
            ObjectCollection = objCollection
        End Sub

        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                ' Delegates to the inner collection, so the count reflects whatever that
                ' collection reports for the query.
                Return ObjectCollection.Count
            End Get
        End Property

        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                ' Reports the inner collection's setting, even though SyncRoot below is this
                ' wrapper.
                Return ObjectCollection.IsSynchronized
            End Get
        End Property

        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Returns the wrapper itself rather than the inner collection's sync root.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Copies the raw objects first, then overwrites each copied slot with a CDROMDrive
            ' wrapper, so the target must be an array type that accepts both, such as Object().
            ' For example, with index 2 and three results, slots 2–4 are filled.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            For i = index To index + ObjectCollection.Count - 1
                ' Each wrapper runs the class check, so an item of another class throws
                ' ArgumentException partway through the copy.
                array.SetValue(New CDROMDrive(CType(array.GetValue(i), ManagementObject)), i)
            Next i
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements ICollection.GetEnumerator
            ' Wraps the inner enumerator so that each item comes out as a CDROMDrive.
            Return New CDROMDriveEnumerator(ObjectCollection.GetEnumerator)
        End Function

        '''<summary>
        ''' Represents an enumerator for CDROMDrive objects.
        '''</summary>
        Public Class CDROMDriveEnumerator
            Implements System.Collections.IEnumerator

            ''' <summary>
            ''' Source of the raw items; its position is this enumerator's position.
            ''' </summary>
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New()
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads return
                    ' different CDROMDrive objects over the same ManagementObject.
                    Return New CDROMDrive(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Advances the inner enumerator only; no wrapper is built until Current is read.
                Return ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ' Delegates to the ManagementObjectEnumerator, so rewinding follows that
                ' enumerator's rules.
                ObjectEnumerator.Reset()
            End Sub

        End Class

    End Class

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Represents a type converter for WMI property values.
    ''' </summary>
    ''' <remarks>
    '''     Properties whose value should not be serialized are shown as an empty
    '''     string, for example in a PropertyGrid control.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        ''' <summary>
        ''' Converter for the declared property type, obtained from TypeDescriptor. Every operation
        ''' except ConvertTo is forwarded to it unchanged.
        ''' </summary>
        Private baseConverter As System.ComponentModel.TypeConverter

        ''' <summary>
        ''' The attribute names only this converter type. When ComponentModel creates it for a
        ''' property, the property's type is passed here, for example UInt64 for DefaultBlockSize,
        ''' so the matching standard converter is wrapped.
        ''' </summary>
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New()
            baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            ' Parsing support is whatever the base converter offers; this wrapper adds no input
            ' formats.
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

        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function

        ''' <summary>
        ''' Standard values come from the base converter, so enum-typed properties such as
        ''' StatusInfo list their members.
        ''' </summary>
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
            If (Not (context) Is Nothing) Then
                ' Given a context, the property's ShouldSerializeValue is asked first. For
                ' properties here that have a ShouldSerialize… method, a missing WMI value gives
                ' False, and the display becomes an empty string instead of the 0 or False the
                ' getter returns.
                If (Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance))) Then
                    Return ""
                End If
            End If
            ' Without a context, or for a value that is present, the base converter produces its
            ' normal conversion.
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

#Region "Enumerators"

    ''' <summary>
    ''' Numbers mirror the Availability codes. INVALID_ENUM_VALUE (0) is the value the getter
    ''' substitutes when Availability is missing.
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
    ''' Element values of the Capabilities array. Here 0 (Unknown) is a real member, unlike
    ''' Availability's 0.
    ''' </summary>
    Public Enum CapabilitiesValues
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

    ''' <summary>
    ''' Long-based to match the Convert.ToInt64 cast in ConfigManagerErrorCode. Member names are the
    ''' code descriptions with punctuation turned into underscores, and 26 carries a 0 suffix
    ''' because its text repeats 25's.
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
        ''' Declared out of numeric order. The assigned values, not declaration positions, decide
        ''' the mapping, so 19 and 20 still map correctly.
        ''' </summary>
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
    ''' Single-bit values, one per file-system flag, so the property can carry several at once. For
    ''' example, 2 Or 4 = 6 means Case_Preserved_Names and Unicode_On_Disk.
    ''' </summary>
    Public Enum FileSystemFlagsExValues
        Case_Sensitive_Search = 1
        Case_Preserved_Names = 2
        Unicode_On_Disk = 4
        Persistent_ACLs = 8
        File_Compression = 16
        Volume_Quotas = 32
        Supports_Sparse_Files = 64
        Supports_Reparse_Points = 128
        Supports_Remote_Storage = 256
        Supports_Long_Names = 512
        Volume_Is_Compressed = 1024
        Supports_Object_IDs = 2048
        Supports_Encryption = 4096
        Supports_Named_Streams = 8192
    End Enum

    ''' <summary>
    ''' Element values of PowerManagementCapabilities, with 0 as a real Unknown member.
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
    ''' StatusInfo codes 1–5. INVALID_ENUM_VALUE (0) is substituted when the value is missing.
    ''' </summary>
    Public Enum StatusInfoValues
        Other = 1
        Unknown = 2
        Enabled = 3
        Disabled = 4
        Not_Applicable = 5
        INVALID_ENUM_VALUE = 0
    End Enum

#End Region

End Class
