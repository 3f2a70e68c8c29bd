Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

''' <summary>
''' Typed wrapper over a Win32_IRQResource instance in root\CimV2. Every property read goes through
''' curObj, which holds either a bound ManagementObject or an embedded ManagementBaseObject. For an
''' embedded object, Scope and Path read as Nothing, their setters do nothing, and CommitObject
''' writes nothing.
''' </summary>
Public Class IRQResource
    Inherits System.ComponentModel.Component
    
    ' Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ' Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_IRQResource"
    
    ' Private member variable to hold the ManagementScope which is used by the various methods.
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    ''' <summary>
    ''' Built over the same object that curObj holds, so the system properties always describe
    ''' whatever object the constructor stored.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    'Underlying lateBound WMI object.
    Private PrivateLateBoundObject As ManagementObject
    
    'Member variable to store the 'automatic commit' behavior for the class.
    Private AutoCommitProp As Boolean = True
    
    'Private variable to hold the embedded property representing the instance.
    Private embeddedObj As ManagementBaseObject
    
    ' The current WMI object used
    Private curObj As ManagementBaseObject
    
    'Flag to indicate if the instance is an embedded object.
    Private isEmbedded As Boolean = False
    
    ' Below are different overloads of constructors to initialize an instance of the class.
    
    Public Sub New()
        ' A Nothing path skips the class check, so this gives an unbound ManagementObject in the
        ' default scope.
        Me.New(Nothing, Nothing, Nothing)
    End Sub
    
    Public Sub New(ByVal keyIRQNumber As UInt32)
        ' Builds a key path from the IRQ number in the default scope. For example, 5 gives
        ' root\CimV2:Win32_IRQResource.IRQNumber=5.
        Me.New(Nothing, New ManagementPath(ConstructPath(keyIRQNumber)), Nothing)
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyIRQNumber As UInt32)
        ' Same key path as above, but resolved in the given scope instead of the default one.
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyIRQNumber)), Nothing)
    End Sub
    
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub
    
    Public Sub New(ByVal path As ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        ' The check runs before curObj is set, so ManagementClassName still returns the constant
        ' class name. A path to an unrelated class is rejected before any object is kept. A
        ' Nothing path skips the check entirely.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        ' The object is accepted when its __CLASS, or any entry of its __DERIVATION, equals this
        ' class name. Subclass instances therefore pass as well.
        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        If (CheckIfProperClass(theObject) = True) Then
            ' Only embeddedObj is set here and PrivateLateBoundObject stays Nothing. That is why
            ' Scope, Path and CommitObject test isEmbedded before touching it.
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ' Property returns the namespace of the WMI class.
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A constant, not read from the object, unlike ManagementClassName.
            Return "root\CimV2"
        End Get
    End Property
    
    ' Property returns the name of WMI class.
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to the constant when there is no object yet, no class path, or an empty
            ' __CLASS. CheckIfProperClass compares against this value, so once an object is held,
            ' the check follows that object's actual class.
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
    
    ' Property pointing to an embedded object to get System properties of the WMI object.
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    ' Property returning the underlying lateBound object.
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property
    
    ' ManagementScope of the object.
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
            ' An embedded object has no scope of its own.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    ' Property to show the commit behavior for the WMI object.
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    ' The ManagementPath of the underlying WMI object.
    <BrowsableAttribute(true)>  _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' The new path is compared against the current object's class name, not the
                ' constant. A path to another class throws and leaves the old path in place.
                If (CheckIfProperClass(Nothing, value, Nothing) = true) Then
                    PrivateLateBoundObject.Path = value
                Else
                    Throw New ArgumentException("Class name does not match.")
                End If
            End If
        End Set
    End Property
    
    ' Public static scope property which is used by the various methods.
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' Shared by all instances and threads. GetInstances and CreateInstance fall back to it
            ' whenever no scope is passed.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    ''' <summary>
    ''' The Is...Null properties let callers tell a missing WMI value apart from the zero, False or
    ''' MinValue that the typed getter returns in its place.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(false)>  _
    Public ReadOnly Property IsAvailabilityNull() As Boolean
        Get
            If (curObj("Availability") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    '''Availability of the IRQ.
    '''</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("Availability of the IRQ.")>  _
    Public ReadOnly Property Availability() As AvailabilityValues
        Get
            ' A missing value reads as 0, which maps to INVALID_ENUM_VALUE rather than to any real
            ' availability state.
            If (curObj("Availability") Is Nothing) Then
                Return CType(Convert.ToInt32(0), AvailabilityValues)
            Else
                Return CType(Convert.ToInt32(curObj("Availability")),AvailabilityValues)
            End If
        End Get
    End Property
    
    ''' <summary>
    '''The Caption property is a short textual description (one-line string) of the object.
    '''</summary>
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("The Caption property is a short textual description (one-line string) of the o"& _ 
        "bject.")>  _
    Public ReadOnly Property Caption() As String
        Get
            Return CType(curObj("Caption"),String)
        End Get
    End Property
    
    ''' <summary>
    '''CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified.
    '''</summary>
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("CreationClassName indicates the name of the class or the subclass used in the c"& _ 
        "reation of an instance. When used with the other key properties of this class,"& _ 
        " this property allows all instances of this class and its subclasses to be uniq"& _ 
        "uely identified.")>  _
    Public ReadOnly Property CreationClassName() As String
        Get
            Return CType(curObj("CreationClassName"),String)
        End Get
    End Property
    
    ''' <summary>
    '''CSCreationClassName contains the scoping computer system's creation class name.
    '''</summary>
    <BrowsableAttribute(true),  _
     DescriptionAttribute("CSCreationClassName contains the scoping computer system's creation class name."),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property CSCreationClassName() As String
        Get
            Return CType(curObj("CSCreationClassName"),String)
        End Get
    End Property
    
    ''' <summary>
    '''CSName contains the scoping computer system's name.
    '''</summary>
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("CSName contains the scoping computer system's name.")>  _
    Public ReadOnly Property CSName() As String
        Get
            Return CType(curObj("CSName"),String)
        End Get
    End Property
    
    ''' <summary>
    '''The Description property provides a textual description of the object. 
    '''</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true),  _
     DescriptionAttribute("The Description property provides a textual description of the object. ")>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"),String)
        End Get
    End Property
    
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(false)>  _
    Public ReadOnly Property IsHardwareNull() As Boolean
        Get
            If (curObj("Hardware") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    '''The Hardware property indicates whether the interrupt is hardware or software based. A hardware IRQ is a physical wire from the peripheral to the programmable interrupt controller (PIC) chip through which the CPU can be notified of time critical events. Some IRQ lines are reserved for standard devices such as the keyboard, floppy disk drives, and the system clock. A software interrupt allows applications to get the attention of the processor.
    '''Values: TRUE or FALSE. A value of TRUE indicates the interrupt is hardware based.
    '''</summary>
    <DescriptionAttribute("The Hardware property indicates whether the interrupt is hardware or software ba"& _ 
        "sed. A hardware IRQ is a physical wire from the peripheral to the programmable "& _ 
        "interrupt controller (PIC) chip through which the CPU can be notified of time c"& _ 
        "ritical events. Some IRQ lines are reserved for standard devices such as the ke"& _ 
        "yboard, floppy disk drives, and the system clock. A software interrupt allows a"& _ 
        "pplications to get the attention of the processor." & vbLf & "Values: TRUE or FALSE. "& _ 
        "A value of TRUE indicates the interrupt is hardware based."),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true)>  _
    Public ReadOnly Property Hardware() As Boolean
        Get
            If (curObj("Hardware") Is Nothing) Then
                ' A missing value reads as False, the same as an explicit FALSE. Check
                ' IsHardwareNull to tell the two apart.
                Return CType(0, Boolean)
            Else
                Return CType(curObj("Hardware"),Boolean)
            End If
        End Get
    End Property
    
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(false)>  _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (curObj("InstallDate") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    '''The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.
    '''</summary>
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     BrowsableAttribute(true),  _
     DescriptionAttribute("The InstallDate property is datetime value indicating when the object was instal"& _ 
        "led. A lack of a value does not indicate that the object is not installed."),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property InstallDate() As DateTime
        Get
            ' A missing date comes back as DateTime.MinValue. A present one must be a 25-character
            ' DMTF string, or ToDateTime throws.
            If Not (curObj("InstallDate") Is Nothing) Then
                Return ToDateTime(CType(curObj("InstallDate"),String))
            Else
                Return DateTime.MinValue
            End If
        End Get
    End Property
    
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(false)>  _
    Public ReadOnly Property IsIRQNumberNull() As Boolean
        Get
            If (curObj("IRQNumber") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    '''A part of the object's key value, IRQ Number.
    '''</summary>
    <BrowsableAttribute(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("A part of the object's key value, IRQ Number."),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IRQNumber() As UInt32
        Get
            If (curObj("IRQNumber") Is Nothing) Then
                Return CType(0, UInt32)
            Else
                ' DirectCast requires the boxed value to be exactly UInt32. A missing value reads
                ' as 0, which is also a valid IRQ number, so check IsIRQNumberNull to tell them
                ' apart.
                Return DirectCast(curObj("IRQNumber"),UInt32)
            End If
        End Get
    End Property
    
    ''' <summary>
    '''The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.
    '''</summary>
    <BrowsableAttribute(true),  _
     DescriptionAttribute("The Name property defines the label by which the object is known. When subclass"& _ 
        "ed, the Name property can be overridden to be a Key property."),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"),String)
        End Get
    End Property
    
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsShareableNull() As Boolean
        Get
            If (curObj("Shareable") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    '''Boolean indicating whether the IRQ can be shared.
    '''</summary>
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("Boolean indicating whether the IRQ can be shared.")>  _
    Public ReadOnly Property Shareable() As Boolean
        Get
            ' As with Hardware, a missing value is indistinguishable from False unless
            ' IsShareableNull is checked.
            If (curObj("Shareable") Is Nothing) Then
                Return CType(0, Boolean)
            Else
                Return CType(curObj("Shareable"),Boolean)
            End If
        End Get
    End Property
    
    ''' <summary>
    '''The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are "OK", "Degraded" and "Pred Fail". "Pred Fail" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are "Error", "Starting", "Stopping" and "Service". The latter, "Service", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither "OK" nor in one of the other states.
    '''</summary>
    <DescriptionAttribute("The Status property is a string indicating the current status of the object. Va"& _ 
        "rious operational and non-operational statuses can be defined. Operational stat"& _ 
        "uses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indi"& _ 
        "cates that an element may be functioning properly but predicting a failure in t"& _ 
        "he near future. An example is a SMART-enabled hard drive. Non-operational statu"& _ 
        "ses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" "& _ 
        "and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a"& _ 
        " disk, reload of a user permissions list, or other administrative work. Not all"& _ 
        " such work is on-line, yet the managed element is neither ""OK"" nor in one of the other "& _ 
        "states."),  _
     BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"),String)
        End Get
    End Property
    
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(false)>  _
    Public ReadOnly Property IsTriggerLevelNull() As Boolean
        Get
            If (curObj("TriggerLevel") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    '''IRQ trigger level indicating whether the interrupt is triggered by the hardware signal going high (value=4) or low (value=3).  Also, "Other" (1) and "Unknown" (2) may be defined.
    '''</summary>
    <BrowsableAttribute(true),  _
     DescriptionAttribute("IRQ trigger level indicating whether the interrupt is triggered by the hardware s"& _ 
        "ignal going high (value=4) or low (value=3).  Also, ""Other"" (1) and ""Unknown"" (2) may be defined."),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property TriggerLevel() As TriggerLevelValues
        Get
            If (curObj("TriggerLevel") Is Nothing) Then
                ' A missing value reads as INVALID_ENUM_VALUE (0), not Unknown (2).
                Return CType(Convert.ToInt32(0), TriggerLevelValues)
            Else
                Return CType(Convert.ToInt32(curObj("TriggerLevel")),TriggerLevelValues)
            End If
        End Get
    End Property
    
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(false)>  _
    Public ReadOnly Property IsTriggerTypeNull() As Boolean
        Get
            If (curObj("TriggerType") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    '''IRQ trigger type indicating whether edge (value=4) or level triggered (value=3) interrupts occur. Also, "Other" (1) and "Unknown" (2) may be defined.
    '''</summary>
    <BrowsableAttribute(true),  _
     DescriptionAttribute("IRQ trigger type indicating whether edge (value=4) or level triggered (value=3)"& _ 
        " interrupts occur. Also, ""Other"" (1) and ""Unknown"" (2) may be defined."),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property TriggerType() As TriggerTypeValues
        Get
            If (curObj("TriggerType") Is Nothing) Then
                Return CType(Convert.ToInt32(0), TriggerTypeValues)
            Else
                Return CType(Convert.ToInt32(curObj("TriggerType")),TriggerTypeValues)
            End If
        End Get
    End Property
    
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(false)>  _
    Public ReadOnly Property IsVectorNull() As Boolean
        Get
            If (curObj("Vector") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    '''The Vector property indicates the vector of the Win32 IRQ resource. A vector contains the memory address to the function that will execute once the CPU acknowledges the interrupt request.
    '''</summary>
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("The Vector property indicates the vector of the Win32 IRQ resource. A vector con"& _ 
        "tains the memory address to the function that will execute once the CPU acknowl"& _ 
        "edges the interrupt request."),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true)>  _
    Public ReadOnly Property Vector() As UInt32
        Get
            If (curObj("Vector") Is Nothing) Then
                Return CType(0, UInt32)
            Else
                Return DirectCast(curObj("Vector"),UInt32)
            End If
        End Get
    End Property
    
    ''' <summary>
    '''Internal function to check if an WMI object belongs to this proper class.
    '''</summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' If the path already names this class, it is accepted without binding anything. Otherwise
        ' a ManagementObject is built for the path and its __CLASS and __DERIVATION are read,
        ' which binds it through the given scope and options.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' Comparisons ignore case and use the invariant culture, so "win32_irqresource" also
        ' matches.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists the ancestor classes. A match anywhere in it means theObj belongs
            ' to a class derived from this one.
            Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(count),String), ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    '''<summary>
    ''' <para>Deterimines if Availability has non-default value. To be used for Property Serialization</para>
    '''</summary>
    Private Function ShouldSerializeAvailability() As Boolean
        ' Designers find ShouldSerialize<Name> methods by name through reflection. Returning False
        ' for a missing value makes WMIValueTypeConverter show the property as blank instead of 0.
        If (Me.IsAvailabilityNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    '''<summary>
    ''' <para>Deterimines if Hardware has non-default value. To be used for Property Serialization</para>
    '''</summary>
    Private Function ShouldSerializeHardware() As Boolean
        If (Me.IsHardwareNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>Converts a WMI date string (yyyymmddhhmmss.mmmmmmsutc) to a .NET DateTime</summary>
    ''' <param name="dmtfDate">A date string (yyyymmddhhmmss.mmmmmmsutc)</param>
    ''' <returns>The date as a DateTime</returns>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' Any field written as asterisks in the string keeps the DateTime.MinValue part: year 1,
        ' month 1, day 1, time 00:00:00.
        Dim initializer As DateTime = DateTime.MinValue
        Dim year As Integer = initializer.Year
        Dim month As Integer = initializer.Month
        Dim day As Integer = initializer.Day
        Dim hour As Integer = initializer.Hour
        Dim minute As Integer = initializer.Minute
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim resultDate As DateTime = DateTime.MinValue
        Dim tempString As String = String.Empty
        ' Character layout by index: 0-3 year, 4-5 month, 6-7 day, 8-9 hour, 10-11 minute, 12-13
        ' second, 14 the dot, 15-20 microseconds, 21 the sign, 22-24 the UTC offset in minutes.
        If (dmtf Is Nothing) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (dmtf.Length = 0) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (Not (dmtf.Length = 25)) Then
            Throw New ArgumentOutOfRangeException
        End If
        ' Any parse failure, including non-digit characters, is rethrown as
        ' ArgumentOutOfRangeException, so callers only ever see one exception type.
        Try 
            tempString = dmtf.Substring(0, 4)
            If (Not ("****" = tempString)) Then
                year = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(4, 2)
            If (Not ("**" = tempString)) Then
                month = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(6, 2)
            If (Not ("**" = tempString)) Then
                day = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(8, 2)
            If (Not ("**" = tempString)) Then
                hour = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(10, 2)
            If (Not ("**" = tempString)) Then
                minute = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(12, 2)
            If (Not ("**" = tempString)) Then
                second = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(15, 6)
            If (Not ("******" = tempString)) Then
                ' One tick is 100 nanoseconds, so microseconds times 10 gives ticks. For example,
                ' "123456" becomes 1,234,560 ticks.
                ticks = (Int64.Parse(tempString)*10.0)
            End If
            If ((((((((year < 0)  _
                        OrElse (month < 0))  _
                        OrElse (day < 0))  _
                        OrElse (hour < 0))  _
                        OrElse (minute < 0))  _
                        OrElse (minute < 0))  _
                        OrElse (second < 0))  _
                        OrElse (ticks < 0)) Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch e As Exception
            Throw New ArgumentOutOfRangeException
        End Try
        ' Fields outside the calendar, such as month 13 or day 32, throw from the DateTime
        ' constructor here, outside the Try block.
        resultDate = New DateTime(year, month, day, hour, minute, second, 0)
        resultDate = resultDate.AddTicks(ticks)
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(resultDate)
        Dim OffsetToBeAdjusted As Int64 = 0
        ' One minute is 600,000,000 ticks, so a local offset of two hours gives 120.
        Dim OffsetMins As Int64 = (tickOffset.Ticks / TimeSpan.TicksPerMinute)
        tempString = dmtf.Substring(22, 3)
        ' Only the three offset digits are tested for asterisks. When they are present, the sign
        ' at index 21 is parsed together with them, so "+060" gives 60 and "-300" gives -300.
        If (Not (tempString = "***")) Then
            tempString = dmtf.Substring(21, 4)
            Try 
                OffsetToBeAdjusted = Int32.Parse(tempString)
            Catch e As Exception
                Throw New ArgumentOutOfRangeException
            End Try
            ' Moves the time from the string's offset to the local offset in effect at that
            ' moment. For example, a local offset of 120 and a string offset of 60 add 60 minutes,
            ' giving local time.
            OffsetToBeAdjusted = (OffsetMins - OffsetToBeAdjusted)
            resultDate = resultDate.AddMinutes(CType(OffsetToBeAdjusted,Double))
        End If
        Return resultDate
    End Function
    
    ''' <summary>Converts a DateTime to a WMI date string (yyyymmddhhmmss.mmmmmmsutc)</summary>
    ''' <param name="date">A .NET DateTime object</param>
    ''' <returns>A WMI-formatted date (yyyymmddhhmmss.mmmmmmsutc)</returns>
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim utcString As String = String.Empty
        Dim tempString As String = String.Empty
        ' Uses the local zone's offset at the given date, so daylight saving is applied only when
        ' it is in effect on that date.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Int64 = (tickOffset.Ticks / TimeSpan.TicksPerMinute)
        ' The DMTF offset field holds only three digits. An offset beyond 999 minutes cannot be
        ' written, so the time is converted to UTC and tagged +000 instead.
        If (Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                utcString = String.Concat("+",  _
                        (tickOffset.Ticks / TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c))
            Else
                ' OffsetMins.ToString begins with "-", which is stripped before padding and then
                ' added back. For example, -60 becomes "-060" and -300 stays "-300".
                tempString = OffsetMins.ToString
                utcString = String.Concat("-",  _
                        tempString.Substring(1, (tempString.Length - 1)).PadLeft(3, "0"c))
            End If
        End If
        ' The year is padded to four digits and the other fields to two, which keeps the result at
        ' the 25 characters ToDateTime requires.
        Dim dmtfDateTime As String = ([date].Year.ToString.PadLeft(4, "0"c) &  _
                ([date].Month.ToString.PadLeft(2, "0"c) &  _
                ([date].Day.ToString.PadLeft(2, "0"c) &  _
                ([date].Hour.ToString.PadLeft(2, "0"c) &  _
                ([date].Minute.ToString.PadLeft(2, "0"c) &  _
                ([date].Second.ToString.PadLeft(2, "0"c) & "."))))))
        ' The ticks past the whole second, times 1000 and divided by 10000, equal ticks divided by
        ' 10, which is microseconds. For example, 1,234,560 ticks give 123456.
        Dim microsec As Int64 = (((([date].Ticks - (New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)).Ticks)*1000)\TimeSpan.TicksPerMillisecond) Mod 1000000)
        tempString = microsec.ToString
        ' Caps the field at six characters so the total length stays at 25.
        If (tempString.Length > 6) Then
            tempString = tempString.Substring(0, 6)
        End If
        dmtfDateTime = (dmtfDateTime & (tempString.PadLeft(6, "0"c) & utcString))
        Return dmtfDateTime
    End Function
    
    '''<summary>
    ''' <para>Deterimines if InstallDate has non-default value. To be used for Property Serialization</para>
    '''</summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (Me.IsInstallDateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    '''<summary>
    ''' <para>Deterimines if IRQNumber has non-default value. To be used for Property Serialization</para>
    '''</summary>
    Private Function ShouldSerializeIRQNumber() As Boolean
        If (Me.IsIRQNumberNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    '''<summary>
    ''' <para>Deterimines if Shareable has non-default value. To be used for Property Serialization</para>
    '''</summary>
    Private Function ShouldSerializeShareable() As Boolean
        If (Me.IsShareableNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    '''<summary>
    ''' <para>Deterimines if TriggerLevel has non-default value. To be used for Property Serialization</para>
    '''</summary>
    Private Function ShouldSerializeTriggerLevel() As Boolean
        If (Me.IsTriggerLevelNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    '''<summary>
    ''' <para>Deterimines if TriggerType has non-default value. To be used for Property Serialization</para>
    '''</summary>
    Private Function ShouldSerializeTriggerType() As Boolean
        If (Me.IsTriggerTypeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    '''<summary>
    ''' <para>Deterimines if Vector has non-default value. To be used for Property Serialization</para>
    '''</summary>
    Private Function ShouldSerializeVector() As Boolean
        If (Me.IsVectorNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Commits the object to the WMI repository. 
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        If (isEmbedded = false) Then
            ' Put writes the current property values through the bound object's scope.
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Shared Function ConstructPath( _
                ByVal keyIRQNumber As UInt32) As String
        Dim strPath As String = "root\CimV2:Win32_IRQResource"
        ' The key is numeric, so it is appended unquoted.
        strPath = (strPath + ("." + ("IRQNumber=" + keyIRQNumber.ToString)))
        Return strPath
    End Function
    
    ' Different overloads of GetInstances() help in enumerating instances of the WMI class.
    
    '''<summary>
    ''' <para>Enumerates all the instances of the WMI class.</para>
    '''</summary>
    Public Shared Function GetInstances() As IRQResourceCollection
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    '''<summary>
    ''' <para>Enumerates all the instances of the WMI class.</para>
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String) As IRQResourceCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    '''<summary>
    ''' <para>Enumerates all the instances of the WMI class.</para>
    '''</summary>
    Public Shared Function GetInstances(ByVal selectedProperties As String()) As IRQResourceCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    '''<summary>
    ''' <para>Enumerates all the instances of the WMI class.</para>
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As IRQResourceCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    '''<summary>
    ''' <para>Enumerates all the instances of the WMI class.</para>
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As IRQResourceCollection
        If (mgmtScope Is Nothing) Then
            ' Scope precedence is: the explicit argument, then StaticScope, then a new local scope
            ' on root\CimV2.
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath
        pathObj.ClassName = "Win32_IRQResource"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
        ' EnsureLocatable is set only when the caller passes no options; options the caller does
        ' pass are used exactly as given. It asks WMI to return each instance with its path
        ' information.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New IRQResourceCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    '''<summary>
    ''' <para>Enumerates all the instances of the WMI class.</para>
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As IRQResourceCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    '''<summary>
    ''' <para>Enumerates all the instances of the WMI class.</para>
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties As String()) As IRQResourceCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    '''<summary>
    ''' <para>Enumerates all the instances of the WMI class.</para>
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As IRQResourceCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' condition becomes the WHERE clause of a WQL SELECT on Win32_IRQResource, for example
        ' "Shareable = TRUE". A Nothing condition selects every instance, and a Nothing
        ' selectedProperties returns every property.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_IRQResource", condition, selectedProperties))
        ' These options are always created fresh here, unlike in the overload that accepts
        ' EnumerationOptions.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New IRQResourceCollection(ObjectSearcher.Get)
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Overloads Shared Function CreateInstance() As IRQResource
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' The new instance exists only in memory until CommitObject calls Put.
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        Return New IRQResource(tmpMgmtClass.CreateInstance)
    End Function
    
    '''<summary>
    ''' <para> Delete the instance from the WMI repository.</para>
    '''</summary>
    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        PrivateLateBoundObject.Delete
    End Sub
    
    Public Class IRQResourceCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New
            ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns the wrapper itself rather than the inner collection's root, so locking
                ' on it does not coordinate with code that locks the ManagementObjectCollection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' The raw ManagementObjects are copied into the array first, then the copied slots are
            ' overwritten with IRQResource wrappers. The array's element type must therefore
            ' accept IRQResource.
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To (index + ObjectCollection.Count - 1)
                array.SetValue(New IRQResource(CType(array.GetValue(nCtr),ManagementObject)), nCtr)
            Next
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New IRQResourceEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        Public Class IRQResourceEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is created on every read of Current, so two reads return
                    ' different IRQResource objects over the same ManagementObject.
                    Return New IRQResource(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '''<summary>
    ''' <para> WMI value type converter to Handle null values.</para>
    '''</summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        ''' <summary>
        ''' TypeDescriptor passes the property's type to this constructor. All conversion is then
        ''' delegated to that type's standard converter.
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
        
        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar As Attribute()) As PropertyDescriptorCollection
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
        
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' When the property's ShouldSerialize method reports no value, the grid shows an empty
            ' string instead of the 0, False or MinValue placeholder.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    '''<summary>
    ''' <para>Represents WMI system properties.</para>
    '''</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' Holds the same object as the owning wrapper, so each read reflects that object directly.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        ''' <summary>
        ''' Each of these properties reads a double-underscore WMI system property straight from the
        ''' object, with no handling for missing values.
        ''' </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
    Public Enum AvailabilityValues
        
        Other = 1
        
        Unknown = 2
        
        Available = 3
        
        In_Use_Not_Available = 4
        
        In_Use_and_Available_Shareable = 5
        
        ''' <summary>
        ''' Not a WMI value. The getters return it when the property is missing.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum
    
    Public Enum TriggerLevelValues
        
        Other = 1
        
        Unknown = 2
        
        Active_Low = 3
        
        Active_High = 4
        
        INVALID_ENUM_VALUE = 0
    End Enum
    
    Public Enum TriggerTypeValues
        
        Other = 1
        
        Unknown = 2
        
        Level = 3
        
        Edge = 4
        
        INVALID_ENUM_VALUE = 0
    End Enum
    
End Class
