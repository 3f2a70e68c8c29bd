Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

'''<summary>
''' The Win32_SCSIControllerDevice object identifies the relationship between a SCSI controller and each logical device connected to it.
'''</summary>
Public Class SCSIControllerDevice
    Inherits System.ComponentModel.Component

    '''<summary>
    ''' Property returning the WMI namespace in which the class resides.
    '''</summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <BrowsableAttribute(true)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property

    '''<summary>
    ''' Property returning the name of the WMI class of the current object.
    '''</summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <BrowsableAttribute(true)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Prefers the actual __CLASS of the wrapped object, so a derived-class instance
            ' reports its own name. It falls back to "Win32_SCSIControllerDevice" when there
            ' is no object yet, the object has no class path, or __CLASS comes back null.
            Dim strRet As String = CreatedClassName
            If Not (curObj Is Nothing) Then
                If Not (curObj.ClassPath Is Nothing) Then
                    strRet = CType(curObj("__CLASS"), String)
                    If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    '''<summary>
    ''' Private member variable to hold the ManagementSystemProperties object.
    '''</summary>
    Private PrivateSystemProperties As ManagementSystemProperties

    '''<summary>
    ''' Embedded class to represent WMI System Properties.
    '''</summary>
    <TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        '''<summary>
        ''' Held reference to Object.
        '''</summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        '''<summary> 
        ''' Constructor.
        '''</summary>
        Public  Sub New (ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub

        '''<summary>
        ''' GENUS property.
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                Return CType(PrivateLateBoundObject("__GENUS"),System.Int32)
            End Get
        End Property

        '''<summary>
        ''' CLASS property.
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),System.String)
            End Get
        End Property

        '''<summary>
        ''' SUPERCLASS property.
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),System.String)
            End Get
        End Property

        '''<summary>
        ''' DYNASTY property.
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),System.String)
            End Get
        End Property

        '''<summary>
        ''' RELPATH property.
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),System.String)
            End Get
        End Property

        '''<summary>
        ''' PROPERTY_COUNT property.
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),System.Int32)
            End Get
        End Property

        '''<summary>
        ''' DERIVATION property.
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Names of the ancestor classes, the same list CheckIfProperClass reads to
                ' accept derived classes.
                Return CType(PrivateLateBoundObject("__DERIVATION"),System.String())
            End Get
        End Property

        '''<summary>
        ''' SERVER property.
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),System.String)
            End Get
        End Property

        '''<summary>
        ''' NAMESPACE property.
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),System.String)
            End Get
        End Property

        '''<summary>
        ''' PATH property.
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"),System.String)
            End Get
        End Property
    End Class

    '''<summary>
    ''' Private variable to hold the embedded property representing the instance.
    '''</summary>
    Private embeddedObj As System.Management.ManagementBaseObject

    '''<summary>
    ''' Private variable to hold the current object.
    '''</summary>
    Private curObj As System.Management.ManagementBaseObject

    '''<summary>
    ''' Member variable to store the 'automatic commit' behavior for the class.
    '''</summary>
    Private AutoCommitProp As Boolean = true

    '''<summary>
    ''' Private variable to hold the contained WMI object.
    '''</summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject

    '''<summary>
    ''' Determine if this object is embedded.
    '''</summary>
    Private isEmbedded As Boolean = false

    '''<summary>
    ''' Private variable to hold the name of WMI namespace in which this class is created.
    '''</summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    '''<summary>
    ''' Private variable to hold the name of WMI class which created this class.
    '''</summary>
    Private Shared CreatedClassName As String = "Win32_SCSIControllerDevice"

    '''<summary>
    ''' A property to hold the namespace specified in this class, if it is indvidually specified.
    '''</summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    '''<summary>
    ''' The current WMI object used.
    '''</summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <BrowsableAttribute(false)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' For an embedded instance this is the embedded object; otherwise it is the same
            ' ManagementObject that Path and Scope use.
            Return curObj
        End Get
    End Property

    '''<summary>
    ''' The ManagementScope of the object.
    '''</summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <BrowsableAttribute(true)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded object has no scope of its own, so this reads Nothing and the setter
            ' below ignores the value.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get

        Set
            If (isEmbedded = false) Then
                PrivateLateBoundObject.Scope = [value]
            End If
        End Set
    End Property

    '''<summary>
    ''' Access the ManagementSystemProperties object.
    '''</summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <BrowsableAttribute(true)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get

    End Property

    '''<summary>
    ''' Gets or sets a value indicating whether the object is automatically committed
    ''' after an insert or delete operation.
    '''</summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <BrowsableAttribute(false)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get

        Set
            AutoCommitProp = [value]
        End Set
    End Property

    '''<summary>
    ''' Gets or sets the location of the WMI object.
    '''</summary>
    <BrowsableAttribute(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' An embedded object has no path of its own, so this reads Nothing and the setter
            ' below ignores the value.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get

        Set
            If (isEmbedded = false) Then
                ' Checked with no scope and default options. A path whose class name differs
                ' is therefore bound and read through the default scope before it is accepted.
                If Not CheckIfProperClass(Nothing, [value], Nothing) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = [value]
            End If
        End Set
    End Property

    '''<summary>
    ''' Define the static scope of WMI entities defined in this class.
    '''</summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <BrowsableAttribute(true)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared by every instance and every thread. GetInstances and CreateInstance use
            ' it when no scope is given; the constructors never read it.
            Return statMgmtScope
        End Get

        Set
            statMgmtScope = [value]
        End Set

    End Property

    '''<summary>
    ''' Default class constructor for SCSIControllerDevice.
    '''</summary>
    Public Sub New ()
        ' All arguments are Nothing, so there is no class check and the object starts unbound
        ' in the default scope.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    ''' Creates the instance identified by its key properties.
    '''</summary>
    Public Sub New (ByVal keyAntecedent As System.Management.ManagementPath,ByVal keyDependent As System.Management.ManagementPath)
        ' ConstructPath turns the two key paths into a full object path. Its class name
        ' matches, so the class check passes without contacting WMI.
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    ''' Creates the instance identified by its key properties in the given scope.
    '''</summary>
    Public Sub New (ByVal mgmtScope As System.Management.ManagementScope,ByVal keyAntecedent As System.Management.ManagementPath,ByVal keyDependent As System.Management.ManagementPath)
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    ''' Creates the instance at the given path.
    '''</summary>
    Public Sub New (ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    ''' Creates the instance at the given path with the given options.
    '''</summary>
    Public Sub New (ByVal path As System.Management.ManagementPath,ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub

    '''<summary>
    ''' Creates the instance at the given path in the given scope.
    '''</summary>
    Public Sub New (ByVal mgmtScope As System.Management.ManagementScope,ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    ''' Creates the instance at the given path in the given scope with the given options.
    '''</summary>
    Public Sub New (ByVal mgmtScope As System.Management.ManagementScope,ByVal path As System.Management.ManagementPath,ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        ' With a path of Nothing, the class check is skipped.
        If (Not (path) Is Nothing) Then
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If

        ' With a path of Nothing, the object is left unbound. With a scope of Nothing, the
        ' ManagementObject uses its own default scope, not StaticScope.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        ' The system properties view keeps a reference to this same object and reads from it
        ' on every access, instead of copying values.
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    '''<summary>
    ''' Constructor to create the WMI entity from a WMI instance.
    '''</summary>
    Public Sub New (ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        ' On a class mismatch this throws before any field is set.
        If (CheckIfProperClass(theObject) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    '''<summary>
    ''' Constructor to create the embedded WMI entity.
    '''</summary>
    Public Sub New (ByVal theObject As System.Management.ManagementBaseObject)
        ' This overload is chosen only when the argument's static type is
        ' ManagementBaseObject; Visual Basic picks the ManagementObject overload whenever the
        ' argument is typed as ManagementObject. In this mode Scope and Path read Nothing,
        ' their setters do nothing, and CommitObject writes nothing.
        MyBase.New
        If (CheckIfProperClass(theObject) = true) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    '''<summary>
    ''' Used to check if the object at the given path is of the proper class type.
    ''' </summary>
    Private Overloads Function CheckIfProperClass(ByVal mgmtScope as System.Management.ManagementScope,ByVal path As System.Management.ManagementPath,ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' This runs before curObj is set in the constructors, so ManagementClassName still
        ' falls back to "Win32_SCSIControllerDevice" here. A path whose class name matches,
        ' ignoring case and using the invariant culture, is accepted without contacting WMI.
        ' Any other path, including Nothing, is checked by binding an object at it and reading
        ' its class, which needs that object to exist and be reachable.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName,ManagementClassName,true,System.Globalization.CultureInfo.InvariantCulture)=0)) Then
            Return true
        End If
        Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
    End Function

    '''<summary>
    ''' Used to check if the object passed in is of the proper class type or
    ''' derives from it.
    ''' </summary>
    Private Overloads Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' Accepts the exact class, or any class whose __DERIVATION list contains it, so
        ' instances of derived classes are wrapped too. The comparison ignores case because
        ' WMI class names are not case sensitive.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String),ManagementClassName,true,System.Globalization.CultureInfo.InvariantCulture)=0)) Then
            Return true
        End If
        ' __DERIVATION holds the names of the ancestor classes. When it is Nothing, or no
        ' entry matches, the object is rejected.
        Dim Parents As System.Array = CType(theObj("__DERIVATION"),System.Array)
        If Not (Parents) Is Nothing Then
            Dim i As Integer = 0
            For i = 0 To Parents.Length -1
                If (String.Compare(CType(Parents.GetValue(i),String),ManagementClassName,true,System.Globalization.CultureInfo.InvariantCulture)=0) Then 
                    Return true
                End If
            Next i
        End If

        Return false
    End Function

    '''<summary>
    ''' Indicates whether the AccessState property is null.  This implies a value of 0 or "Unknown".
    '''</summary>
    <BrowsableAttribute(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsAccessStateNull() As Boolean
        Get
            ' ShouldSerializeAccessState relies on this to tell a stored 0 from a missing
            ' value, since the getter returns 0 in both cases.
            If (curObj("AccessState") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    '''<summary>
    ''' The AccessState property indicates whether the controller is actively commanding or accessing the device (value=1) or not (value=2).  Also, the value, "Unknown" (0), can be defined. This information is necessary when a logical device can be commanded by, or accessed through, multiple controllers.
    ''' <para>
    ''' Value	Meaning
    ''' --------------------------------------------------------------------------------------
    ''' <br>
    ''' 0	Unknown
    ''' <br>
    ''' 1	Active
    ''' <br>
    ''' 2	Inactive
    ''' </para>
    '''</summary>
    <BrowsableAttribute(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    <DescriptionAttribute("The AccessState property indicates whether the controller is actively commanding or accessing the device (value=1) or not (value=2).  Also, the value, ""Unknown"" (0), can be defined. This information is necessary when a logical device can be commanded by, or accessed through, multiple controllers.")>  _
    Public ReadOnly Property AccessState() As AccessStateValues
        Get
            ' A null AccessState reads as Unknown. Convert.ToInt32 accepts whichever boxed
            ' integer type WMI returns. CType to the enum does not range-check, so a value
            ' outside 0 to 2 comes back as an undefined AccessStateValues.
            If (curObj("AccessState") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),AccessStateValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("AccessState")),AccessStateValues)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The numbers WMI defines for AccessState. Because the getter casts without checking,
    ''' other numbers can also appear.
    ''' </summary>
    Public Enum AccessStateValues As Integer
        '''<summary>
        ''' Value = 0
        '''</summary>
        [Unknown] = 0
        '''<summary>
        ''' Value = 1
        '''</summary>
        Active = 1
        '''<summary>
        ''' Value = 2
        '''</summary>
        Inactive = 2
    End Enum

    '''<summary>
    ''' Reference to the SCSI controller associated with this device.
    '''</summary>
    <BrowsableAttribute(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <DescriptionAttribute("The Win32_SCSIController antecedent reference represents the SCSI controller associated with this device.")>  _
    Public ReadOnly Property Antecedent() As System.Management.ManagementPath
        Get
            ' WMI stores the reference as an object path string. A new ManagementPath is built
            ' on each read, so changing the returned path does not change this object. A null
            ' reference gives Nothing.
            If Not (curObj("Antecedent") Is Nothing) Then
                Return New System.Management.ManagementPath(curObj("Antecedent").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    '''<summary>
    ''' Reference to the logical device connected to the SCSI controller.
    '''</summary>
    <BrowsableAttribute(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <DescriptionAttribute("The CIM_LogicalDevice Dependent reference represents the logical device connected to the SCSI controller.")>  _
    Public ReadOnly Property Dependent() As System.Management.ManagementPath
        Get
            ' Same as Antecedent: a fresh path on every read, or Nothing when the reference is
            ' null.
            If Not (curObj("Dependent") Is Nothing) Then
                Return New System.Management.ManagementPath(curObj("Dependent").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    '''<summary>
    ''' Indicates whether the NegotiatedDataWidth property is null.  This implies a value of 0.
    '''</summary>
    <BrowsableAttribute(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNegotiatedDataWidthNull() As Boolean
        Get
            If (curObj("NegotiatedDataWidth") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    '''<summary>
    ''' When several bus and/or connection data widths are possible, the NegotiatedDataWidth property defines the one in use between the devices.  Data width is specified in bits.  If data width is not negotiated, or if this information is not available/important to device management, the property should be set to 0.
    '''</summary>
    <BrowsableAttribute(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    <DescriptionAttribute("When several bus and/or connection data widths are possible, the NegotiatedDataWidth property defines the one in use between the devices.  Data width is specified in bits.  If data width is not negotiated, or if this information is not available/important to device management, the property should be set to 0.")>  _
    Public ReadOnly Property NegotiatedDataWidth() As System.UInt32
        Get
            ' The width is a count of bits. A null value reads as 0, the same as an explicit
            ' 0; IsNegotiatedDataWidthNull tells them apart.
            If (curObj("NegotiatedDataWidth") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("NegotiatedDataWidth"),System.UInt32)
            End If
        End Get
    End Property

    '''<summary>
    ''' Indicates whether the NegotiatedSpeed property is null.  This implies a value of 0.
    '''</summary>
    <BrowsableAttribute(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNegotiatedSpeedNull() As Boolean
        Get
            If (curObj("NegotiatedSpeed") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    '''<summary>
    ''' When several bus and/or connection speeds are possible, the NegotiatedSpeed property defines the one in use between the devices.  Speed is specified in bits per second.  If connection or bus speeds are not negotiated, or if this information is not available/important to device management, the property should be set to 0.
    '''</summary>
    <BrowsableAttribute(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    <DescriptionAttribute("When several bus and/or connection speeds are possible, the NegotiatedSpeed property defines the one in use between the devices.  Speed is specified in bits per second.  If connection or bus speeds are not negotiated, or if this information is not available/important to device management, the property should be set to 0.")>  _
    Public ReadOnly Property NegotiatedSpeed() As System.UInt64
        Get
            ' The speed is in bits per second and is held as UInt64. A null value reads as 0;
            ' IsNegotiatedSpeedNull tells a missing value from 0.
            If (curObj("NegotiatedSpeed") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return CType(curObj("NegotiatedSpeed"),System.UInt64)
            End If
        End Get
    End Property

    '''<summary>
    ''' Indicates whether the NumberOfHardResets property is null.  This implies a value of 0.
    '''</summary>
    <BrowsableAttribute(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNumberOfHardResetsNull() As Boolean
        Get
            If (curObj("NumberOfHardResets") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    '''<summary>
    ''' Number of hard resets issued by the controller. A hard reset returns the device to its initialization or 'boot-up' state. All internal device state information and data are lost.
    '''</summary>
    <BrowsableAttribute(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    <DescriptionAttribute("Number of hard resets issued by the controller. A hard reset returns the device to its initialization or 'boot-up' state. All internal device state information and data are lost.")>  _
    Public ReadOnly Property NumberOfHardResets() As System.UInt32
        Get
            ' A null count reads as 0; IsNumberOfHardResetsNull tells a missing value from 0.
            If (curObj("NumberOfHardResets") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("NumberOfHardResets"),System.UInt32)
            End If
        End Get
    End Property

    '''<summary>
    ''' Indicates whether the NumberOfSoftResets property is null.  This implies a value of 0.
    '''</summary>
    <BrowsableAttribute(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNumberOfSoftResetsNull() As Boolean
        Get
            If (curObj("NumberOfSoftResets") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    '''<summary>
    ''' Number of soft resets issued by the controller. A soft reset does not completely clear current device state and/or data. Exact semantics are dependent on the device, and on the protocols and mechanisms used to communicate to it.
    '''</summary>
    <BrowsableAttribute(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    <DescriptionAttribute("Number of soft resets issued by the controller. A soft reset does not completely clear current device state and/or data. Exact semantics are dependent on the device, and on the protocols and mechanisms used to communicate to it.")>  _
    Public ReadOnly Property NumberOfSoftResets() As System.UInt32
        Get
            ' A null count reads as 0; IsNumberOfSoftResetsNull tells a missing value from 0.
            If (curObj("NumberOfSoftResets") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("NumberOfSoftResets"),System.UInt32)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The component model finds this by name through reflection, and
    ''' WMIValueTypeConverter.ConvertTo depends on it. It must stay named ShouldSerialize plus
    ''' the property name. It returns true only when WMI holds a value.
    ''' </summary>
    Private Function ShouldSerializeAccessState() As Boolean
        If (IsAccessStateNull = false) Then
            Return true
        End If
        Return false
    End Function

    ''' <summary>
    ''' Same rule as ShouldSerializeAccessState, applied to NegotiatedDataWidth.
    ''' </summary>
    Private Function ShouldSerializeNegotiatedDataWidth() As Boolean
        If (IsNegotiatedDataWidthNull = false) Then
            Return true
        End If
        Return false
    End Function

    ''' <summary>
    ''' Same rule, applied to NegotiatedSpeed.
    ''' </summary>
    Private Function ShouldSerializeNegotiatedSpeed() As Boolean
        If (IsNegotiatedSpeedNull = false) Then
            Return true
        End If
        Return false
    End Function

    ''' <summary>
    ''' Same rule, applied to NegotiatedDataWidth's neighbour NumberOfHardResets.
    ''' </summary>
    Private Function ShouldSerializeNumberOfHardResets() As Boolean
        If (IsNumberOfHardResetsNull = false) Then
            Return true
        End If
        Return false
    End Function

    ''' <summary>
    ''' Same rule, applied to NumberOfSoftResets.
    ''' </summary>
    Private Function ShouldSerializeNumberOfSoftResets() As Boolean
        If (IsNumberOfSoftResetsNull = false) Then
            Return true
        End If
        Return false
    End Function

    '''<summary>
    ''' Saves the changes of the WMI object.
    '''</summary>
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' Put writes the object back to WMI at its path. For an embedded object nothing is
        ' written.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub

    Private Shared Function ConstructPath(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath) As String
        ' Builds a WMI object path from both keys in the fixed order Antecedent, then
        ' Dependent, inserting each key text as a quoted string with its backslashes and quotes
        ' escaped. For keys whose text is A and B, the result is
        ' root\CimV2:Win32_SCSIControllerDevice.Antecedent="A",Dependent="B". Passing Nothing for
        ' either key throws a NullReferenceException.
        Dim strPath As String = "root\CimV2:Win32_SCSIControllerDevice"
        strPath = strPath & ".Antecedent=""" & keyAntecedent.ToString().Replace("\", "\\").Replace("""", "\""") & """"
        strPath = strPath & ",Dependent=""" & keyDependent.ToString().Replace("\", "\\").Replace("""", "\""") & """"
        Return strPath
    End Function

    ''' <summary>
    ''' Wraps the converter of the property's own type. It differs from it only in ConvertTo,
    ''' which blanks values that WMI left null.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter

        Private baseConverter As TypeConverter

        ''' <summary>
        ''' The component model builds this converter through its constructor that takes a Type,
        ''' passing the type of the property it is attached to, such as UInt32 or
        ''' AccessStateValues. Every other member defers to that type's own converter.
        ''' </summary>
        Public Sub New (ByVal baseType As System.Type)
            MyBase.New
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context,srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context,destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context,culture,value)
        End Function

        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context,dictionary)
        End Function

        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return baseConverter.GetProperties(context,value,attributeVar)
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
            ' The property grid calls ShouldSerializeValue, and the component model finds the
            ' private ShouldSerialize methods of this class by their names. When WMI holds no
            ' value, the cell shows an empty string instead of the 0 the getter returns.
            ' Renaming a property without renaming its ShouldSerialize method loses this.
            If (Not (context) Is Nothing) AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context,culture,value,destinationType)
        End Function
    End Class

    '''<summary>
    ''' Collection of SCSIControllerDevice instances.
    '''</summary>
    Public Class SCSIControllerDeviceCollection
        Implements ICollection
        ''' <summary>
        ''' Holds the WMI result itself; wrappers are created only as items are read or copied.
        ''' </summary>
        Private ObjectCollection As System.Management.ManagementObjectCollection

        Public Sub New (ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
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
        ''' Returns the wrapper rather than the underlying collection, so locking on it does not
        ''' lock the WMI collection.
        ''' </summary>
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array,ByVal index As Integer) Implements ICollection.CopyTo
            ' Copies the raw WMI objects first, then replaces each copied slot with a wrapper around
            ' it. The array's element type therefore has to accept both, such as Object.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            Dim last As Integer = index + ObjectCollection.Count
            Do While (i < last)
                array.SetValue(New SCSIControllerDevice(CType(array.GetValue(i),ManagementObject)),i)
                i = (i + 1)
            Loop
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
            Return New SCSIControllerDeviceEnumerator(ObjectCollection.GetEnumerator)
        End Function

        '''<summary>
        ''' Enumerator over the SCSIControllerDevice instances of the collection.
        '''</summary>
        Public Class SCSIControllerDeviceEnumerator
            Implements System.Collections.IEnumerator
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New (ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current.
                    Return New SCSIControllerDevice(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class

    '''<summary>
    ''' Returns a SCSIControllerDeviceCollection instance that contains collection of all of all instances defined
    ''' in this class.  (static)
    '''</summary>    
    Public Overloads Shared Function GetInstances() As SCSIControllerDeviceCollection
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    '''<summary>
    ''' Returns a SCSIControllerDeviceCollection instance that contains collection of all of all instances defined
    ''' in this class.  (static)
    '''</summary>
    Public Overloads Shared Function GetInstances(ByVal condition As String) As SCSIControllerDeviceCollection
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), condition, CType(Nothing, String()))
    End Function

    '''<summary>
    ''' Returns a SCSIControllerDeviceCollection instance that contains collection of all of all instances defined
    ''' in this class.  This overloaded method is to support to enumeration of selected properties in WMI.  (static)
    '''</summary>
    Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As SCSIControllerDeviceCollection
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, String), selectedProperties)
    End Function

    '''<summary>
    ''' Returns a SCSIControllerDeviceCollection instance that contains collection of all of all instances defined
    ''' in this class.  This overloaded method is to support to enumeration of selected properties in WMI.  (static)
    '''</summary>
    Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SCSIControllerDeviceCollection
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), condition, selectedProperties)
    End Function

    '''<summary>
    ''' Returns a SCSIControllerDeviceCollection instance that contains collection of all of all instances defined
    ''' in this class.  (static)
    '''</summary>
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As SCSIControllerDeviceCollection
        ' The scope is chosen in this order: the argument, then StaticScope, then a new local
        ' scope on root\CimV2.
        If mgmtScope Is Nothing Then
            If statMgmtScope Is Nothing Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If

        Dim path As New System.Management.ManagementPath()
        ' The class is always addressed as root\CimV2:Win32_SCSIControllerDevice.
        path.ClassName = "Win32_SCSIControllerDevice"
        path.NamespacePath = "root\CimV2"
        Dim clsObject As New System.Management.ManagementClass(mgmtScope, path, Nothing)

        ' Options supplied by the caller are used unchanged. The default turns on
        ' EnsureLocatable so that each returned object carries its path, which Put and Delete
        ' need.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions()
            enumOptions.EnsureLocatable = true
        End If

        Return New SCSIControllerDeviceCollection(clsObject.GetInstances(enumOptions))
    End Function

    '''<summary>
    ''' Returns a SCSIControllerDeviceCollection instance that contains collection of all of all instances defined
    ''' in this class.  (static)
    '''</summary>
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As SCSIControllerDeviceCollection
        Return GetInstances(mgmtScope, condition, CType(Nothing, String()))
    End Function

    '''<summary>
    ''' Returns a SCSIControllerDeviceCollection instance that contains collection of all of all instances defined
    ''' in this class.  This overloaded method is to support to enumeration of selected properties in WMI.  (static)
    '''</summary>
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As SCSIControllerDeviceCollection
        Return GetInstances(mgmtScope, CType(Nothing, String), selectedProperties)
    End Function

    '''<summary>
    ''' Returns a SCSIControllerDeviceCollection instance that contains collection of all of all instances defined
    ''' in this class.  This overloaded method is to support to enumeration of selected properties in WMI.  (static)
    '''</summary>
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SCSIControllerDeviceCollection
        ' Same scope order as the overload above.
        If mgmtScope Is Nothing Then
            If statMgmtScope Is Nothing Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' A condition of Nothing adds no WHERE clause, and selectedProperties of Nothing
        ' selects all properties. The condition text goes into the WQL query as given.
        Dim ObjectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_SCSIControllerDevice", condition, selectedProperties))
        ' Unlike the ManagementClass overload, options are always created here, and
        ' EnsureLocatable is always on.
        Dim enumOptions As System.Management.EnumerationOptions = New EnumerationOptions()
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New SCSIControllerDeviceCollection(ObjectSearcher.Get)
    End Function

    '''<summary>
    ''' Creates a new instance of SCSIControllerDevice.
    '''</summary>
    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As SCSIControllerDevice
        Dim mgmtScope As System.Management.ManagementScope
        mgmtScope = Nothing

        ' With no scope argument, StaticScope is used if set, otherwise a new local scope on
        ' root\CimV2.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath 
        mgmtPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass 
        tmpMgmtClass = New ManagementClass(mgmtScope,mgmtPath,Nothing)
        ' The new instance exists only in memory until CommitObject calls Put.
        Return New SCSIControllerDevice(tmpMgmtClass.CreateInstance())
    End Function

    '''<summary>
    ''' Deletes the WMI instance.
    '''</summary>
    <BrowsableAttribute(true)>  _
    Public Sub Delete() 
        ' Removes the instance identified by this object's path from WMI.
        PrivateLateBoundObject.Delete
    End Sub
End Class
