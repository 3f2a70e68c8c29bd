' Wraps one Win32_USBControllerDevice instance from the root\CimV2 WMI namespace as a
' designer-friendly component with typed, read-only properties, and offers shared queries that
' return such wrappers. Every successful constructor leaves curObj pointing either at a bound
' ManagementObject or, for embedded data, at a plain ManagementBaseObject. All typed getters read
' through curObj, while Scope, Path, CommitObject and Delete act on the bound object. Before a
' wrapper is built, the class checks compare __CLASS, then each entry of __DERIVATION, against
' ManagementClassName. GetInstances and CreateInstance use a passed scope, then the shared
' StaticScope, then a new root\CimV2 scope, and the nested collection and enumerator wrap each
' result only when it is read.
Option Explicit On 


Public Class USBControllerDevice
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' View of the double-underscore system properties of whichever object the constructor stored;
    ''' it is built once and is not rebuilt when Path is later changed.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Bound object behind Scope, Path, Put and Delete; the embedded constructor leaves it Nothing.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ''' <summary>
    ''' The AutoCommit property only stores and returns this flag; CommitObject does not read it, so
    ''' a caller still has to call CommitObject to write changes.
    ''' </summary>
    Private AutoCommitProp As Boolean = true
    
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor, which also sets isEmbedded.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Single source for every typed getter and for ManagementClassName; it aliases either
    ''' PrivateLateBoundObject or embeddedObj, so reads and a later Put see the same data.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' When True, Scope and Path read as Nothing, their setters do nothing, and CommitObject skips
    ''' Put.
    ''' </summary>
    Private isEmbedded As Boolean = false
    
    ''' <summary>
    ''' Namespace that CreateInstance gives a fresh scope when StaticScope is not set.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Fallback answer of ManagementClassName, and therefore the name every class check compares
    ''' against while curObj is still Nothing.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_USBControllerDevice"
    
    ''' <summary>
    ''' Shared by all instances; GetInstances and CreateInstance use it whenever no scope is passed,
    ''' and changing it later does not affect wrappers already built.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    ''' <summary>
    ''' All three arguments are Nothing, so the class check is skipped (the path test
    ''' short-circuits) and an unbound ManagementObject is created.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Both key references are required, since ConstructPath calls ToString on each to build the
    ''' full object path that is then loaded with a default scope.
    ''' </summary>
    Public Sub New(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(USBControllerDevice.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
        ' Same key-based path as the two-key overload, but loaded through the caller's scope
        ' instead of a default one.
        Me.New(mgmtScope, New System.Management.ManagementPath(USBControllerDevice.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' Passes no scope, so ManagementObject uses its default scope unless the path itself names
        ' a server or namespace.
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Central constructor that the path and key overloads chain to; the class check runs only when
    ''' a path is supplied, and it throws before any field is set, so a failed call leaves no
    ''' half-built state.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        ' During this check curObj is still Nothing, so ManagementClassName yields the fixed class
        ' name; a path naming another class then falls back to loading the object and inspecting
        ' its __DERIVATION.
        If ((Not (path) Is Nothing)  _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        ' curObj aliases the bound object rather than a copy, so the typed getters see whatever
        ' Put will later write.
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Used by the collection and enumerator for each query result; the object is accepted when its
    ''' __CLASS or any __DERIVATION entry matches, and it is kept as the bound object, so Scope,
    ''' Path and CommitObject work on it.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        If (Me.CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Overloads are chosen by the argument's static type, so a ManagementObject held in a
    ''' ManagementBaseObject variable lands here and is treated as embedded, with no scope or path.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        If (Me.CheckIfProperClass(theObject) = true) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A constant, not read from the object, so it stays root\CimV2 even when Scope or
            ' StaticScope points at another namespace.
            Return "root\CimV2"
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the fixed name and replaces it with the object's own __CLASS only when
            ' an object with a class path exists; a Nothing or empty __CLASS falls back again, so
            ' the result is never empty.
            Dim strRet As String = CreatedClassName
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    strRet = CType(Me.curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' Returns the view built in the constructor over the same object curObj refers to.
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' For an embedded wrapper this is the ManagementBaseObject given to the constructor,
            ' not a bound ManagementObject.
            Return Me.curObj
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded data has no scope of its own, so the getter returns Nothing and the setter
            ' ignores the value.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' Writes straight to the bound object, so later Put and Delete calls use this
                ' scope.
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            ' Only reflects the stored flag; no shown code acts on it.
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' Embedded wrappers report Nothing because the data was not loaded from a path.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' Validated like the constructor but with no scope or options, so a path whose
                ' ClassName does not match is loaded through the default scope to inspect its
                ' __DERIVATION; on an embedded wrapper the new path is dropped without error.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Affects only later calls of GetInstances and CreateInstance that pass no scope.
            Return USBControllerDevice.statMgmtScope
        End Get
        Set
            USBControllerDevice.statMgmtScope = value
        End Set
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsAccessStateNull() As Boolean
        Get
            ' True when WMI returned no value; the AccessState getter then reports 0.
            ' ShouldSerializeAccessState reads this, and through it the type converter decides
            ' whether to show a blank.
            If (Me.curObj("AccessState") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''The AccessState property indicates whether the controller is actively commanding or accessing the device (value=1) or not (value=2).  Also, the value, "Unknown" (0), can be defined. This information is necessary when a logical device can be commanded by, or accessed through, multiple controllers.
    '''</summary>
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.DescriptionAttribute("The AccessState property indicates whether the controller is actively commanding o"& _ 
        "r accessing the device (value=1) or not (value=2).  Also, the value, ""Unknown"" ("& _ 
        "0), can be defined. This information is necessary when a logical device can be co"& _ 
        "mmanded by, or accessed through, multiple controllers.")>  _
    Public ReadOnly Property AccessState() As AccessStateValues
        Get
            ' A missing value maps to 0, which is Unknown, so an absent value and an explicit
            ' Unknown look the same; IsAccessStateNull tells them apart. Convert.ToInt32 accepts
            ' whichever numeric type WMI boxed.
            If (Me.curObj("AccessState") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),AccessStateValues)
            Else
                Return CType(System.Convert.ToInt32(Me.curObj("AccessState")),AccessStateValues)
            End If
        End Get
    End Property
    
    '''<summary>
    '''The CIM_USBController antecedent reference represents the Universal Serial Bus (USB) contr
    '''oller associated with this device.
    '''</summary>
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.DescriptionAttribute("The CIM_USBController antecedent reference represents the Universal Serial Bus (USB"& _ 
        ") controller associated with this device.")>  _
    Public ReadOnly Property Antecedent() As System.Management.ManagementPath
        Get
            If (Not (Me.curObj("Antecedent")) Is Nothing) Then
                ' The reference comes back as a path string and is parsed into a new
                ' ManagementPath on each read, so changing the returned path does not change this
                ' instance.
                Return New System.Management.ManagementPath(Me.curObj("Antecedent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    '''<summary>
    '''The CIM_LogicalDevice dependent reference represents the CIM_LogicalDevice connected to th
    '''e Universal Serial Bus (USB) controller.
    '''</summary>
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.DescriptionAttribute("The CIM_LogicalDevice dependent reference represents the CIM_LogicalDevice connected"& _ 
        " to the Universal Serial Bus (USB) controller.")>  _
    Public ReadOnly Property Dependent() As System.Management.ManagementPath
        Get
            If (Not (Me.curObj("Dependent")) Is Nothing) Then
                ' Parsed fresh on each read, like Antecedent; Nothing when the reference is
                ' absent, for example when a query did not select it.
                Return New System.Management.ManagementPath(Me.curObj("Dependent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNegotiatedDataWidthNull() As Boolean
        Get
            ' Drives ShouldSerializeNegotiatedDataWidth and lets callers tell a missing width from
            ' a stored 0.
            If (Me.curObj("NegotiatedDataWidth") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''When several bus and/or connection data widths are possible, the NegotiatedDataWidth prope
    '''rty defines the one in use between the devices.  Data width is specified in bits.  I
    '''f data width is not negotiated, or if this information is not available/important t
    '''o device management, the property should be set to 0.
    '''</summary>
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.DescriptionAttribute("When several bus and/or connection data widths are possible, the NegotiatedDataWidth "& _ 
        "property defines the one in use between the devices.  Data width is specified in "& _ 
        "bits.  If data width is not negotiated, or if this information is not available/i"& _ 
        "mportant to device management, the property should be set to 0.")>  _
    Public ReadOnly Property NegotiatedDataWidth() As UInteger
        Get
            If (Me.curObj("NegotiatedDataWidth") Is Nothing) Then
                ' A missing value also reads as 0, so only IsNegotiatedDataWidthNull separates
                ' "not present" from "not negotiated".
                Return System.Convert.ToUInt32(0)
            Else
                ' DirectCast unboxes only when the stored value is exactly a UInteger, unlike the
                ' Convert call the AccessState getter uses.
                Return DirectCast(Me.curObj("NegotiatedDataWidth"),UInteger)
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNegotiatedSpeedNull() As Boolean
        Get
            ' Drives ShouldSerializeNegotiatedSpeed; True also when a query left this property out
            ' of its selection.
            If (Me.curObj("NegotiatedSpeed") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''When several bus and/or connection speeds are possible, the NegotiatedSpeed property defin
    '''es the one in use between the devices.  Speed is specified in bits per second.  If
    '''connection or bus speeds are not negotiated, or if this information is not availab
    '''le/important to device management, the property should be set to 0.
    '''</summary>
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.DescriptionAttribute("When several bus and/or connection speeds are possible, the NegotiatedSpeed property"& _ 
        " defines the one in use between the devices.  Speed is specified in bits per seco"& _ 
        "nd.  If connection or bus speeds are not negotiated, or if this information is not"& _ 
        " available/important to device management, the property should be set to 0.")>  _
    Public ReadOnly Property NegotiatedSpeed() As ULong
        Get
            If (Me.curObj("NegotiatedSpeed") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                ' Unboxes directly to ULong, so the boxed value must already be that type.
                Return DirectCast(Me.curObj("NegotiatedSpeed"),ULong)
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNumberOfHardResetsNull() As Boolean
        Get
            ' Drives ShouldSerializeNumberOfHardResets.
            If (Me.curObj("NumberOfHardResets") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''Number of hard resets issued by the controller. A hard reset returns the device to its ini
    '''tialization or 'boot-up' state. All internal device state information and data are
    '''lost.
    '''</summary>
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.DescriptionAttribute("Number of hard resets issued by the controller. A hard reset returns the device to it"& _ 
        "s initialization or 'boot-up' state. All internal device state information and d"& _ 
        "ata are lost.")>  _
    Public ReadOnly Property NumberOfHardResets() As UInteger
        Get
            If (Me.curObj("NumberOfHardResets") Is Nothing) Then
                ' A missing count reads as 0, the same as a device that was never hard reset;
                ' IsNumberOfHardResetsNull tells them apart.
                Return System.Convert.ToUInt32(0)
            Else
                Return DirectCast(Me.curObj("NumberOfHardResets"),UInteger)
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNumberOfSoftResetsNull() As Boolean
        Get
            ' Drives ShouldSerializeNumberOfSoftResets.
            If (Me.curObj("NumberOfSoftResets") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''Number of soft resets issued by the controller. A soft reset does not completely clear cur
    '''rent device state and/or data. Exact semantics are dependent on the device, and 
    '''on the protocols and mechanisms used to communicate to it.
    '''</summary>
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.DescriptionAttribute("Number of soft resets issued by the controller. A soft reset does not completely clear"& _ 
        " current device state and/or data. Exact semantics are dependent on the device, a"& _ 
        "nd on the protocols and mechanisms used to communicate to it.")>  _
    Public ReadOnly Property NumberOfSoftResets() As UInteger
        Get
            If (Me.curObj("NumberOfSoftResets") Is Nothing) Then
                ' A missing count reads as 0; IsNumberOfSoftResetsNull tells it apart from a real
                ' zero.
                Return System.Convert.ToUInt32(0)
            Else
                Return DirectCast(Me.curObj("NumberOfSoftResets"),UInteger)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Path-based check: the class name is first compared with no round trip, case-insensitively
    ''' under the invariant culture, so "win32_usbcontrollerdevice" matches. Otherwise a
    ''' ManagementObject is built with the same scope and options, and the object check reads its
    ''' system properties, which retrieves the instance.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return Me.CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' Accepts the object when its own class matches or when the class appears anywhere in
    ''' __DERIVATION. For example, __CLASS "X" with __DERIVATION {"Win32_USBControllerDevice", ...}
    ''' matches at index 0 and returns True, while an unrelated class with no matching ancestor
    ''' falls through to False.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists the ancestor classes; the loop stops at the first
            ' case-insensitive match.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    ' Different property serialization checks
    Private Function ShouldSerializeAccessState() As Boolean
        If (Me.IsAccessStateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Paired by name with NegotiatedDataWidth; False when the WMI value is missing.
    ''' </summary>
    Private Function ShouldSerializeNegotiatedDataWidth() As Boolean
        If (Me.IsNegotiatedDataWidthNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Paired by name with NegotiatedSpeed; False when the WMI value is missing.
    ''' </summary>
    Private Function ShouldSerializeNegotiatedSpeed() As Boolean
        If (Me.IsNegotiatedSpeedNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Paired by name with NumberOfHardResets; False when the WMI value is missing.
    ''' </summary>
    Private Function ShouldSerializeNumberOfHardResets() As Boolean
        If (Me.IsNumberOfHardResetsNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Paired by name with NumberOfSoftResets; False when the WMI value is missing.
    ''' </summary>
    Private Function ShouldSerializeNumberOfSoftResets() As Boolean
        If (Me.IsNumberOfSoftResetsNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' Put writes the bound object back to WMI. An embedded wrapper has nothing to write to, so
        ' the call does nothing, and every WMI-valued property here is read-only, so changes have
        ' to be made through LateBoundObject.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' The keys are joined in Antecedent, Dependent order as their ToString text, each quoted
    ''' with backslashes and quotes escaped. For key paths A and D the result is
    ''' root\CimV2:Win32_USBControllerDevice.Antecedent="A",Dependent="D".
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath) As String
        Dim strPath As String
        strPath = "root\CimV2:Win32_USBControllerDevice"
        ' Backslashes are doubled before quotes are escaped, so the backslash added for a quote is
        ' not doubled again; for example the text C:\x"y becomes C:\\x\"y.
        strPath = (strPath + ".Antecedent=" + """" + keyAntecedent.ToString.Replace("\", "\\").Replace("""", "\""") + """")
        strPath = (strPath + ",Dependent=" + """" + keyDependent.ToString.Replace("\", "\\").Replace("""", "\""") + """")
        Return strPath
    End Function
    
    '''<summary>
    '''Returns all the created instances of this class
    '''</summary>
    Public Shared Function [GetInstances]() As USBControllerDeviceCollection
        ' Goes to the scope-and-options overload, which enumerates the class directly rather than
        ' running a query.
        Return USBControllerDevice.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function [GetInstances](ByVal condition As String) As USBControllerDeviceCollection
        ' The condition becomes the WHERE part of a SelectQuery; with no selected properties every
        ' property is returned.
        Return USBControllerDevice.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function [GetInstances](ByVal selectedProperties() As String) As USBControllerDeviceCollection
        ' No condition, so every instance is returned, but only with the listed properties filled
        ' in.
        Return USBControllerDevice.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function [GetInstances](ByVal condition As String, ByVal selectedProperties() As String) As USBControllerDeviceCollection
        Return USBControllerDevice.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Scope fallback order is the argument, then StaticScope, then a new scope on root\CimV2. The
    ''' class path sets the namespace as well, so the class is found under root\CimV2.
    ''' </summary>
    Public Shared Function [GetInstances](ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As USBControllerDeviceCollection
        If (mgmtScope Is Nothing) Then
            If (USBControllerDevice.statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = USBControllerDevice.statMgmtScope
            End If
        End If
        Dim pathObj As New System.Management.ManagementPath
        pathObj.ClassName = "Win32_USBControllerDevice"
        pathObj.NamespacePath = "root\CimV2"
        Dim classObj As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' EnsureLocatable is set only on options created here, so options passed by the caller are
        ' used as they are.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        ' GetInstances on the class returns a ManagementObjectCollection that the wrapper converts
        ' item by item when it is read.
        Return New USBControllerDeviceCollection(classObj.GetInstances(enumOptions))
    End Function
    
    Public Shared Function [GetInstances](ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As USBControllerDeviceCollection
        Return USBControllerDevice.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function [GetInstances](ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As USBControllerDeviceCollection
        Return USBControllerDevice.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Builds a SelectQuery from the class, condition and property list; for example condition
    ''' "NegotiatedSpeed &gt; 0" with properties {"Antecedent"} returns only Antecedent. Properties
    ''' left out come back missing, so their Is*Null flags read True and the numeric getters return
    ''' 0.
    ''' </summary>
    Public Shared Function [GetInstances](ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As USBControllerDeviceCollection
        If (mgmtScope Is Nothing) Then
            If (USBControllerDevice.statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = USBControllerDevice.statMgmtScope
            End If
        End If
        Dim objectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_USBControllerDevice", condition, selectedProperties))
        Dim enumOptions As New System.Management.EnumerationOptions
        ' Unlike the enumeration overload, this one always uses fresh options with EnsureLocatable
        ' set, so the returned objects carry paths that Put and Delete can use.
        enumOptions.EnsureLocatable = true
        objectSearcher.Options = enumOptions
        Return New USBControllerDeviceCollection(objectSearcher.Get)
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As USBControllerDevice
        ' Scope fallback is StaticScope first, then a new scope on CreatedWmiNamespace; no scope
        ' argument is taken.
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (USBControllerDevice.statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = USBControllerDevice.CreatedWmiNamespace
        Else
            mgmtScope = USBControllerDevice.statMgmtScope
        End If
        Dim mgmtPath As New System.Management.ManagementPath(USBControllerDevice.CreatedClassName)
        Dim tmpMgmtClass As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The class's CreateInstance produces a new, unsaved instance that goes through the
        ' ManagementObject constructor; nothing reaches WMI until CommitObject calls Put.
        Return New USBControllerDevice(tmpMgmtClass.CreateInstance)
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' Deletes the instance identified by the bound object's path.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Holds the raw query result and turns items into USBControllerDevice wrappers only on CopyTo
    ''' or during enumeration.
    ''' </summary>
    Public Class USBControllerDeviceCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            Me.ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                ' Delegates to the wrapped result, so the count is that of the raw objects.
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        Public ReadOnly Property SyncRoot() As System.Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns the wrapper itself rather than the wrapped collection's own SyncRoot.
                Return Me
            End Get
        End Property
        
        ''' <summary>
        ''' Works in two passes: the raw ManagementObjects are copied first, then each filled slot
        ''' is replaced in place by a wrapper. The array must therefore accept both types, such as
        ''' an Object array; with index 2 and a Count of 3, slots 2 to 4 are rewritten.
        ''' </summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            Me.ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To (index + Me.ObjectCollection.Count - 1)
                array.SetValue(New USBControllerDevice(CType(array.GetValue(nCtr),System.Management.ManagementObject)), nCtr)
            Next
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.ICollection.GetEnumerator
            ' Each call returns a new enumerator over the wrapped collection's enumerator, so
            ' items are wrapped as they are read.
            Return New USBControllerDeviceEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        ''' <summary>
        ''' Adapts the management enumerator so that Current yields USBControllerDevice wrappers
        ''' instead of raw objects.
        ''' </summary>
        Public Class USBControllerDeviceEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As System.Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads at the same
                    ' position return different wrapper objects over the same ManagementObject.
                    Return New USBControllerDevice(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Advancing and resetting are delegated unchanged; only Current adds the wrapping.
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
            
        End Class
        
    End Class
    
    '''<summary>
    '''The AccessState property indicates whether the controller is actively commanding or access
    '''ing the device (value=1) or not (value=2).  Also, the value, "Unknown" (0), can b
    '''e defined. This information is necessary when a logical device can be commanded b
    '''y, or accessed through, multiple controllers.
    '''</summary>
    Public Enum AccessStateValues
        
        ''' <summary>
        ''' Also the value the AccessState getter returns when WMI has no value, so it can mean
        ''' either missing or explicitly unknown.
        ''' </summary>
        Unknown = 0
        
        ''' <summary>
        ''' Matches value 1 in the AccessState description, the controller actively commanding or
        ''' accessing the device.
        ''' </summary>
        Active = 1
        
        ''' <summary>
        ''' Matches value 2 in the AccessState description.
        ''' </summary>
        Inactive = 2
        
    End Enum
    
    '''<summary>
    '''Designer supporting properties with custom type converter
    '''</summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        ''' <summary>
        ''' Default converter for the property's own type; TypeDescriptor passes that type when it
        ''' creates a converter named in TypeConverterAttribute, for example AccessStateValues for
        ''' AccessState or UInteger for the counters.
        ''' </summary>
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        ''' <summary>
        ''' Every override except ConvertTo forwards unchanged to the base converter, so the only
        ''' added behavior is the blank display of missing values.
        ''' </summary>
        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As System.Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As System.Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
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
        
        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As System.Object, ByVal destinationType As System.Type) As Object
            ' When a descriptor context exists and the property's ShouldSerialize method reports a
            ' missing WMI value, an empty string is returned whatever destinationType was asked
            ' for; with no context the base converter runs directly.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
        
    End Class
    
    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand this object into its members. Each
    ''' getter reads its system property by name on every call, with no caching, and converts it
    ''' with CType.
    ''' </summary>
    <System.ComponentModel.TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' The same object the owning wrapper's curObj refers to at construction time.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CType converts the boxed __GENUS value to Integer on each read.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                ' The relative path, class name plus key values, as reported by WMI.
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The same ancestor list that CheckIfProperClass scans, here cast to a String
                ' array.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' Full object path string as WMI reports it; the typed Path property on the owning
                ' class returns a ManagementPath instead.
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
        
    End Class
    
End Class
