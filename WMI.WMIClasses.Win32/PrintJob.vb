' Wraps one WMI Win32_PrintJob instance from the root\CimV2 namespace as a designer-visible
' component, and each property reads its value late-bound from whichever ManagementBaseObject
' curObj points at. The constructors either bind a live ManagementObject by scope, path or key, or
' wrap an existing object, and the constructors that take a path or an object check its class
' first through CheckIfProperClass. The shared GetInstances overloads enumerate or query instances
' and pass the result to PrintJobCollection, whose enumerator wraps each ManagementObject in a new
' PrintJob each time Current is read. Date properties parse DMTF datetime strings through
' ToDateTime, and null WMI values show as empty text through WMIValueTypeConverter, which asks the
' property descriptor whether the value should be serialized. The shared StaticScope, when set, is
' the default scope for GetInstances and CreateInstance.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
''' <summary>
''' Inherits Component so instances can be placed on a designer surface; the job data is not copied
''' into fields but read from the wrapped WMI object on every property access.
''' </summary>
Public Class PrintJob
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Built once by each constructor over the same object curObj points at, so the system
    ''' properties always describe the object the typed getters read.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' The live, writable object; it stays Nothing for an instance built over an embedded object,
    ''' which is why Scope, Path, CommitObject, Pause and Resume test isEmbedded before using it.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ''' <summary>
    ''' Set to true by every constructor and exposed only through the AutoCommit property.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    ''' <summary>
    ''' Filled only by the ManagementBaseObject constructor; when set, isEmbedded is true and curObj
    ''' points here.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' The single source every typed getter reads; it points at PrivateLateBoundObject for bound
    ''' instances and at embeddedObj for embedded ones.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ' Flag to indicate if this object represents an embedded
    '                   object.  Embedded objects cannot be written to WMI.  Embedded objects
    '                   do not have paths.
    Private isEmbedded As Boolean = False
    
    ' Static variable holding the namespace the WMI
    '                   class was generated from
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ' Static variable holding the class name the WMI
    '                   class was generated from
    Private Shared CreatedClassName As String = "Win32_PrintJob"
    
    ' Static variable used to hold the scope 
    '                   that is used by the instances by default.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    ' Casting is using explicit constructor.Only the default conversion
    '                   constructor has been made visible as public and rest are private.
    '                   For the default constructor you have an option of specifying scope & path.
    Public Sub New()
        ' With a Nothing path the class check in the main constructor is skipped, so this yields
        ' an unbound ManagementObject on the default scope.
        Me.New(Nothing, Nothing, Nothing)
    End Sub
    
    ' This version of the constructor binds to path.
    Public Sub New(ByVal keyName As String)
        ' The key is turned into a Win32_PrintJob.Name path by ConstructPath; a Nothing keyName
        ' fails inside ConstructPath at the Replace call, before any WMI access.
        Me.New(Nothing, New System.Management.ManagementPath(PrintJob.ConstructPath(keyName)), Nothing)
    End Sub
    
    ' This version of the constructor binds to scope & path.
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyName As String)
        ' Same as the key-only overload, but the object is bound in the given scope instead of the
        ' default one.
        Me.New(mgmtScope, New System.Management.ManagementPath(PrintJob.ConstructPath(keyName)), Nothing)
    End Sub
    
    ' This version of the constructor binds to path,options.
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' This overload and the next two forward to the three-argument constructor, passing
        ' Nothing for whichever of scope and options is omitted.
        Me.New(Nothing, path, getOptions)
    End Sub
    
    ' This version of the constructor binds to scope,path.
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub
    
    ' This version of the constructor binds to path only.
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub
    
    ' This version of the constructor binds to scope,path and options.
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' Every constructor sets this, so a new wrapper always starts with AutoCommit True.
        Me.AutoCommitProp = true
        ' The class check runs only when a path is given; during construction curObj is still
        ' Nothing, so ManagementClassName falls back to Win32_PrintJob and the path must name that
        ' class or, after binding, derive from it.
        If ((Not (path) Is Nothing)  _
                    AndAlso (Not (Me.CheckIfProperClass(mgmtScope, path, getOptions)) = true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' This object is separate from any temporary one CheckIfProperClass may have bound to read
        ' __CLASS.
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' From here on every typed getter reads through the live object.
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    ' This constructor is used when the class is acting as a base
    '                   class for another class.
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        Me.AutoCommitProp = true
        ' Accepts the object if its __CLASS is Win32_PrintJob or if Win32_PrintJob appears in its
        ' __DERIVATION list, compared without regard to case.
        If (Me.CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ' This version of the constructor binds to an embedded object
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        Me.AutoCommitProp = true
        If (Me.CheckIfProperClass(theObject) = true) Then
            ' The object is kept as is and PrivateLateBoundObject stays Nothing, so nothing done
            ' through this wrapper can write it back to WMI.
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            ' From now on Scope and Path return Nothing, their setters do nothing, CommitObject
            ' skips Put, and Pause and Resume return 0 without calling WMI.
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns the literal namespace, not the namespace of the scope the object was
            ' actually bound in.
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the class name this wrapper is for, so the result is Win32_PrintJob
            ' whenever curObj is Nothing, which is the case during construction.
            Dim strRet As String = PrintJob.CreatedClassName
            If (Not (Me.curObj) Is Nothing) Then
                ' Only an object with a class path is asked for __CLASS; a Nothing or empty answer
                ' falls back to Win32_PrintJob, so the property never returns an empty name.
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    strRet = CType(Me.curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = PrintJob.CreatedClassName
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
            ' Wraps the same object as curObj, so for an embedded wrapper it reports the embedded
            ' object's system properties.
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns the embedded object or the live ManagementObject, whichever this wrapper was
            ' built over.
            Return Me.curObj
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded wrapper has no live object and therefore no scope to report.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Assigning a scope to an embedded wrapper is silently ignored rather than rejected.
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            ' Backed by AutoCommitProp, which the constructors set to True.
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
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
                ' Validates the new path before it is assigned; because scope and options are
                ' passed as Nothing, a path whose class name does not match directly is bound on
                ' the default scope for the check.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                ' Only reached when the class check passed, so a rejected path leaves the previous
                ' path in place.
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared by all PrintJob instances in the process; GetInstances and CreateInstance
            ' fall back to it when given no scope, while the constructors never read it.
            Return PrintJob.statMgmtScope
        End Get
        Set
            PrintJob.statMgmtScope = value
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Caption property is a short textual description (one-line string) of the object.")>  _
    Public ReadOnly Property Caption() As String
        Get
            ' This and the other string getters return Nothing when the WMI property is null,
            ' since CType of Nothing to String is Nothing.
            Return CType(Me.curObj("Caption"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The DataType property indicates the format of the data for this print job. This instructs the printer driver to eithertranslate the data (generic text, PostScript, or PCL) before printing, or to print in a raw format (for graphics and pictures)."& Global.Microsoft.VisualBasic.ChrW(10)&"Example: TEXT")>  _
    Public ReadOnly Property DataType() As String
        Get
            Return CType(Me.curObj("DataType"),String)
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
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Document property specifies the name of the print job. The user sees this name when viewing documents " &  _
        "waiting to be printed. "&Global.Microsoft.VisualBasic.ChrW(10)&"Example: Microsoft Word - Review.doc")>  _
    Public ReadOnly Property Document() As String
        Get
            Return CType(Me.curObj("Document"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The DriverName property indicates the name of the printer driver used for the print job.")>  _
    Public ReadOnly Property DriverName() As String
        Get
            Return CType(Me.curObj("DriverName"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsElapsedTimeNull() As Boolean
        Get
            ' Each Is...Null property tests the raw value, which lets callers tell a null WMI
            ' value apart from the 0 or DateTime.MinValue default that the typed getter returns
            ' for null.
            If (Me.curObj("ElapsedTime") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("Length of time that the job has been executing.")>  _
    Public ReadOnly Property ElapsedTime() As Date
        Get
            ' Null yields DateTime.MinValue instead of throwing; a present value must be a
            ' 25-character DMTF string or ToDateTime throws ArgumentOutOfRangeException.
            If (Not (Me.curObj("ElapsedTime")) Is Nothing) Then
                Return ToDateTime(CType(Me.curObj("ElapsedTime"),String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The HostPrintQueue property contains the name of the computer on which the print job was created.")>  _
    Public ReadOnly Property HostPrintQueue() As String
        Get
            Return CType(Me.curObj("HostPrintQueue"),String)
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
    
    <Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does " &  _
        "not indicate that the object is not installed.")>  _
    Public ReadOnly Property InstallDate() As Date
        Get
            If (Not (Me.curObj("InstallDate")) Is Nothing) Then
                Return ToDateTime(CType(Me.curObj("InstallDate"),String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsJobIdNull() As Boolean
        Get
            If (Me.curObj("JobId") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The JobId property indicates the identifier number of the job. It is used by other methods as a handle to a single job spooling to the printer.")>  _
    Public ReadOnly Property JobId() As UInteger
        Get
            ' Returns 0 for a null JobId, which cannot be told from a real 0 without IsJobIdNull.
            If (Me.curObj("JobId") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' Unboxes the value straight to UInteger, so it relies on WMI delivering this
                ' property as an unsigned 32-bit value.
                Return CType(Me.curObj("JobId"),UInteger)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("A free form string representing the job's status.")>  _
    Public ReadOnly Property JobStatus() As String
        Get
            Return CType(Me.curObj("JobStatus"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Name property contains the name of the printer to which the print job is being spooled.")>  _
    Public ReadOnly Property Name() As String
        Get
            Return CType(Me.curObj("Name"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("User to be notified upon job completion or failure. This property is restricted to 16 characters under Windows " &  _
        "9x platforms.")>  _
    Public ReadOnly Property Notify() As String
        Get
            Return CType(Me.curObj("Notify"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("User that submitted the job.")>  _
    Public ReadOnly Property Owner() As String
        Get
            Return CType(Me.curObj("Owner"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsPagesPrintedNull() As Boolean
        Get
            If (Me.curObj("PagesPrinted") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The PagesPrinted property specifies the number of pages that have been printed. This value may be zero if the " &  _
        "print job does not contain page delimiting information.")>  _
    Public ReadOnly Property PagesPrinted() As UInteger
        Get
            ' Same pattern as JobId: a null count reads as 0.
            If (Me.curObj("PagesPrinted") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(Me.curObj("PagesPrinted"),UInteger)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Parameters property indicates optional parameters to send to the print processor. See the PrintProcessor membe" &  _
        "r for more information.")>  _
    Public ReadOnly Property Parameters() As String
        Get
            Return CType(Me.curObj("Parameters"),String)
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The PrintProcessor property indicates the print processor service used to process the print job. A printer proces" &  _
        "sor works in conjunction with the printer driver to provide additional translation of printer data for the pri"& _ 
        "nter, and can also be used to provide special options such as a title page for the job.")>  _
    Public ReadOnly Property PrintProcessor() As String
        Get
            Return CType(Me.curObj("PrintProcessor"),String)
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
    
    <Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("Priority indicates the urgency or importance of execution of a job.")>  _
    Public ReadOnly Property Priority() As UInteger
        Get
            ' Null priority reads as 0, the same value the getter returns for a real priority of
            ' 0.
            If (Me.curObj("Priority") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(Me.curObj("Priority"),UInteger)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsSizeNull() As Boolean
        Get
            If (Me.curObj("Size") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Size property indicates the size of the print job.")>  _
    Public ReadOnly Property Size() As UInteger
        Get
            ' Null size reads as 0; IsSizeNull distinguishes the two cases.
            If (Me.curObj("Size") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(Me.curObj("Size"),UInteger)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsStartTimeNull() As Boolean
        Get
            If (Me.curObj("StartTime") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("Time that the job was begun.")>  _
    Public ReadOnly Property StartTime() As Date
        Get
            ' Converted to local time by ToDateTime when the string carries a UTC offset; null
            ' reads as DateTime.MinValue.
            If (Not (Me.curObj("StartTime")) Is Nothing) Then
                Return ToDateTime(CType(Me.curObj("StartTime"),String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Status property is a string indicating the current status of the object. Various operational and non-operati" &  _
        "onal statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that"& _ 
        " an element may be functioning properly but predicting a failure in the near futu"& _ 
        "re. An example is a SMART-enabled hard drive. Non-operational statuses can also b"& _ 
        "e specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter"& _ 
        ", ""Service"", could apply during mirror-resilvering of a disk, reload of a user p"& _ 
        "ermissions list, or other administrative work. Not all such work is on-line, yet "& _ 
        "the managed element is neither ""OK"" nor in one of the other states.")>  _
    Public ReadOnly Property Status() As String
        Get
            ' The status text comes back unchanged from WMI; no check is made against the values
            ' listed in the description.
            Return CType(Me.curObj("Status"),String)
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsStatusMaskNull() As Boolean
        Get
            If (Me.curObj("StatusMask") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The StatusMask property specifies a bitmap of the possible statuses relating to this print job.")>  _
    Public ReadOnly Property StatusMask() As StatusMaskValues
        Get
            If (Me.curObj("StatusMask") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),StatusMaskValues)
            Else
                ' The raw value is converted to Int32 and then cast, so combined bits survive:
                ' Paused plus Printing, 1 + 16, comes back as StatusMaskValues 17 and is tested
                ' with And.
                Return CType(System.Convert.ToInt32(Me.curObj("StatusMask")),StatusMaskValues)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsTimeSubmittedNull() As Boolean
        Get
            If (Me.curObj("TimeSubmitted") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("Time that the job was submitted.")>  _
    Public ReadOnly Property TimeSubmitted() As Date
        Get
            If (Not (Me.curObj("TimeSubmitted")) Is Nothing) Then
                ' Parsed the same way as StartTime; null reads as DateTime.MinValue.
                Return ToDateTime(CType(Me.curObj("TimeSubmitted"),String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsTotalPagesNull() As Boolean
        Get
            If (Me.curObj("TotalPages") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The TotalPages property specifies the number of pages required to complete the job. This value may be zero if t" &  _
        "he print job does not contain page-delimiting information.")>  _
    Public ReadOnly Property TotalPages() As UInteger
        Get
            ' A job without page information may report 0 pages here even though the value is not
            ' null.
            If (Me.curObj("TotalPages") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(Me.curObj("TotalPages"),UInteger)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsUntilTimeNull() As Boolean
        Get
            If (Me.curObj("UntilTime") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("Time after which the job is invalid or should be stopped.")>  _
    Public ReadOnly Property UntilTime() As Date
        Get
            If (Not (Me.curObj("UntilTime")) Is Nothing) Then
                ' Null means no limit was set and reads as DateTime.MinValue.
                Return ToDateTime(CType(Me.curObj("UntilTime"),String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    ' Helper function to check if the passed path object
    '                   represents a Win32_PrintJob.
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' The fast path compares the class name written in the path, case-insensitively under the
        ' invariant culture, and needs no round trip to WMI.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Otherwise a temporary object is bound with the same scope, path and options, so its
            ' __CLASS and __DERIVATION can be read, which contacts WMI.
            Return Me.CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ' Helper function to check if the passed object represents
    '                   a Win32_PrintJob.
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' A direct match on __CLASS is enough; otherwise the object still passes if any entry in
        ' __DERIVATION, its chain of superclasses, names the expected class, so instances of
        ' subclasses are accepted.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                ' Stops at the first matching ancestor; an empty or missing derivation list leads
                ' to False.
                For count = 0 To parentClasses.Length - 1 Step 1
                    If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next
            End If
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Parses a 25-character DMTF datetime, yyyymmddHHMMSS.mmmmmm followed by a sign and three
    ''' offset-minute digits, into a DateTime in local time. Any field written as asterisks keeps
    ''' the DateTime.MinValue component, so a wildcard year becomes year 1.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As Date
        ' Every component starts from DateTime.MinValue, that is year 1, month 1, day 1 and
        ' 00:00:00, which is what a wildcard field leaves behind.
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
        initializer = System.DateTime.MinValue
        Dim dtNew As System.DateTime = initializer
        Dim tempDate As String = String.Empty
        ' Nothing, empty and wrong-length input all raise the same ArgumentOutOfRangeException
        ' before any parsing starts.
        If (tempString Is Nothing) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (tempString.Length = 0) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (tempString.Length <> 25) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        Try 
            ' Fixed positions: year 0-3, month 4-5, day 6-7, hour 8-9, minute 10-11, second 12-13,
            ' a dot at 14, microseconds 15-20, sign at 21 and offset minutes 22-24.
            tempDate = tempString.Substring(0, 4)
            If ("****" <> tempDate) Then
                year = Integer.Parse(tempDate)
            End If
            tempDate = tempString.Substring(4, 2)
            If ("**" <> tempDate) Then
                month = Integer.Parse(tempDate)
            End If
            tempDate = tempString.Substring(6, 2)
            If ("**" <> tempDate) Then
                day = Integer.Parse(tempDate)
            End If
            tempDate = tempString.Substring(8, 2)
            If ("**" <> tempDate) Then
                hour = Integer.Parse(tempDate)
            End If
            tempDate = tempString.Substring(10, 2)
            If ("**" <> tempDate) Then
                minute = Integer.Parse(tempDate)
            End If
            tempDate = tempString.Substring(12, 2)
            If ("**" <> tempDate) Then
                second = Integer.Parse(tempDate)
            End If
            tempDate = tempString.Substring(15, 6)
            If ("******" <> tempDate) Then
                ' Microseconds times 10 gives ticks of 100 ns each: .500000 becomes 5,000,000
                ' ticks, which is half a second.
                ticks = (Long.Parse(tempDate) * 10)
            End If
            ' Integer.Parse accepts a leading minus sign, so this check is what rejects a field
            ' such as -1.
            If ((((((((year < 0)  _
                        OrElse (month < 0)) _
                        OrElse (day < 0)) _
                        OrElse (hour < 0)) _
                        OrElse (minute < 0)) _
                        OrElse (minute < 0)) _
                        OrElse (second < 0)) _
                        OrElse (ticks < 0)) Then
                Throw New System.ArgumentOutOfRangeException
            End If
        Catch e As System.Exception
            Throw New System.ArgumentOutOfRangeException
        End Try
        ' Built without milliseconds because the sub-second part is added next as ticks;
        ' impossible values such as month 13 throw ArgumentOutOfRangeException from the DateTime
        ' constructor here.
        dtNew = New System.DateTime(year, month, day, hour, minute, second, 0)
        dtNew = dtNew.AddTicks(ticks)
        ' Uses the local zone's offset at the parsed moment, so daylight saving at that date is
        ' taken into account.
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dtNew)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' Offset in whole minutes: a local zone five and a half hours ahead of UTC gives 330.
        Dim OffsetMins As Long = CType((tickOffset.Ticks / System.TimeSpan.TicksPerMinute),Long)
        ' An offset of three asterisks means the time is taken as is, with no zone shift.
        tempDate = tempString.Substring(22, 3)
        If (tempDate <> "***") Then
            ' Sign and digits are parsed together, so +060 gives 60 and -300 gives -300.
            tempDate = tempString.Substring(21, 4)
            Try 
                UTCOffset = Integer.Parse(tempDate)
            Catch e As System.Exception
                Throw New System.ArgumentOutOfRangeException
            End Try
            ' Moves the value from the string's offset to the local one: with a local offset of
            ' 120 minutes and a string offset of 60, 60 minutes are added.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            dtNew = dtNew.AddMinutes(CType(OffsetToBeAdjusted,Double))
        End If
        ' The result is built without a DateTimeKind, so its Kind is Unspecified although it holds
        ' local wall-clock time.
        Return dtNew
    End Function
    
    ''' <summary>
    ''' Builds the 25-character DMTF form of a DateTime, tagged with the local zone's offset at that
    ''' moment.
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As System.DateTime) As String
        Dim utcString As String = String.Empty
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CType((tickOffset.Ticks / System.TimeSpan.TicksPerMinute),Long)
        ' Three digits hold at most 999 minutes; a larger offset cannot be written, so the value
        ' is moved to UTC and tagged +000 instead.
        If (System.Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                ' A positive offset is written as minutes padded to three digits: 60 minutes
                ' becomes +060 and 330 becomes +330.
                utcString = String.Concat("+", (tickOffset.Ticks / System.TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c))
            Else
                Dim strTemp As String = OffsetMins.ToString
                ' The minus sign is cut off the digits and written separately: -60 becomes -060
                ' and -300 stays -300.
                utcString = String.Concat("-", strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c))
            End If
        End If
        Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, "0"c)
        dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ".")
        ' The same moment cut down to whole seconds, so the tick difference below is only the
        ' fractional second.
        Dim dtTemp As System.DateTime = New System.DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Ticks times 1000, divided by the 10,000 ticks in a millisecond, gives microseconds:
        ' 5,000,000 ticks becomes 500000.
        Dim microsec As Long = ((([date].Ticks - dtTemp.Ticks) _
                        * 1000)  _
                        \ System.TimeSpan.TicksPerMillisecond)
        Dim strMicrosec As String = microsec.ToString
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        ' The microsecond field is padded to six digits, so 1500 microseconds is written as
        ' .001500.
        dmtfDateTime = (dmtfDateTime + strMicrosec.PadLeft(6, "0"c))
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function
    
    ''' <summary>
    ''' The component model finds this method and its siblings by their ShouldSerialize name; each
    ''' one returns False exactly when the WMI value is null, which makes WMIValueTypeConverter show
    ''' empty text for that property.
    ''' </summary>
    Private Function ShouldSerializeElapsedTime() As Boolean
        If (Me.IsElapsedTimeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeInstallDate() As Boolean
        If (Me.IsInstallDateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeJobId() As Boolean
        If (Me.IsJobIdNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializePagesPrinted() As Boolean
        If (Me.IsPagesPrintedNull = false) Then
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
    
    Private Function ShouldSerializeSize() As Boolean
        If (Me.IsSizeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeStartTime() As Boolean
        If (Me.IsStartTimeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeStatusMask() As Boolean
        If (Me.IsStatusMaskNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeTimeSubmitted() As Boolean
        If (Me.IsTimeSubmittedNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeTotalPages() As Boolean
        If (Me.IsTotalPagesNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeUntilTime() As Boolean
        If (Me.IsUntilTimeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ' Saves the object to the WMI repository, i.e. any property changes made are persisted
    ' to the WMI repository. Embedded objects are not saved.
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' Put writes the live object's current state back to WMI; for an embedded wrapper nothing
        ' is sent. AutoCommit is not consulted here.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Shared Function ConstructPath(ByVal keyName As String) As String
        Dim strPath As String = "root\CimV2:Win32_PrintJob"
        ' Backslashes are doubled before quotes are escaped; in the other order the backslash
        ' added before each quote would be doubled as well. A key of P\1 becomes Name="P\\1" and
        ' a"b becomes Name="a\"b".
        strPath = (strPath + ".Name=" + Global.Microsoft.VisualBasic.ChrW(34) + keyName.Replace("\", "\\").Replace("""", "\""") + Global.Microsoft.VisualBasic.ChrW(34))
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As PrintJobCollection
        ' The typed Nothing values pick the (scope, EnumerationOptions) overload; a bare Nothing
        ' would fit the overloads that take a condition or a property list as well.
        Return PrintJob.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As PrintJobCollection
        ' A condition alone goes to the searcher overload, which queries instead of enumerating
        ' the class.
        Return PrintJob.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As PrintJobCollection
        Return PrintJob.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As PrintJobCollection
        Return PrintJob.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As PrintJobCollection
        ' Scope priority: the argument, then StaticScope, then a new scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (PrintJob.statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = PrintJob.statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath
        ' The class path is fixed to Win32_PrintJob in root\CimV2 whatever scope was chosen.
        pathObj.ClassName = "Win32_PrintJob"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            ' EnsureLocatable makes the returned objects carry their paths, so wrappers built from
            ' them can later call Put, Delete, Pause or Resume.
            enumOptions.EnsureLocatable = true
        End If
        ' The returned collection wraps the WMI results without copying them; PrintJob objects are
        ' made only as items are enumerated or copied.
        Return New PrintJobCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As PrintJobCollection
        Return PrintJob.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As PrintJobCollection
        Return PrintJob.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As PrintJobCollection
        If (mgmtScope Is Nothing) Then
            If (PrintJob.statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = PrintJob.statMgmtScope
            End If
        End If
        ' SelectQuery builds the WQL select over Win32_PrintJob; a Nothing condition adds no where
        ' clause, and a Nothing property list selects every property.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_PrintJob", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        ' Options are always created here, with EnsureLocatable set for the same reason as in the
        ' enumeration overload; callers of this path cannot supply their own.
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New PrintJobCollection(ObjectSearcher.Get)
    End Function
    
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As PrintJob
        Dim mgmtScope As ManagementScope = Nothing
        ' Same scope fallback as GetInstances, except that no scope argument is accepted here.
        If (PrintJob.statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = PrintJob.statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(PrintJob.CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' CreateInstance returns an unsaved instance of the class, so the ManagementObject
        ' constructor overload is chosen and the wrapper is not embedded; the instance reaches WMI
        ' only through CommitObject.
        Return New PrintJob(tmpMgmtClass.CreateInstance)
    End Function
    
    <Browsable(true)>  _
    Public Sub Delete()
        ' Asks WMI to delete the instance the live object is bound to.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    ' The Pause method is meant to pause a single print
    '               job. Since print jobs are queued and managed by their parent print queues,
    '               the spooler can choose to either pause this job or move on to other,
    '               lower priority jobs.
    Public Function Pause() As UInteger
        ' The WMI method takes no input parameters, so Nothing is passed as the in-parameter
        ' object.
        If (Me.isEmbedded = false) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim outParams As System.Management.ManagementBaseObject = Me.PrivateLateBoundObject.InvokeMethod("Pause", inParams, Nothing)
            ' The method's ReturnValue is passed back to the caller as an unsigned code without
            ' being interpreted.
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            ' An embedded wrapper makes no WMI call and simply reports 0.
            Return System.Convert.ToUInt32(0)
        End If
    End Function
    
    ' The Resume method is called to resume a print job
    '               that is already paused.
    Public Function [Resume]() As UInteger
        ' Same pattern as Pause, invoking the Resume method on the live object with no input
        ' parameters.
        If (Me.isEmbedded = false) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim outParams As System.Management.ManagementBaseObject = Me.PrivateLateBoundObject.InvokeMethod("Resume", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            ' As with Pause, an embedded wrapper makes no call and returns 0.
            Return System.Convert.ToUInt32(0)
        End If
    End Function
    
    ''' <summary>
    ''' Presents a ManagementObjectCollection as a collection of PrintJob wrappers; the underlying
    ''' WMI objects are wrapped only when read.
    ''' </summary>
    Public Class PrintJobCollection
        Implements System.Collections.ICollection
        
        ''' <summary>
        ''' The only state; Count, IsSynchronized, CopyTo and enumeration all delegate to it.
        ''' </summary>
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            Me.ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns this wrapper rather than the inner collection's SyncRoot, so locks on it
                ' do not coordinate with code locking the inner collection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' After this copy the array holds raw ManagementObject values. The loop then replaces
            ' each slot the copy filled with a PrintJob that wraps the object in it.
            Me.ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            ' Covers exactly the slots filled by the copy, from index through index plus Count
            ' minus 1.
            For nCtr = index To index + Me.ObjectCollection.Count - 1
                ' Each wrapper goes through the ManagementObject constructor, so the class check
                ' runs on every copied element.
                array.SetValue(New PrintJob(CType(array.GetValue(nCtr),System.Management.ManagementObject)), nCtr)
            Next
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Each call returns a new enumerator over a fresh inner enumerator.
            Return New PrintJobEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        Public Class PrintJobEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is created on every read of Current, so two reads return
                    ' distinct PrintJob objects over the same ManagementObject, each passing the
                    ' class check again.
                    Return New PrintJob(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Advancing is left entirely to the WMI enumerator; this class keeps no position
                ' of its own.
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ' Reset is passed straight through to the underlying ManagementObjectEnumerator.
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ' Bitmask of the possible statuses relating to this print job.
    Public Enum StatusMaskValues
        
        ' Value for Paused
        Paused = 1
        
        ' Value for Error
        [Error] = 2
        
        ' Value for Deleting
        Deleting = 4
        
        ' Value for Spooling
        Spooling = 8
        
        ' Value for Printing
        Printing = 16
        
        ' Value for Offline
        Offline = 32
        
        ' Value for Paperout
        Paperout = 64
        
        ' Value for Printed
        Printed = 128
        
        ' Value for Deleted
        Deleted = 256
        
        ' Value for Blocked_DevQ
        Blocked_DevQ = 512
        
        ' Value for User_Intervention_Req
        User_Intervention_Req = 1024
        
        ' Value for Restart
        Restart = 2048
    End Enum
    
    ''' <summary>
    ''' Delegates every conversion to the standard converter of the property's own type, except that
    ''' ConvertTo can blank out null values.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            ' The component model passes the type of the property this converter is attached to,
            ' such as Date or UInteger, and its default converter is kept for all later calls.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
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
        
        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            If (Not (context) Is Nothing) Then
                ' ShouldSerializeValue is False for properties whose WMI value is null, so a
                ' property grid shows empty text instead of 0 or DateTime.MinValue.
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
                    Return ""
                End If
            End If
            ' Without a context, or for a non-null value, conversion is exactly that of the base
            ' converter.
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ' Defines a WMI System Property wrapper for an object.
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' The same object the outer wrapper reads through curObj, whether live or embedded.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Each property reads the matching double-underscore WMI system property and casts
                ' it to the declared type.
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
                ' Read straight from __PROPERTY_COUNT on each access; nothing here caches the
                ' count.
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION lists the superclasses, the same list CheckIfProperClass searches
                ' to accept subclasses.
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
        
        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' __PATH is the full object path; for an embedded object this class does not
                ' supply a path of its own, unlike the outer Path property, which returns Nothing.
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
