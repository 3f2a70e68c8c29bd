' Wraps one WMI Win32_Thread instance from the root\CimV2 namespace as a component. Its typed
' read-only properties all read through one late-bound object, curObj, which points either at a
' bound ManagementObject or at an embedded ManagementBaseObject. Constructors check the object's
' class, accepting subclasses through __DERIVATION, before setting curObj. Each getter indexes
' that object by WMI property name and maps nulls to Nothing or zero, and the Is*Null and
' ShouldSerialize* pairs let WMIValueTypeConverter show null values as blank. The shared
' GetInstances and CreateInstance choose a scope from the argument, the shared StaticScope or a
' fresh root\CimV2 scope, and ThreadCollection wraps each result in a Thread only when it is read.
' ToDateTime and ToDmtfDateTime convert between 25-character DMTF datetime strings and local
' DateTime values.
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization


Public Class Thread
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Wraps the same late-bound object as curObj, so SystemProperties can expose the WMI
    ''' double-underscore properties such as __CLASS and __PATH; every constructor sets it.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' The bound WMI instance. It stays Nothing when the embedded-object constructor is used;
    ''' Scope, Path, CommitObject and Delete act on it.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ''' <summary>
    ''' Backing field for AutoCommit; each constructor sets it to true.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor, for instances that arrive embedded in
    ''' another WMI object rather than addressed by path.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' The object every property getter reads from. It points at PrivateLateBoundObject for bound
    ''' instances and at embeddedObj for embedded ones, so one getter body serves both cases.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' True only after the embedded constructor succeeds. Scope, Path and CommitObject test it and
    ''' do nothing or return Nothing for embedded instances, because those have no ManagementObject
    ''' to act on.
    ''' </summary>
    Private isEmbedded As Boolean
    
    ''' <summary>
    ''' Namespace used when a scope has to be created here and when GetInstances builds its class
    ''' path.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Class name used as the fallback for ManagementClassName and in enumeration paths; instances
    ''' of derived classes still pass the class check through __DERIVATION.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_Thread"
    
    ''' <summary>
    ''' Shared by all Thread instances in the process. GetInstances and CreateInstance use it when
    ''' the caller passes no scope; the constructors never consult it.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    
    ''' <summary>
    ''' Builds an unbound wrapper: with a Nothing path the class check is skipped, and the
    ''' ManagementObject is created with no scope, path or options. The CType casts select the
    ''' three-argument constructor, since a bare Nothing would match several overloads.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.ManagementPath), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Addresses one thread by its two key values. ConstructPath escapes them and builds the full
    ''' root\CimV2 object path, and the default scope applies.
    ''' </summary>
    Public Sub New(ByVal keyHandle As String, ByVal keyProcessHandle As String)
        Me.New(CType(Nothing,System.Management.ManagementScope), New System.Management.ManagementPath(Thread.ConstructPath(keyHandle, keyProcessHandle)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Same as the key-based constructor, but binds to the given scope, for example another
    ''' computer's namespace.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyHandle As String, ByVal keyProcessHandle As String)
        Me.New(mgmtScope, New System.Management.ManagementPath(Thread.ConstructPath(keyHandle, keyProcessHandle)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing,System.Management.ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing,System.Management.ManagementScope), path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Every path-based overload funnels into this constructor. While the check runs, curObj is
    ''' still Nothing, so ManagementClassName yields the fixed Win32_Thread name. The path's class
    ''' must be Win32_Thread or a subclass, compared without regard to case; a mismatch throws
    ''' ArgumentException before any object is stored.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        ' A Nothing path is allowed and produces an unbound object that can be given a Path later.
        If (Not (path) Is Nothing) Then
            If (MyClass.CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        ' From here on, ManagementClassName reads __CLASS from this object instead of returning
        ' the fixed name.
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Wraps an existing ManagementObject, such as one from an enumeration or from
    ''' ManagementClass.CreateInstance. The object must report Win32_Thread or list it in
    ''' __DERIVATION; otherwise ArgumentException is thrown and nothing is kept.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        If (MyClass.CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Wraps an object with no path of its own, such as an embedded property value. Visual Basic
    ''' picks the ManagementObject overload when the argument's static type is ManagementObject, so
    ''' this one runs only for base-typed arguments. The instance is marked embedded, so scope, path
    ''' and commit calls are ignored.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        If (MyClass.CheckIfProperClass(theObject) = true) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Always the fixed namespace string, even when the underlying object came from another scope.
    ''' The Hidden setting keeps the designer from writing these read-only values into generated
    ''' code.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property
    
    ''' <summary>
    ''' Reports the object's actual class, so a subclass instance gives its own name. It falls back
    ''' to Win32_Thread when there is no object yet (as during construction), when the object has no
    ''' class path, or when __CLASS is Nothing or empty. CheckIfProperClass compares against this
    ''' value.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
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
    
    ''' <summary>
    ''' Exposes the wrapper built in the constructor; the ExpandableObjectConverter on its type lets
    ''' a property grid open it into the individual system properties.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    ''' <summary>
    ''' Returns curObj, so callers get the embedded object when there is one and the bound object
    ''' otherwise.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return Me.curObj
        End Get
    End Property
    
    ''' <summary>
    ''' For bound instances this reads and writes the scope of the ManagementObject itself. For
    ''' embedded instances the getter returns Nothing and the setter silently drops the value.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    ''' <summary>
    ''' For a bound instance, a new path is first checked with the default scope and options. A path
    ''' to another class throws ArgumentException and the old path stays. Embedded instances return
    ''' Nothing and ignore the setter.
    ''' </summary>
    <Browsable(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                If (MyClass.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Process-wide default scope for the shared GetInstances overloads and CreateInstance. Setting
    ''' it affects every later call, on any thread, that passes no scope.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return Thread.statMgmtScope
        End Get
        Set
            Thread.statMgmtScope = value
        End Set
    End Property
    
    ''' <summary>
    ''' String properties like this cast the WMI value directly, so a missing or null value comes
    ''' back as Nothing rather than an empty string.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Caption property is a short textual description (one-line string) of the"& _ 
        " object.")>  _
    Public ReadOnly Property Caption() As String
        Get
            Return CType(Me.curObj("Caption"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("CreationClassName indicates the name of the class or the subclass used in th"& _ 
        "e creation of an instance. When used with the other key properties of this class"& _ 
        ", this property allow all instances of this class and its subclasses to be unique"& _ 
        "ly identified.")>  _
    Public ReadOnly Property CreationClassName() As String
        Get
            Return CType(Me.curObj("CreationClassName"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The scoping computer system's creation class name.")>  _
    Public ReadOnly Property CSCreationClassName() As String
        Get
            Return CType(Me.curObj("CSCreationClassName"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The scoping computer system's name.")>  _
    Public ReadOnly Property CSName() As String
        Get
            Return CType(Me.curObj("CSName"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Description property provides a textual description of the object. ")>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(Me.curObj("Description"),String)
        End Get
    End Property
    
    ''' <summary>
    ''' The numeric getters turn a WMI null into zero, so this flag is the only way to tell "no
    ''' value" from a real zero. ShouldSerializeElapsedTime builds on it.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsElapsedTimeNull() As Boolean
        Get
            If (Me.curObj("ElapsedTime") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' DirectCast needs the boxed value to be exactly a ULong, which matches how System.Management
    ''' returns the WMI uint64 type. A null value gives 0.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The ElapsedTime property indicates the total execution time given to this th"& _ 
        "read since its creation."),  _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property ElapsedTime() As ULong
        Get
            If (Me.curObj("ElapsedTime") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return DirectCast(Me.curObj("ElapsedTime"),ULong)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsExecutionStateNull() As Boolean
        Get
            If (Me.curObj("ExecutionState") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The stored number is converted with Convert.ToInt32 and cast to the enum with no lookup, so
    ''' a value outside 0 to 6 comes back as an unnamed enum value. A null value also gives 0, which
    ''' is Unknown; IsExecutionStateNull tells the two apart.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("Indicates the current operating condition of the thread. Values include rea"& _ 
        "dy (2), running (3), and blocked (4), among others."),  _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property ExecutionState() As ExecutionStateValues
        Get
            If (Me.curObj("ExecutionState") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),ExecutionStateValues)
            Else
                Return CType(System.Convert.ToInt32(Me.curObj("ExecutionState")),ExecutionStateValues)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Handle is one of the two key properties that ConstructPath writes into the object path; it
    ''' is returned as the string WMI holds.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Handle property represents a handle to a thread. The handle has full acc"& _ 
        "ess rights by default. With the correct security access, the handle can be used "& _ 
        "in any function that accepts a thread handle. Depending on the inheritance flag s"& _ 
        "pecified when it is created, this handle can be inherited by child processes.")>  _
    Public ReadOnly Property Handle() As String
        Get
            Return CType(Me.curObj("Handle"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (Me.curObj("InstallDate") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' A non-null value is a DMTF datetime string that ToDateTime converts to local time; a
    ''' malformed one throws ArgumentOutOfRangeException. A null value returns the default Date,
    ''' which equals DateTime.MinValue.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The InstallDate property is datetime value indicating when the object was in"& _ 
        "stalled. A lack of a value does not indicate that the object is not installed."),  _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property InstallDate() As Date
        Get
            If (Not (Me.curObj("InstallDate")) Is Nothing) Then
                Return ToDateTime(CType(Me.curObj("InstallDate"),String))
            Else
                Return CType(Nothing,Date)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsKernelModeTimeNull() As Boolean
        Get
            If (Me.curObj("KernelModeTime") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' This is a raw counter in 100-nanosecond units. Dividing by 10,000,000 gives seconds, so
    ''' 25,000,000 means 2.5 s of kernel time. A null value gives 0.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The KernelModeTime property indicates the raw counter data from the performa"& _ 
        "nce counter type "&Global.Microsoft.VisualBasic.ChrW(10)&"PERF_SIZE_LARGE | PERF_TYPE_COUNTER | PERF_COUNTER_RATE | PERF_TIMER"& _ 
        "_100NS | PERF_DELTA_COUNTER | PERF_DISPLAY_PERCENT"&Global.Microsoft.VisualBasic.ChrW(10)&"The counter data is in 100 nanosecond"& _ 
        " units."),  _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property KernelModeTime() As ULong
        Get
            If (Me.curObj("KernelModeTime") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return DirectCast(Me.curObj("KernelModeTime"),ULong)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Name property defines the label by which the object is known. When subcl"& _ 
        "assed, the Name property can be overridden to be a Key property.")>  _
    Public ReadOnly Property Name() As String
        Get
            Return CType(Me.curObj("Name"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The scoping operating system's creation class name.")>  _
    Public ReadOnly Property OSCreationClassName() As String
        Get
            Return CType(Me.curObj("OSCreationClassName"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The scoping operating system's name.")>  _
    Public ReadOnly Property OSName() As String
        Get
            Return CType(Me.curObj("OSName"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsPriorityNull() As Boolean
        Get
            If (Me.curObj("Priority") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Read as a boxed UInteger, matching the WMI uint32 type. A null value yields 0, which is also
    ''' a valid priority, so IsPriorityNull is needed to tell them apart.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Priority property indicates the dynamic priority of the thread. Each thr"& _ 
        "ead has a dynamic priority that the scheduler uses to determine which thread to "& _ 
        "execute. Initially, a thread's dynamic priority is the same as its base priority."& _ 
        " The system can raise and lower the dynamic priority, to ensure that it is respon"& _ 
        "sive (guaranteeing that no threads are starved for processor time). The system do"& _ 
        "es not boost the priority of threads with a base priority level between 16 and 31"& _ 
        ". Only threads with a base priority between 0 and 15 receive dynamic priority boo"& _ 
        "sts. Higher numbers indicate higher priorities."),  _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property Priority() As UInteger
        Get
            If (Me.curObj("Priority") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return DirectCast(Me.curObj("Priority"),UInteger)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsPriorityBaseNull() As Boolean
        Get
            If (Me.curObj("PriorityBase") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The PriorityBase property indicates the current base priority of a thread. T"& _ 
        "he operating system may raise the thread's dynamic priority above the base priori"& _ 
        "ty if the thread is handling user input, or lower it toward the base priority if "& _ 
        "the thread becomes compute-bound. The PriorityBase propertycan have a value betwe"& _ 
        "en 0 and 31"),  _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property PriorityBase() As UInteger
        Get
            If (Me.curObj("PriorityBase") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return DirectCast(Me.curObj("PriorityBase"),UInteger)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The scoping process' CreationClassName.")>  _
    Public ReadOnly Property ProcessCreationClassName() As String
        Get
            Return CType(Me.curObj("ProcessCreationClassName"),String)
        End Get
    End Property
    
    ''' <summary>
    ''' ProcessHandle is the second key property in ConstructPath; together with Handle it
    ''' identifies one thread.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The ProcessHandle property indicates the process that created the thread. Th"& _ 
        "e contents of this property can be used by Win32 API elements.")>  _
    Public ReadOnly Property ProcessHandle() As String
        Get
            Return CType(Me.curObj("ProcessHandle"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsStartAddressNull() As Boolean
        Get
            If (Me.curObj("StartAddress") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Read as a boxed UInteger, like Priority; a null value gives 0, and IsStartAddressNull
    ''' separates that from a real zero.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The StartAddress property indicates the starting address of the thread. Beca"& _ 
        "use any application with appropriate access to the thread can change the thread'"& _ 
        "s context, this value may only be an approximation of the thread's starting addre"& _ 
        "ss."),  _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property StartAddress() As UInteger
        Get
            If (Me.curObj("StartAddress") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return DirectCast(Me.curObj("StartAddress"),UInteger)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Status property is a string indicating the current status of the object."& _ 
        " Various operational and non-operational statuses can be defined. Operational sta"& _ 
        "tuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element "& _ 
        "may be functioning properly but predicting a failure in the near future. An examp"& _ 
        "le is a SMART-enabled hard drive. Non-operational statuses can also be specified."& _ 
        " These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", co"& _ 
        "uld apply during mirror-resilvering of a disk, reload of a user permissions list,"& _ 
        " or other administrative work. Not all such work is on-line, yet the managed elem"& _ 
        "ent is neither ""OK"" nor in one of the other states.")>  _
    Public ReadOnly Property Status() As String
        Get
            Return CType(Me.curObj("Status"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsThreadStateNull() As Boolean
        Get
            If (Me.curObj("ThreadState") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Converted and cast like ExecutionState. A null value gives 0, which is Initialized, so a
    ''' missing state and an initialized thread look the same unless IsThreadStateNull is checked.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The ThreadState property indicates the current execution state for the threa"& _ 
        "d. A thread can have one of eight values: Initialized (recognized by the microker"& _ 
        "nel), Ready (prepared to run on next available processor), Running (executing), S"& _ 
        "tandby (about to run, only one thread may be in this state at a time), Terminated"& _ 
        " (finished executing), Waiting (not ready for the processor, when ready, it will "& _ 
        "be rescheduled), Transition (thread is waiting for resources other than the proce"& _ 
        "ssor), and Unknown (the thread state is unknown)."),  _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property ThreadState() As ThreadStateValues
        Get
            If (Me.curObj("ThreadState") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),ThreadStateValues)
            Else
                Return CType(System.Convert.ToInt32(Me.curObj("ThreadState")),ThreadStateValues)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsThreadWaitReasonNull() As Boolean
        Get
            If (Me.curObj("ThreadWaitReason") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Same conversion as ThreadState; the stored number maps onto ThreadWaitReasonValues by value,
    ''' from 0 to 20.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The ThreadWaitReason property indicates why the thread is waiting. The value"& _ 
        " is only valid if the ThreadState member is set to Waiting. Values of 0 or 7 deno"& _ 
        "te that the thread is waiting for the Executive, 1 or 8 for a Free Page, 2 or 9 f"& _ 
        "or a Page In, 3 or 10 for a Pool Allocation, 4 or 11 for an Execution Delay, 5 or"& _ 
        " 12 for a Suspended condition, 6 or 13 for a User Request, 14 for an Event Pair H"& _ 
        "igh, 15 for an Event Pair Low, 16 for an Local Procedure Call (LPC) Receive, 17 f"& _ 
        "or an LPC Reply, 18 for Virtual Memory, 19 for a Page Out. 20 and higher are not "& _ 
        "assigned. Event Pairs allow communication with protected subsystems (see Context "& _ 
        "Switches)."),  _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property ThreadWaitReason() As ThreadWaitReasonValues
        Get
            If (Me.curObj("ThreadWaitReason") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),ThreadWaitReasonValues)
            Else
                Return CType(System.Convert.ToInt32(Me.curObj("ThreadWaitReason")),ThreadWaitReasonValues)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsUserModeTimeNull() As Boolean
        Get
            If (Me.curObj("UserModeTime") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Same units as KernelModeTime, so adding the two gives total processor time: for example,
    ''' 3,000,000 plus 2,000,000 is 5,000,000 units, or 0.5 s.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The UserModeTime property indicates the raw counter data from the performanc"& _ 
        "e counter type "&Global.Microsoft.VisualBasic.ChrW(10)&"PERF_SIZE_LARGE | PERF_TYPE_COUNTER | PERF_COUNTER_RATE | PERF_TIMER_"& _ 
        "100NS | PERF_DELTA_COUNTER | PERF_DISPLAY_PERCENT"&Global.Microsoft.VisualBasic.ChrW(10)&"The counter data is in 100 nanosecond u"& _ 
        "nits."),  _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property UserModeTime() As ULong
        Get
            If (Me.curObj("UserModeTime") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return DirectCast(Me.curObj("UserModeTime"),ULong)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The quick test compares path.ClassName with ManagementClassName, ignoring case under the
    ''' invariant culture. Otherwise it builds a ManagementObject for the path and defers to the
    ''' object overload, which also accepts subclasses listed in __DERIVATION; reading those values
    ''' needs the object's data from WMI.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return MyClass.CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' Accepts the object if __CLASS matches ManagementClassName, or if any entry of the
    ''' __DERIVATION array matches. A subclass whose __DERIVATION contains Win32_Thread passes;
    ''' without a __DERIVATION array, only the direct class name can match.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parentArray As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentArray) Is Nothing) Then
                Dim i As Integer = 0
                For i = 0 To (parentArray.Length - 1)
                    If (String.Compare(CType(parentArray.GetValue(i),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next i
            End If
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' The component model's property descriptors look this up by name. Returning false for a null
    ''' ElapsedTime makes WMIValueTypeConverter.ConvertTo show an empty string instead of 0. The
    ''' other ShouldSerialize functions do the same for their properties.
    ''' </summary>
    Private Function ShouldSerializeElapsedTime() As Boolean
        If (Me.IsElapsedTimeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeExecutionState() As Boolean
        If (Me.IsExecutionStateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Parses a 25-character DMTF datetime. The year is in characters 0-3, month 4-5, day 6-7, hour
    ''' 8-9, minute 10-11 and second 12-13; 14 is a separator, 15-20 hold microseconds, 21 the sign
    ''' and 22-24 the UTC offset in minutes. Nothing, empty or wrong-length input throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' Each date part starts as the matching part of DateTime.MinValue (year 1, month 1, day 1,
        ' midnight), which is what an asterisk field leaves in place; "****" for the year leaves
        ' year 1.
        Dim initializer As DateTime = DateTime.MinValue
        Dim Year As Integer = initializer.Year
        initializer = DateTime.MinValue
        Dim Month As Integer = initializer.Month
        initializer = DateTime.MinValue
        Dim Day As Integer = initializer.Day
        initializer = DateTime.MinValue
        Dim Hour As Integer = initializer.Hour
        initializer = DateTime.MinValue
        Dim Minute As Integer = initializer.Minute
        initializer = DateTime.MinValue
        Dim Second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim strDmtf As String = dmtfDate
        Dim datetime2 As DateTime = DateTime.MinValue
        Dim tempString As String = String.Empty
        If (strDmtf Is Nothing) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (strDmtf.Length = 0) Then
            Throw New ArgumentOutOfRangeException
        End If
        ' The exact-length check also keeps every Substring call below inside the string.
        If (strDmtf.Length <> 25) Then
            Throw New ArgumentOutOfRangeException
        End If
        ' Any parse error inside the Try, including non-digit text, is rethrown as
        ' ArgumentOutOfRangeException, so callers see one exception type.
        Try
            tempString = strDmtf.Substring(0, 4)
            If (tempString <> "****") Then
                Year = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(4, 2)
            If (tempString <> "**") Then
                Month = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(6, 2)
            If (tempString <> "**") Then
                Day = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(8, 2)
            If (tempString <> "**") Then
                Hour = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(10, 2)
            If (tempString <> "**") Then
                Minute = Integer.Parse(tempString)
            End If
            tempString = strDmtf.Substring(12, 2)
            If (tempString <> "**") Then
                Second = Integer.Parse(tempString)
            End If
            ' Characters 15-20 are the six microsecond digits; index 14 is skipped as the
            ' separator.
            tempString = strDmtf.Substring(15, 6)
            If (tempString <> "******") Then
                ' One microsecond is ten 100-ns ticks, so "250000" becomes 2,500,000 ticks
                ' (0.25 s), which is added by AddTicks below.
                ticks = (Long.Parse(tempString) * 10)
            End If
            ' Integer.Parse accepts a leading minus sign, so a field such as "-1" parses; this
            ' check rejects the resulting negative parts.
            If (((((((((Year < 0)  _
                        OrElse (Month < 0))  _
                        OrElse (Day < 0))  _
                        OrElse (Hour < 0))  _
                        OrElse (Minute < 0))  _
                        OrElse (Minute < 0))  _
                        OrElse (Second < 0))  _
                        OrElse (ticks < 0)) = true) Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch e As Exception
            Throw New ArgumentOutOfRangeException
        End Try
        ' The DateTime is built outside the Try, so an impossible combination such as month 13
        ' surfaces as the DateTime constructor's own ArgumentOutOfRangeException. Milliseconds
        ' stay 0 because the fraction is added as ticks next.
        initializer = New DateTime(Year, Month, Day, Hour, Minute, Second, 0)
        datetime2 = initializer
        datetime2 = datetime2.AddTicks(ticks)
        ' The local offset is taken at the parsed moment, so any daylight-saving time in effect at
        ' that moment is included.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(datetime2)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' Converts the offset from ticks to minutes; for UTC+5:30 this is 330.
        Dim OffsetMins As Long = CType(((tickOffset.Ticks / TimeSpan.TicksPerMinute)),Long)
        ' The time is shifted only when the three offset digits are not asterisks; with "***" the
        ' parsed time is returned unchanged.
        tempString = strDmtf.Substring(22, 3)
        If (tempString <> "***") Then
            ' Taking four characters from index 21 includes the sign, so "+060" parses as 60 and
            ' "-300" as -300.
            tempString = strDmtf.Substring(21, 4)
            Try
                UTCOffset = Integer.Parse(tempString)
            Catch e As Exception
                Throw New ArgumentOutOfRangeException
            End Try
            ' OffsetMins is the local UTC offset in minutes and UTCOffset
            ' is the offset written in the string, so their difference moves the time from the
            ' string's zone into local time. Example: "...120000.000000+060" read on a machine
            ' at UTC-5 gives -300 - 60 = -360 minutes, so 12:00 at UTC+1 becomes 06:00 local.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            datetime2 = datetime2.AddMinutes(CType(OffsetToBeAdjusted,Double))
        End If
        Return datetime2
    End Function
    
    ''' <summary>
    ''' Formats a DateTime as a 25-character DMTF string using the local zone's offset at that
    ''' moment. The layout is a four-digit year, two digits each for month through second, a dot,
    ''' six microsecond digits and a signed three-digit offset in minutes.
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim dmtfDateTime As String
        Dim tempString As String
        Dim utcString As String = String.Empty
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CType(((tickOffset.Ticks / TimeSpan.TicksPerMinute)),Long)
        ' An offset beyond 999 minutes cannot fit in three digits, so the time is converted to UTC
        ' and written with +000.
        If (Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            ' A non-negative offset is written as minutes padded to three digits: 60 gives "+060"
            ' and 330 gives "+330".
            If (tickOffset.Ticks >= 0) Then
                utcString = ("+" + ((tickOffset.Ticks / TimeSpan.TicksPerMinute)).ToString.PadLeft(3, Microsoft.VisualBasic.ChrW(48)))
            Else
                ' For a negative offset, the digits after the minus sign are taken from the string
                ' and padded: -300 gives "-300" and -60 gives "-060".
                Dim strTemp As String = OffsetMins.ToString
                utcString = ("-" + strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, Microsoft.VisualBasic.ChrW(48)))
            End If
        End If
        ' Each field is padded with '0' (ChrW(48)), so a month of 3 becomes "03".
        dmtfDateTime = [date].Year.ToString.PadLeft(4, Microsoft.VisualBasic.ChrW(48))
        dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime + ".")
        ' The same moment truncated to whole seconds; subtracting its ticks leaves only the
        ' sub-second part.
        Dim dtTemp As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Sub-second ticks times 1000, divided by 10,000 ticks per millisecond, gives
        ' microseconds. For example, 2,500,000 ticks becomes 250000, so the field reads "250000";
        ' integer division drops the last tick digit.
        Dim microsec As Long = ((([date].Ticks - dtTemp.Ticks) * 1000) _
                        \ TimeSpan.TicksPerMillisecond)
        tempString = microsec.ToString
        ' Sub-second ticks stay below 10,000,000, so the value is at most 999999 and the field
        ' keeps six characters.
        If (tempString.Length > 6) Then
            tempString = tempString.Substring(0, 6)
        End If
        dmtfDateTime = (dmtfDateTime + tempString.PadLeft(6, Microsoft.VisualBasic.ChrW(48)))
        ' With the offset appended the result is 25 characters, the same layout ToDateTime
        ' requires.
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function
    
    Private Function ShouldSerializeInstallDate() As Boolean
        If (Me.IsInstallDateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeKernelModeTime() As Boolean
        If (Me.IsKernelModeTimeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializePriority() As Boolean
        If (Me.IsPriorityNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializePriorityBase() As Boolean
        If (Me.IsPriorityBaseNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeStartAddress() As Boolean
        If (Me.IsStartAddressNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeThreadState() As Boolean
        If (Me.IsThreadStateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeThreadWaitReason() As Boolean
        If (Me.IsThreadWaitReasonNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeUserModeTime() As Boolean
        If (Me.IsUserModeTimeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Writes changed values back to WMI through Put, but only for bound instances; for embedded
    ''' instances the call does nothing.
    ''' </summary>
    <Browsable(true)>  _
    Public Sub CommitObject()
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Win32_Thread instances are addressed by both Handle and ProcessHandle, each quoted as a
    ''' string with backslashes and quotes escaped. For example, "1234" and "4" give
    ''' root\CimV2:Win32_Thread.Handle="1234",ProcessHandle="4".
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyHandle As String, ByVal keyProcessHandle As String) As String
        Dim strPath As String = "root\CimV2:Win32_Thread"
        ' Backslashes are doubled before quotes are escaped. Done the other way round, the
        ' backslash added in front of each quote would be doubled as well. For example, a\b
        ' becomes a\\b.
        strPath = (strPath + ".Handle=" + """" + keyHandle.Replace("\", "\\").Replace("""", "\""") + """")
        strPath = (strPath + ",ProcessHandle=" + """" + keyProcessHandle.Replace("\", "\\").Replace("""", "\""") + """")
        Return strPath
    End Function
    
    ''' <summary>
    ''' The casts are needed so Nothing resolves to the (scope, EnumerationOptions) overload and not
    ''' to the (scope, String) or (scope, String()) ones.
    ''' </summary>
    Public Shared Function GetInstances() As ThreadCollection
        Return Thread.GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.EnumerationOptions))
    End Function
    
    ''' <summary>
    ''' Passes a Nothing scope and a Nothing property list to the three-argument overload, which
    ''' builds a WQL query with condition as its WHERE text.
    ''' </summary>
    Public Shared Function GetInstances(ByVal condition As String) As ThreadCollection
        Return Thread.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As ThreadCollection
        Return Thread.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ThreadCollection
        Return Thread.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Enumerates every instance of the class through ManagementClass.GetInstances, with no query.
    ''' The scope is the argument if given, otherwise StaticScope, otherwise a new scope on
    ''' root\CimV2.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As ThreadCollection
        If (mgmtScope Is Nothing) Then
            If (Thread.statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = Thread.statMgmtScope
            End If
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath
        mgmtPath.ClassName = CreatedClassName
        mgmtPath.NamespacePath = CreatedWmiNamespace
        ' The class path carries both the class and the namespace, so the namespace is set even
        ' when the scope came from the caller.
        Dim ClsInstance As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' Default options ask for locatable objects, so each returned instance carries its path
        ' and can later be committed or deleted. Options passed by the caller are used as given.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New ThreadCollection(ClsInstance.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As ThreadCollection
        Return Thread.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As ThreadCollection
        Return Thread.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Builds a SelectQuery on Win32_Thread, with condition as the WHERE clause and
    ''' selectedProperties as the column list; Nothing for either means all instances or all
    ''' properties. The options are always created fresh here, with EnsureLocatable set.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ThreadCollection
        If (mgmtScope Is Nothing) Then
            If (Thread.statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = Thread.statMgmtScope
            End If
        End If
        ' The query runs when Get is called; its result collection is wrapped without converting
        ' any items yet.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_Thread", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New ThreadCollection(ObjectSearcher.Get)
    End Function
    
    ''' <summary>
    ''' Creates a new instance from the class definition in StaticScope or in root\CimV2. The
    ''' library's CreateInstance returns a ManagementObject, so the ManagementObject constructor
    ''' wraps it. The instance exists only in memory until CommitObject puts it.
    ''' </summary>
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As Thread
        Dim tempMgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            tempMgmtScope = New ManagementScope
            tempMgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            tempMgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(tempMgmtScope, mgmtPath, Nothing)
        Return New Thread(tmpMgmtClass.CreateInstance)
    End Function
    
    ''' <summary>
    ''' Removes the instance from WMI through the bound ManagementObject.
    ''' </summary>
    <Browsable(true)>  _
    Public Sub Delete()
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' The numbers match the integer stored in ExecutionState; 0 is also what a null value reads
    ''' as.
    ''' </summary>
    Public Enum ExecutionStateValues
        
        Unknown = 0
        
        Other = 1
        
        [Ready] = 2
        
        Running = 3
        
        Blocked = 4
        
        Suspended_Blocked = 5
        
        Suspended_Ready = 6
    End Enum
    
    ''' <summary>
    ''' Integer values of ThreadState, 0 to 7. Because a null reads as 0, Initialized can also mean
    ''' no value.
    ''' </summary>
    Public Enum ThreadStateValues
        
        Initialized = 0
        
        [Ready] = 1
        
        Running = 2
        
        [Standby] = 3
        
        Terminated = 4
        
        Waiting = 5
        
        Transition = 6
        
        Unknown = 7
    End Enum
    
    ''' <summary>
    ''' Integer values of ThreadWaitReason, 0 to 20, which the getter assigns by cast with no
    ''' lookup.
    ''' </summary>
    Public Enum ThreadWaitReasonValues
        
        Executive = 0
        
        FreePage = 1
        
        PageIn = 2
        
        PoolAllocation = 3
        
        ExecutionDelay = 4
        
        FreePage0 = 5
        
        PageIn0 = 6
        
        Executive0 = 7
        
        FreePage1 = 8
        
        PageIn1 = 9
        
        PoolAllocation0 = 10
        
        ExecutionDelay0 = 11
        
        FreePage2 = 12
        
        PageIn2 = 13
        
        EventPairHigh = 14
        
        EventPairLow = 15
        
        LPCReceive = 16
        
        LPCReply = 17
        
        VirtualMemory = 18
        
        PageOut = 19
        
        Unknown = 20
    End Enum
    
    ''' <summary>
    ''' Wraps a ManagementObjectCollection and turns items into Thread objects only when they are
    ''' enumerated or copied, so no wrapper is built for objects that are never read.
    ''' </summary>
    Public Class ThreadCollection
        Implements ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
        <Browsable(false)>  _
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        <Browsable(false)>  _
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        ''' <summary>
        ''' Returns the wrapper itself as the lock object rather than the inner collection's lock
        ''' object.
        ''' </summary>
        <Browsable(false)>  _
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property
        
        ''' <summary>
        ''' Copies the raw objects first, then overwrites each slot from index to index + Count - 1
        ''' with a Thread built from it. With index 2 and three items, slots 2, 3 and 4 are
        ''' replaced. The array must hold both ManagementObject and Thread values along the way, so
        ''' an Object array fits.
        ''' </summary>
        Public Overloads Sub CopyTo(ByVal [array] As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            Me.ObjectCollection.CopyTo([array], index)
            Dim nCtr As Integer
            For nCtr = index To (index + Me.ObjectCollection.Count - 1)
                [array].SetValue(New Thread(CType([array].GetValue(nCtr),ManagementObject)), nCtr)
            Next nCtr
        End Sub
        
        ''' <summary>
        ''' Each call wraps a new enumerator from the inner collection.
        ''' </summary>
        Public Overloads Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New ThreadEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        ''' <summary>
        ''' Adapts the library enumerator so that For Each yields Thread objects.
        ''' </summary>
        Public Class ThreadEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            ''' <summary>
            ''' A new Thread is built on every read, so reading Current twice gives two wrappers
            ''' over the same ManagementObject.
            ''' </summary>
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    Return New Thread(CType(Me.ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            ''' <summary>
            ''' Delegates to the inner enumerator's Reset.
            ''' </summary>
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ''' <summary>
    ''' Type converter attached to the numeric and enum properties. It forwards every operation to
    ''' the standard converter for the property's type, except ConvertTo.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        ''' <summary>
        ''' The component model passes the property's type to this constructor, so the base
        ''' converter is, for example, the UInt64 converter for ElapsedTime.
        ''' </summary>
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        ''' <summary>
        ''' When the property's ShouldSerializeValue is false, the value is shown as an empty
        ''' string. For these properties that answer comes from the private ShouldSerialize
        ''' functions, which return false when the WMI value is null, so a null ElapsedTime shows
        ''' blank instead of 0. Without a context the base converter is used.
        ''' </summary>
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' Read-only view over the WMI system properties (names beginning with two underscores) of the
    ''' object passed in. It keeps a reference to that object, so its values reflect that object.
    ''' </summary>
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        ''' <summary>
        ''' A null system property converts to 0 here and in the other Integer getters, and to
        ''' Nothing in the String getters.
        ''' </summary>
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        ''' <summary>
        ''' Holds the ancestor class names of the object's class; CheckIfProperClass reads the same
        ''' property to accept subclasses.
        ''' </summary>
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        ''' <summary>
        ''' The full object path string, as WMI reports it for this object.
        ''' </summary>
        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
