Imports System.Management
Imports System.ComponentModel
Imports System.ComponentModel.Design.Serialization
Imports System.Reflection
Imports System.Globalization


''' <summary>
''' Wraps one Win32_PhysicalMemory instance from root\CimV2. All reads go through curObj, which
''' holds either the bound ManagementObject or an embedded ManagementBaseObject. isEmbedded
''' tells which, and the path, scope and write members act only in the bound case.
''' </summary>
Public Class PhysicalMemory
    Inherits System.ComponentModel.Component
    
    Private PrivateSystemProperties As ManagementSystemProperties
    
    Private PrivateLateBoundObject As ManagementObject
    
    Private AutoCommitProp As Boolean = true
    
    Private embeddedObj As ManagementBaseObject
    
    ''' <summary>
    ''' Set in each constructor and nowhere else, so the wrapped object never changes after
    ''' construction.
    ''' </summary>
    Private curObj As ManagementBaseObject
    
    Private isEmbedded As Boolean = false
    
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    Private Shared CreatedClassName As String = "Win32_PhysicalMemory"
    
    ''' <summary>
    ''' Shared by every instance in the process. GetInstances and CreateInstance use it whenever
    ''' no scope is passed.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    ''' <summary>
    ''' With no path, no class check runs, and the wrapper holds an unbound ManagementObject in
    ''' the default scope.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' keyTag becomes the Tag key of a path in root\CimV2; see ConstructPath.
    ''' </summary>
    Public Sub New(ByVal keyTag As String)
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(PhysicalMemory.ConstructPath(keyTag)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyTag As String)
        Me.New(mgmtScope, New ManagementPath(PhysicalMemory.ConstructPath(keyTag)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Order matters here. CheckIfProperClass runs before curObj is set, so ManagementClassName
    ''' still yields the fixed name and the match is made against it. A null path skips the
    ''' check. A null scope or options goes straight to ManagementObject, and StaticScope is not
    ''' consulted.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        If (Not (path) Is Nothing) Then
            ' If the path names another class or none, the check binds a temporary
            ' ManagementObject and reads __CLASS and __DERIVATION. That can contact WMI and
            ' throw from there.
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' The overload is chosen at compile time from the argument's declared type. A
    ''' ManagementObject held in a ManagementBaseObject variable goes to the embedded overload
    ''' below and loses Path, Scope and CommitObject. Instances of any class derived from
    ''' Win32_PhysicalMemory are accepted too.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        If (CheckIfProperClass(theObject) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' An embedded object has no path of its own. Scope and Path read Nothing, their setters do
    ''' nothing, and CommitObject writes nothing.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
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
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Always the fixed namespace. The namespace of the wrapped object is in
            ' SystemProperties.NAMESPACE.
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Prefers the object's own __CLASS, so an instance of a derived class reports that
            ' class. Falls back to the fixed name when no object is held, it has no ClassPath,
            ' or __CLASS is Nothing or empty.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Returns whichever object is wrapped, bound or embedded, for direct access to
            ' properties this class does not expose.
            Return curObj
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
            ' For an embedded object Nothing is returned instead of reading
            ' PrivateLateBoundObject, which is unset in that case.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Ignored for embedded objects.
            If (isEmbedded = false) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <Browsable(true)>  _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' The check gets a null scope and options, so a path that does not name the class
            ' itself is bound through the default scope, not this object's Scope. The path is
            ' assigned only after the check passes.
            If (isEmbedded = false) Then
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            ' Affects later GetInstances and CreateInstance calls in the whole process.
            ' Instances already created keep their scope.
            statMgmtScope = value
        End Set
    End Property
    
    '''<summary>
    '''An alias to this property is: "Bank"
    '''The BankLabel property of WIN32_PhysicalMemory class is a string identifying
    ''' the physically labeled bank where the memory is located - for example, 'Bank 0'
    ''' or 'Bank A'.
    '''</summary>
    <Description("A string identifying the physically labeled bank where the memory is located - for examp"& _
        "le, 'Bank 0' or 'Bank A'."),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property BankLabel() As String
        Get
            ' String properties return Nothing for a null value, not an empty string.
            Return CType(curObj("BankLabel"),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Returns true if Capacity is NULL.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsCapacityNull() As Boolean
        Get
            ' The Is*Null properties check the raw value for Nothing. The typed getters
            ' replace Nothing with 0, False or MinValue, so these properties are the only way
            ' to tell a missing value from a real one.
            If (curObj("Capacity") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "Capacity"
    '''The Capacity property of WIN32_PhysicalMemory class is the total capacity of
    ''' this physical memory, in bytes.
    '''</summary>
    <Description("The total capacity of this physical memory, in bytes."),  _
     Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Capacity() As ULong
        Get
            ' A null reads as 0. Use IsCapacityNull to tell a missing value from a real 0.
            If (curObj("Capacity") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                ' DirectCast needs the boxed value to be exactly ULong. Any other boxed
                ' numeric type throws InvalidCastException; the same holds for the other
                ' DirectCast getters and their types.
                Return DirectCast(curObj("Capacity"), _
                    ULong)
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "Caption"
    '''The Caption property of WIN32_PhysicalMemory class is a short textual description
    ''' (one-line string) of the object.
    '''</summary>
    <Description("The Caption property is a short textual description (one-line string) of the object."),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Caption() As String
        Get
            Return CType(curObj("Caption"),String)
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "CreationClassName"
    '''The CreationClassName property of WIN32_PhysicalMemory class indicates the name
    ''' of the class or the subclass used in the creation of an instance. When used with
    ''' the other key properties of this class, this property allows all instances of
    ''' this class and its subclasses to be uniquely identified.
    '''</summary>
    <Description("CreationClassName indicates the name of the class or the subclass used in the creation of a"& _
        "n instance. When used with the other key properties of this class, this property"& _
        " allows all instances of this class and its subclasses to be uniquely identified"& _
        "."),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property CreationClassName() As String
        Get
            Return CType(curObj("CreationClassName"),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Returns true if DataWidth is NULL.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsDataWidthNull() As Boolean
        Get
            If (curObj("DataWidth") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "DataWidth"
    '''The DataWidth property of WIN32_PhysicalMemory class indicates the data width
    ''' of this physical memory, in bits. A data width of 0 and a total width of 8 would
    ''' indicate that the memory is solely used to provide error correction bits.
    '''</summary>
    <Description("Data width of the physical memory, in bits. A data width of 0 and a total width of 8 would "& _
        "indicate that the memory is solely used to provide error correction bits."),  _
     Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property DataWidth() As UShort
        Get
            If (curObj("DataWidth") Is Nothing) Then
                Return System.Convert.ToUInt16(0)
            Else
                Return DirectCast(curObj("DataWidth"), _
                    UShort)
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "Description"
    '''The Description property of WIN32_PhysicalMemory class is a textual description
    ''' of the object.
    '''</summary>
    <Description("The Description property provides a textual description of the object. "),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"),String)
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "DeviceLocator"
    '''The DeviceLocator property of WIN32_PhysicalMemory class indicates the label
    ''' of the socket or circuit board that holds this memory. Example: SIMM 3
    '''</summary>
    <Description("The DeviceLocator property indicates the label of the socket or circuit board that holds th"& _
        "is memory."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: SIMM 3"),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property DeviceLocator() As String
        Get
            Return CType(curObj("DeviceLocator"),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Returns true if FormFactor is NULL.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsFormFactorNull() As Boolean
        Get
            If (curObj("FormFactor") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "FormFactor"
    '''The FormFactor property of WIN32_PhysicalMemory class indicates the implementation
    ''' form factor for the chip.These might specify values such as SIMM (7), TSOP (9)
    ''' or PGA (10).
    '''</summary>
    <Description("The implementation form factor for the chip.For example, values such as SIMM (7), TSOP (9) o"& _
        "r PGA (10) can be specified."),  _
     Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property FormFactor() As FormFactorValues
        Get
            ' A null reads as 0, which is also FormFactorValues.Unknown, so only
            ' IsFormFactorNull tells them apart. Convert.ToInt32 accepts any boxed numeric
            ' type, and a number with no enum member is kept as it is.
            If (curObj("FormFactor") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),FormFactorValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("FormFactor")),FormFactorValues)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Returns true if HotSwappable is NULL.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsHotSwappableNull() As Boolean
        Get
            If (curObj("HotSwappable") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "HotSwappable"
    '''The HotSwappable property of WIN32_PhysicalMemory class indicates whether a
    ''' physical component is considered 'hot swappable'. A physical component can be
    ''' hot swapped if it is possible to replace the element with a physically different
    ''' but equivalent one while the containing package has power applied to it (i.e.,
    ''' is 'on').  For example, a fan component may be designed to be hot swapped. All
    ''' components that can be hot swapped are inherently removable and replaceable .
    '''</summary>
    <Description("A physical component can be hot swapped if it is possible to replace the element with a phys"& _
        "ically different but equivalent one while the containing package has power appli"& _
        "ed to it (i.e., is 'on').  For example, a fan component may be designed to be "& _
        "hot swapped. All components that can be hot swapped are inherently removable and"& _
        " replaceable ."),  _
     Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property HotSwappable() As Boolean
        Get
            ' A null reads as False, the same as a real False; IsHotSwappableNull tells them
            ' apart.
            If (curObj("HotSwappable") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("HotSwappable"),Boolean)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Returns true if InstallDate is NULL.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (curObj("InstallDate") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "InstallDate"
    '''The InstallDate property of WIN32_PhysicalMemory class is datetime value indicating
    ''' when the object was installed. A lack of a value does not indicate that the object
    ''' is not installed.
    '''</summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The InstallDate property is datetime value indicating when the object was installed. A lac"& _
        "k of a value does not indicate that the object is not installed.")>  _
    Public ReadOnly Property InstallDate() As Date
        Get
            ' A null reads as DateTime.MinValue. A non-null value must be a 25-character DMTF
            ' string or ToDateTime throws ArgumentOutOfRangeException.
            If (Not (curObj("InstallDate")) Is Nothing) Then
                Return WMI.WMIClasses.Win32.PhysicalMemory.ToDateTime(CType(curObj("InstallDate"),String))
            Else
                Return CType(Nothing,Date)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Returns true if InterleaveDataDepth is NULL.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsInterleaveDataDepthNull() As Boolean
        Get
            If (curObj("InterleaveDataDepth") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "InterleaveDataDepth"
    '''The InterleaveDataDepth property of WIN32_PhysicalMemory class indicates the
    ''' maximum number of consecutive rows of data that are accessed in a single interleaved
    ''' transfer from the memory device. If the value is 0, then the memory is not interleaved.
    '''</summary>
    <Description("The InterleaveDataDepth property indicates the maximum number of consecutive rows of data t"& _
        "hat are accessed in a single interleaved transfer from the memory device. If the"& _
        " value is 0, then the memory is not interleaved."),  _
     Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property InterleaveDataDepth() As UShort
        Get
            If (curObj("InterleaveDataDepth") Is Nothing) Then
                Return System.Convert.ToUInt16(0)
            Else
                Return DirectCast(curObj("InterleaveDataDepth"), _
                    UShort)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Returns true if InterleavePosition is NULL.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsInterleavePositionNull() As Boolean
        Get
            If (curObj("InterleavePosition") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "InterleavePosition"
    '''The InterleavePosition property of WIN32_PhysicalMemory class indicates the
    ''' position of this physical memory in an interleave. 0 indicates non-interleaved.
    ''' 1 indicates the first position, 2 the second position and so on. For example,
    ''' in a 2:1 interleave, a value of '1' would indicate that the memory is in the
    ''' 'even' position.
    '''</summary>
    <Description("The position of this physical memory in an interleave. 0 indicates non-interleaved. 1 indic"& _
        "ates the first position, 2 the second position and so on. For example, in a 2:1 "& _
        "interleave, a value of '1' would indicate that the memory is in the 'even' p"& _
        "osition."),  _
     Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property InterleavePosition() As UInteger
        Get
            If (curObj("InterleavePosition") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return DirectCast(curObj("InterleavePosition"), _
                    UInteger)
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "Manufacturer"
    '''The Manufacturer property of WIN32_PhysicalMemory class represents the name
    ''' of the organization responsible for producing the physical element. This may
    ''' be the entity from whom the element is purchased, but this is not necessarily
    ''' true. The latter information is contained in the Vendor property of CIM_Product.
    '''</summary>
    <Description("The name of the organization responsible for producing the physical element. This may be th"& _
        "e entity from whom the element is purchased, but this is not necessarily true. T"& _
        "he latter information is contained in the Vendor property of CIM_Product."),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Manufacturer() As String
        Get
            Return CType(curObj("Manufacturer"),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Returns true if MemoryType is NULL.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsMemoryTypeNull() As Boolean
        Get
            If (curObj("MemoryType") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "MemoryType"
    '''The MemoryType property of WIN32_PhysicalMemory class specifies the type of
    ''' physical memory.
    '''</summary>
    <Description("The type of physical memory."),  _
     Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property MemoryType() As MemoryTypeValues
        Get
            If (curObj("MemoryType") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),MemoryTypeValues)
            Else
                ' A null reads as 0, the same as MemoryTypeValues.Unknown.
                Return CType(System.Convert.ToInt32(curObj("MemoryType")),MemoryTypeValues)
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "Model"
    '''The Model property of WIN32_PhysicalMemory class is the name by which the physical
    ''' element is generally known.
    '''</summary>
    <Description("The name by which the physical element is generally known."),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Model() As String
        Get
            Return CType(curObj("Model"),String)
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "Name"
    '''The Name property of WIN32_PhysicalMemory class defines the label by which the
    ''' object is known. When subclassed, the Name property can be overridden to be a
    ''' Key property.
    '''</summary>
    <Description("The Name property defines the label by which the object is known. When subclassed, the Name"& _
        " property can be overridden to be a Key property."),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"),String)
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "OtherIdentifyingInfo"
    '''The OtherIdentifyingInfo property of WIN32_PhysicalMemory class represents the
    ''' OtherIdentifyingInfo property captures additional data, beyond asset tag information,
    ''' that could be used to identify a physical element. One example is bar code data
    ''' associated with an element that also has an asset tag. Note that if only bar
    ''' code data is available and is unique/able to be used as an element key, this
    ''' property would be NULL and the bar code data used as the class key, in the tag
    ''' property.
    '''</summary>
    <Description("OtherIdentifyingInfo captures additional data, beyond asset tag information, that could be"& _
        " used to identify a physical element. One example is bar code data associated wi"& _
        "th an element that also has an asset tag. Note that if only bar code data is avai"& _
        "lable and is unique/able to be used as an element key, this property would be NU"& _
        "LL and the bar code data used as the class key, in the tag property."),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OtherIdentifyingInfo() As String
        Get
            Return CType(curObj("OtherIdentifyingInfo"),String)
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "PartNumber"
    '''The PartNumber property of WIN32_PhysicalMemory class represents the part number
    ''' assigned by the organization responsible for producing or manufacturing the physical
    ''' element.
    '''</summary>
    <Description("The part number assigned by the organization responsible for producing or manufacturing the"& _
        " physical element."),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property PartNumber() As String
        Get
            Return CType(curObj("PartNumber"),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Returns true if PositionInRow is NULL.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsPositionInRowNull() As Boolean
        Get
            If (curObj("PositionInRow") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "PositionInRow"
    '''The PositionInRow property of WIN32_PhysicalMemory class specifies the position
    ''' of the physical memory in a 'row'. For example, if it takes two 8-bit memory
    ''' devices to form a 16-bit row, then a value of '2'means that this memory is the
    ''' second device. 0 is an invalid value for this property.
    '''</summary>
    <Description("Specifies the position of the physical memory in a 'row'. For example, if it takes two 8-"& _
        "bit memory devices to form a 16-bit row, then a value of '2'means that this mem"& _
        "ory is the second device. 0 is an invalid value for this property."),  _
     Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property PositionInRow() As UInteger
        Get
            If (curObj("PositionInRow") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' A null reads as 0, a value the description calls invalid, so 0 here means
                ' missing or invalid.
                Return DirectCast(curObj("PositionInRow"), _
                    UInteger)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Returns true if PoweredOn is NULL.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsPoweredOnNull() As Boolean
        Get
            If (curObj("PoweredOn") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "PoweredOn"
    '''The PoweredOn property of WIN32_PhysicalMemory class is a Boolean indicating
    ''' that the physical element is powered on (TRUE), or is currently off (FALSE).
    '''</summary>
    <Description("Boolean indicating that the physical element is powered on (TRUE), or is currently off (FA"& _
        "LSE)."),  _
     Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property PoweredOn() As Boolean
        Get
            If (curObj("PoweredOn") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("PoweredOn"),Boolean)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Returns true if Removable is NULL.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsRemovableNull() As Boolean
        Get
            If (curObj("Removable") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "Removable"
    '''The Removable property of WIN32_PhysicalMemory class indicates whether a physical
    ''' component is considered 'removable'. A component is identified as removable,
    ''' if it is designed to be taken in and out of the physical container in which
    ''' it is normally found, without impairing the function of the overall packaging.
    ''' A component can still be removable if power must be 'off' in order to perform
    ''' the removal. If power can be 'on' and the component removed, then the element
    ''' is removable and can be hot swapped. For example, an upgradeable processor chip
    ''' is removable.
    '''</summary>
    <Description("A physical component is removable if it is designed to be taken in and out of the physical "& _
        "container in which it is normally found, without impairing the function of the ov"& _
        "erall packaging. A component can still be removable if power must be 'off' in o"& _
        "rder to perform the removal. If power can be 'on' and the component removed, th"& _
        "en the element is removable and can be hot swapped. For example, an upgradeable p"& _
        "rocessor chip is removable."),  _
     Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Removable() As Boolean
        Get
            If (curObj("Removable") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("Removable"),Boolean)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Returns true if Replaceable is NULL.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsReplaceableNull() As Boolean
        Get
            If (curObj("Replaceable") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "Replaceable"
    '''The Replaceable property of WIN32_PhysicalMemory class indicates whether a physical
    ''' component is 'replaceable' in the field (FRU). A physical component is replaceable
    ''' if it is possible to replace (FRU or upgrade) the element with a physically
    ''' different one.  For example, some computer systems allow the main processor
    ''' chip to be upgraded to one of a higher clock rating. In this case, the processor
    ''' is said to be replaceable . All removable components are inherently replaceable
    ''' .
    '''</summary>
    <Description("A physical component is replaceable  if it is possible to replace (FRU or upgrade) the elem"& _
        "ent with a physically different one.  For example, some computer systems allow th"& _
        "e main processor chip to be upgraded to one of a higher clock rating. In this cas"& _
        "e, the processor is said to be replaceable . All removable components are inheren"& _
        "tly replaceable ."),  _
     Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Replaceable() As Boolean
        Get
            If (curObj("Replaceable") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("Replaceable"),Boolean)
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "SerialNumber"
    '''The SerialNumber property of WIN32_PhysicalMemory class represents a manufacturer-allocated
    ''' number used to identify the PhysicalElement.
    '''</summary>
    <Description("A manufacturer-allocated number used to identify the PhysicalElement."),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SerialNumber() As String
        Get
            Return CType(curObj("SerialNumber"),String)
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "SKU"
    '''The SKU property of WIN32_PhysicalMemory class is the stock keeping unit number
    ''' for this physical element.
    '''</summary>
    <Description("The stock keeping unit number for this physical element."),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SKU() As String
        Get
            Return CType(curObj("SKU"),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Returns true if Speed is NULL.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsSpeedNull() As Boolean
        Get
            If (curObj("Speed") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "Speed"
    '''The Speed property of WIN32_PhysicalMemory class is the speed of the physical
    ''' memory, in nanoseconds.
    '''</summary>
    <Description("The speed of the physical memory, in nanoseconds."),  _
     Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Speed() As UInteger
        Get
            If (curObj("Speed") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return DirectCast(curObj("Speed"), _
                    UInteger)
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "Status"
    '''The Status property of WIN32_PhysicalMemory class is a string indicating the
    ''' current status of the object. Various operational and non-operational statuses
    ''' can be defined. Operational statuses are "OK", "Degraded" and
    ''' "Pred Fail". "Pred Fail" indicates that an element may be functioning
    ''' properly but predicting a failure in the near future. An example is a SMART-enabled
    ''' hard drive. Non-operational statuses can also be specified. These are "Error",
    ''' "Starting", "Stopping" and "Service". The latter, "Service",
    ''' could apply during mirror-resilvering of a disk, reload of a user permissions
    ''' list, or other administrative work. Not all such work is on-line, yet the managed
    ''' element is neither "OK" nor in one of the other states.
    '''</summary>
    <Description("The Status property is a string indicating the current status of the object. Various operat"& _
        "ional and non-operational statuses can be defined. Operational statuses are ""OK"""& _
        ", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be fun"& _
        "ctioning properly but predicting a failure in the near future. An example is a SM"& _
        "ART-enabled hard drive. Non-operational statuses can also be specified. These are"& _
        " ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could app"& _
        "ly during mirror-resilvering of a disk, reload of a user permissions list, or oth"& _
        "er administrative work. Not all such work is on-line, yet the managed element is "& _
        "neither ""OK"" nor in one of the other states."),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"),String)
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "Tag"
    '''The Tag property of WIN32_PhysicalMemory class contains a string that uniquely
    ''' identifies the physical memory device represented by an instance of Win32_PhysicalMemory. Example: Physical Memory 1
    '''</summary>
    <Description("The Tag property contains a string that uniquely identifies the physical memory device repre"& _
        "sented by an instance of Win32_PhysicalMemory."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: Physical Memory 1"),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Tag() As String
        Get
            Return CType(curObj("Tag"),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Returns true if TotalWidth is NULL.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsTotalWidthNull() As Boolean
        Get
            If (curObj("TotalWidth") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "TotalWidth"
    '''The TotalWidth property of WIN32_PhysicalMemory class indicates the total width,
    ''' in bits, of the physical memory, including check or error correction bits. If
    ''' there are no error correction bits, the value in this property should match
    ''' that specified for the DataWidth property.
    '''</summary>
    <Description("Total width, in bits, of the physical memory, including check or error correction bits. If "& _
        "there are no error correction bits, the value in this property should match that "& _
        "specified for the DataWidth property."),  _
     Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property TotalWidth() As UShort
        Get
            If (curObj("TotalWidth") Is Nothing) Then
                Return System.Convert.ToUInt16(0)
            Else
                Return DirectCast(curObj("TotalWidth"), _
                    UShort)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Returns true if TypeDetail is NULL.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsTypeDetailNull() As Boolean
        Get
            If (curObj("TypeDetail") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "TypeDetail"
    '''The TypeDetail property of WIN32_PhysicalMemory class indicates the type of
    ''' physical memory represented by Win32_PhysicalMemory.
    '''</summary>
    <Description("The TypeDetail property indicates the type of physical memory represented by Win32_Physical"& _
        "Memory."),  _
     Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property TypeDetail() As TypeDetailValues
        Get
            If (curObj("TypeDetail") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),TypeDetailValues)
            Else
                ' A null reads as 0, which names no TypeDetailValues member.
                Return CType(System.Convert.ToInt32(curObj("TypeDetail")),TypeDetailValues)
            End If
        End Get
    End Property
    
    '''<summary>
    '''An alias to this property is: "Version"
    '''The Version property of WIN32_PhysicalMemory class is a string indicating the
    ''' version of the physical element.
    '''</summary>
    <Description("A string indicating the version of the physical element."),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Version() As String
        Get
            Return CType(curObj("Version"),String)
        End Get
    End Property
    
    ''' <summary>
    ''' If the path's class name matches, case-insensitively and culture-invariantly, the path
    ''' is accepted without contacting WMI. Anything else, including a path that names no class,
    ''' is settled by binding it and inspecting the object.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' Accepts the object if __CLASS equals the class name, or if __DERIVATION, its list of
    ''' ancestor classes, contains it. Derived classes therefore pass.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim array As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (array) Is Nothing) Then
                Dim i As Integer
                i = 0
                Do While (i < array.Length)
                    If (String.Compare(CType(array.GetValue(i),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    i = (i + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' ShouldSerialize: returns true if the Capacity should be serialized by
    ''' the property browser.
    ''' </summary>
    Private Function ShouldSerializeCapacity() As Boolean
        ' The property grid and designer find ShouldSerialize<Property> methods by name,
        ' private ones included. Renaming this method or its property breaks the link, and
        ' with it the blank display of null values in WMIValueTypeConverter.
        If (Me.IsCapacityNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' ShouldSerialize: returns true if the DataWidth should be serialized by
    ''' the property browser.
    ''' </summary>
    Private Function ShouldSerializeDataWidth() As Boolean
        If (Me.IsDataWidthNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' ShouldSerialize: returns true if the FormFactor should be serialized by
    ''' the property browser.
    ''' </summary>
    Private Function ShouldSerializeFormFactor() As Boolean
        If (Me.IsFormFactorNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' ShouldSerialize: returns true if the HotSwappable should be serialized by
    ''' the property browser.
    ''' </summary>
    Private Function ShouldSerializeHotSwappable() As Boolean
        If (Me.IsHotSwappableNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function

    ''' <summary>
    ''' Converts DMTF datetime to DateTime object
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' Every field starts from DateTime.MinValue (year 1, month 1, day 1, 00:00:00). A
        ' field written as asterisks keeps that value instead of failing.
        Dim initializer As System.DateTime = System.DateTime.MinValue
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
        Dim tempString As String = dmtfDate
        Dim dtmResult As System.DateTime = System.DateTime.MinValue
        Dim tempDate As String = String.Empty
        If (tempString Is Nothing) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (tempString.Length = 0) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        ' The form read here is exactly 25 characters. Positions 0-13 hold yyyyMMddHHmmss and
        ' position 14 is a separator that is never read. Positions 15-20 hold six microsecond
        ' digits, 21 the sign and 22-24 three offset-minute digits. Nothing, empty and any
        ' other length all throw ArgumentOutOfRangeException.
        If (tempString.Length <> 25) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        Try 
            tempDate = tempString.Substring(0, 4)
            ' A field counts as a wildcard only if the whole field is asterisks. A partly
            ' starred field such as "20**" goes to Integer.Parse and fails.
            If (String.CompareOrdinal("****", tempDate) <> 0) Then
                year = Integer.Parse(tempDate)
            End If
            tempDate = tempString.Substring(4, 2)
            If (String.CompareOrdinal("**", tempDate) <> 0) Then
                month = Integer.Parse(tempDate)
            End If
            tempDate = tempString.Substring(6, 2)
            If (String.CompareOrdinal("**", tempDate) <> 0) Then
                day = Integer.Parse(tempDate)
            End If
            tempDate = tempString.Substring(8, 2)
            If (String.CompareOrdinal("**", tempDate) <> 0) Then
                hour = Integer.Parse(tempDate)
            End If
            tempDate = tempString.Substring(10, 2)
            If (String.CompareOrdinal("**", tempDate) <> 0) Then
                minute = Integer.Parse(tempDate)
            End If
            tempDate = tempString.Substring(12, 2)
            If (String.CompareOrdinal("**", tempDate) <> 0) Then
                second = Integer.Parse(tempDate)
            End If
            tempDate = tempString.Substring(15, 6)
            If (String.CompareOrdinal("******", tempDate) <> 0) Then
                ' Microseconds times 10 gives ticks, one tick being 100 ns, so "000123"
                ' becomes 1230 ticks. With an all-asterisk field ticks stays 0.
                ticks = (Long.Parse(tempDate) * 10)
            End If
            ' Integer.Parse accepts a leading sign, so a field such as "-1" parses. This check
            ' turns a negative field into the same exception as a parse failure.
            If ((year < 0)  _
                        OrElse ((month < 0)  _
                        OrElse ((day < 0)  _
                        OrElse ((hour < 0)  _
                        OrElse ((minute < 0)  _
                        OrElse ((minute < 0)  _
                        OrElse ((second < 0)  _
                        OrElse (ticks < 0)))))))) Then
                Throw New System.ArgumentOutOfRangeException
            End If
        Catch e As System.Exception
            ' Every failure inside the Try leaves as a plain ArgumentOutOfRangeException with
            ' no inner exception, including the throw just above.
            Throw New System.ArgumentOutOfRangeException
        End Try
        ' A month, day, hour, minute or second out of range, such as month 13, throws here,
        ' outside the Try, so DateTime's own ArgumentOutOfRangeException reaches the caller.
        ' Milliseconds are 0 because the fraction is added as ticks on the next line.
        dtmResult = New System.DateTime(year, month, day, hour, minute, second, 0)
        dtmResult = dtmResult.AddTicks(ticks)
        ' The UTC offset is taken for the parsed wall-clock time on the machine running this
        ' code, so daylight saving at that date counts. A value read from a remote machine
        ' therefore ends up in this machine's local time, not the remote one's.
        Dim tempTimeSpan As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dtmResult)
        Dim utcOffset As Integer = 0
        Dim offsetToBeAdjusted As Long = 0
        ' Ticks to whole minutes, since 600,000,000 ticks are 60 seconds. A local offset of
        ' +5:30 gives 330, and Math.Round drops any fraction.
        Dim offsetMins As Long = CType(Math.Round((tempTimeSpan.Ticks / System.TimeSpan.TicksPerMinute)),Long)
        ' Positions 22-24 hold the offset minutes. If they are all asterisks no offset was
        ' given, and the value is returned as parsed with no zone shift.
        tempDate = tempString.Substring(22, 3)
        If (String.CompareOrdinal(tempDate, "***") <> 0) Then
            ' Reads the sign and the digits together, positions 21-24, so "-300" parses to
            ' -300 and "+060" to 60.
            tempDate = tempString.Substring(21, 4)
            Try 
                utcOffset = Integer.Parse(tempDate)
            Catch e As System.Exception
                Throw New System.ArgumentOutOfRangeException
            End Try
            ' Shifts from the string's offset to the local one. Example: string offset +060
            ' and a local offset of 120 minutes give 120 - 60 = 60 minutes added, so 10:00 at
            ' +060 becomes 11:00 local.
            offsetToBeAdjusted = (offsetMins - utcOffset)
            ' Applied after the DateTime is built, so it can roll the day, month or year over.
            ' It runs outside the Try, so an exception here is not rewrapped.
            dtmResult = dtmResult.AddMinutes(offsetToBeAdjusted)
        End If
        Return dtmResult
    End Function
    
    ''' <summary>
    ''' Converts DateTime object to DMTF datetime format
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        ' Builds the 25-character form ToDateTime reads, using this machine's time zone offset
        ' at the given date.
        Dim utcString As String = String.Empty
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim offsetMins As Long = CType(Math.Round((tickOffset.Ticks / System.TimeSpan.TicksPerMinute)),Long)
        ' Three digits hold at most 999 minutes. Beyond that the value is converted to UTC and
        ' written with "+000", so the string still has 25 characters.
        If (Math.Abs(offsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                ' VB "/" divides as Double. A whole-minute offset prints as an integer such as
                ' "60", padded to "060", so +1:00 gives "+060".
                utcString = ("+"  _
                            & (tickOffset.Ticks / System.TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c))
            Else
                ' The negative branch strips the minus sign from the rounded minutes: -300
                ' becomes "300" and is written as "-300".
                Dim strTemp As String = offsetMins.ToString
                utcString = ("-"  _
                            & strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c))
            End If
        End If
        ' Each field is zero-padded, the year to 4 digits and the rest to 2, so every position
        ' stays fixed. Year 1 becomes "0001".
        Dim timeString As String = ([date].Year.ToString.PadLeft(4, "0"c)  _
                    & ([date].Month.ToString.PadLeft(2, "0"c)  _
                    & ([date].Day.ToString.PadLeft(2, "0"c)  _
                    & ([date].Hour.ToString.PadLeft(2, "0"c)  _
                    & ([date].Minute.ToString.PadLeft(2, "0"c)  _
                    & ([date].Second.ToString.PadLeft(2, "0"c) & "."))))))
        ' The same date and time with the fraction dropped, used only to measure the ticks
        ' past the whole second.
        Dim dummyDate As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Ticks past the whole second divided by 10 give microseconds. 1,234,567 extra ticks
        ' give 123,456, as the integer division drops the rest.
        Dim microsec As Long = (([date].Ticks - dummyDate.Ticks) * 1000 \ System.TimeSpan.TicksPerMillisecond)
        Dim tempString As String = microsec.ToString
        ' At most six characters are kept, so the microsecond field cannot push the result
        ' past 25 characters.
        If (tempString.Length > 6) Then
            tempString = tempString.Substring(0, 6)
        End If
        ' The layout matches what ToDateTime reads: 14 digits, ".", six microsecond digits, a
        ' sign and three offset digits, 25 characters in all for any DateTime year.
        timeString = (timeString + (tempString.PadLeft(6, "0"c) + utcString))
        Return timeString
    End Function
    
    ''' <summary>
    ''' ShouldSerialize: returns true if the InstallDate should be serialized by
    ''' the property browser.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (Me.IsInstallDateNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' ShouldSerialize: returns true if the InterleaveDataDepth should be serialized by
    ''' the property browser.
    ''' </summary>
    Private Function ShouldSerializeInterleaveDataDepth() As Boolean
        If (Me.IsInterleaveDataDepthNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' ShouldSerialize: returns true if the InterleavePosition should be serialized by
    ''' the property browser.
    ''' </summary>
    Private Function ShouldSerializeInterleavePosition() As Boolean
        If (Me.IsInterleavePositionNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' ShouldSerialize: returns true if the MemoryType should be serialized by
    ''' the property browser.
    ''' </summary>
    Private Function ShouldSerializeMemoryType() As Boolean
        If (Me.IsMemoryTypeNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' ShouldSerialize: returns true if the PositionInRow should be serialized by
    ''' the property browser.
    ''' </summary>
    Private Function ShouldSerializePositionInRow() As Boolean
        If (Me.IsPositionInRowNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' ShouldSerialize: returns true if the PoweredOn should be serialized by
    ''' the property browser.
    ''' </summary>
    Private Function ShouldSerializePoweredOn() As Boolean
        If (Me.IsPoweredOnNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' ShouldSerialize: returns true if the Removable should be serialized by
    ''' the property browser.
    ''' </summary>
    Private Function ShouldSerializeRemovable() As Boolean
        If (Me.IsRemovableNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' ShouldSerialize: returns true if the Replaceable should be serialized by
    ''' the property browser.
    ''' </summary>
    Private Function ShouldSerializeReplaceable() As Boolean
        If (Me.IsReplaceableNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' ShouldSerialize: returns true if the Speed should be serialized by
    ''' the property browser.
    ''' </summary>
    Private Function ShouldSerializeSpeed() As Boolean
        If (Me.IsSpeedNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' ShouldSerialize: returns true if the TotalWidth should be serialized by
    ''' the property browser.
    ''' </summary>
    Private Function ShouldSerializeTotalWidth() As Boolean
        If (Me.IsTotalWidthNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' ShouldSerialize: returns true if the TypeDetail should be serialized by
    ''' the property browser.
    ''' </summary>
    Private Function ShouldSerializeTypeDetail() As Boolean
        If (Me.IsTypeDetailNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' Put writes the bound object back to WMI. For an embedded object nothing is written.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Shared Function ConstructPath(ByVal keyTag As String) As String
        Dim strPath As String = "root\CimV2:Win32_PhysicalMemory"
        ' keyTag goes in between double quotes, with backslashes and quotes escaped. "Physical
        ' Memory 0" gives root\CimV2:Win32_PhysicalMemory.Tag="Physical Memory 0".
        strPath = String.Concat(strPath, ".Tag=", """", keyTag.Replace("\", "\\").Replace("""", "\"""), """")
        Return strPath
    End Function
    
    ''' <summary>
    ''' All the shorter overloads end in one of the two full forms below, passing Nothing for
    ''' whatever they leave out.
    ''' </summary>
    Public Shared Function GetInstances() As PhysicalMemoryCollection
        Return PhysicalMemory.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As PhysicalMemoryCollection
        Return PhysicalMemory.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As PhysicalMemoryCollection
        Return PhysicalMemory.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As PhysicalMemoryCollection
        Return PhysicalMemory.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As PhysicalMemoryCollection
        ' A null scope falls back to StaticScope, then to a new scope on root\CimV2 of the
        ' default machine.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath
        pathObj.ClassName = "Win32_PhysicalMemory"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Options from the caller are used unchanged. Only the fallback sets EnsureLocatable,
        ' which makes each returned object carry enough path information to be fetched,
        ' written or deleted later.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New PhysicalMemoryCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As PhysicalMemoryCollection
        Return PhysicalMemory.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As PhysicalMemoryCollection
        Return PhysicalMemory.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As PhysicalMemoryCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' condition is the WHERE text and selectedProperties the column list of a WQL SELECT
        ' on Win32_PhysicalMemory. Nothing for either means no filter or all properties.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_PhysicalMemory", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        ' Unlike the enumOptions overload, these options are always new, with EnsureLocatable
        ' set.
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New PhysicalMemoryCollection(ObjectSearcher.Get)
    End Function
    
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As PhysicalMemory
        ' Builds a new instance from the class definition in StaticScope, or in the default
        ' root\CimV2 scope. Nothing reaches WMI until CommitObject calls Put. CreateInstance
        ' returns a ManagementObject, so the bound constructor is used, not the embedded one.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim newObj As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        Return New PhysicalMemory(newObj.CreateInstance)
    End Function
    
    <Browsable(true)>  _
    Public Sub Delete()
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' The WMI number is cast straight to this enum, so each member must keep its value. 0 is
    ''' also what FormFactor returns for a null.
    ''' </summary>
    Public Enum FormFactorValues
        
        Unknown = 0
        
        Other = 1
        
        SIP = 2
        
        DIP = 3
        
        ZIP = 4
        
        SOJ = 5
        
        Proprietary = 6
        
        SIMM = 7
        
        DIMM = 8
        
        TSOP = 9
        
        PGA = 10
        
        RIMM = 11
        
        SODIMM = 12
        
        SRIMM = 13
        
        SMD = 14
        
        SSMP = 15
        
        QFP = 16
        
        TQFP = 17
        
        SOIC = 18
        
        LCC = 19
        
        PLCC = 20
        
        BGA = 21
        
        FPBGA = 22
        
        LGA = 23
    End Enum
    
    ''' <summary>
    ''' The WMI number is cast straight to this enum, so each member must keep its value. 0 is
    ''' also what MemoryType returns for a null.
    ''' </summary>
    Public Enum MemoryTypeValues
        
        Unknown = 0
        
        Other = 1
        
        DRAM = 2
        
        Synchronous_DRAM = 3
        
        Cache_DRAM = 4
        
        EDO = 5
        
        EDRAM = 6
        
        VRAM = 7
        
        SRAM = 8
        
        RAM = 9
        
        ROM = 10
        
        Flash = 11
        
        EEPROM = 12
        
        FEPROM = 13
        
        EPROM = 14
        
        CDRAM = 15
        
        Val_3DRAM = 16
        
        SDRAM = 17
        
        SGRAM = 18
        
        RDRAM = 19
        
        DDR = 20
    End Enum
    
    ''' <summary>
    ''' Each member is a single bit, a distinct power of two, and 0 is not a member.
    ''' </summary>
    Public Enum TypeDetailValues
        
        Reserved = 1
        
        Other = 2
        
        Unknown = 4
        
        Fast_paged = 8
        
        Static_column = 16
        
        Pseudo_static = 32
        
        RAMBUS = 64
        
        Synchronous = 128
        
        CMOS = 256
        
        EDO = 512
        
        Window_DRAM = 1024
        
        Cache_DRAM = 2048
        
        Non_volatile = 4096
    End Enum
    
    ''' <summary>
    ''' Wraps a ManagementObjectCollection and hands out a new PhysicalMemory for each item; it
    ''' keeps no wrappers of its own.
    ''' </summary>
    Public Class PhysicalMemoryCollection
        Implements ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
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
        
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Locking on SyncRoot locks this wrapper, not the inner collection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Each slot first gets the raw ManagementObject and is then replaced by its
            ' wrapper. The array's element type must accept both, for example Object().
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            For i = index To (index + ObjectCollection.Count - 1)
                array.SetValue(New PhysicalMemory(CType(array.GetValue(i),ManagementObject)), i)
            Next i
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements ICollection.GetEnumerator
            Return New PhysicalMemoryEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        Public Class PhysicalMemoryEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Each read of Current builds a new wrapper. Two reads of the same item
                    ' give different PhysicalMemory objects over the same ManagementObject,
                    ' and a reference comparison between them is False.
                    Return New PhysicalMemory(CType(ObjectEnumerator.Current,ManagementObject))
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
    '''Represents a UInt32 type WMI property convert to string (such as Uint64 type WMI property)
    '''</summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        ''' <summary>
        ''' The converter for the property's own type: ULong, UShort, UInteger, Boolean, Date or
        ''' one of the enums. Every member except ConvertTo passes straight through to it.
        ''' </summary>
        Private baseConverter As TypeConverter
        
        ''' <summary>
        ''' The component model passes in the declared type of the attributed property when the
        ''' converter has a constructor that takes a Type.
        ''' </summary>
        Public Sub New(ByVal baseType As Type)
            MyBase.New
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
        
        Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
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
        
        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' When the property grid asks for the text of a property whose ShouldSerialize
            ' method returns False, meaning a null WMI value, this returns an empty string.
            ' Otherwise the grid would show the 0 or False the getter substitutes. Calls
            ' without a context always delegate.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' Exposes the WMI system properties, the double-underscore names, of the wrapped object.
    ''' ExpandableObjectConverter lets the property grid show them as an expandable node.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CType turns a missing value into 0 for the Integer properties and Nothing
                ' for the String ones.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        ''' <summary>
        ''' The brackets are needed because Class and Namespace are Visual Basic keywords.
        ''' </summary>
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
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
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Nothing when the object has no __DERIVATION value. Otherwise the stored
                ' value must be a String array, or the cast throws.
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
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
