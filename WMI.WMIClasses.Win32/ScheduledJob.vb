Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.Reflection

''' <summary>
'''  CIM_JobQueue(Win32_ScheduledJob)
''' </summary>
Public Class ScheduledJob
    Inherits System.ComponentModel.Component



    '/// Description for SystemProperties
    Private PrivateSystemProperties As ManagementSystemProperties

    '/// The hidden reference to the lateboundobject
    Private PrivateLateBoundObject As Management.ManagementObject

    '/// Determine if the object is to be automatically commited.
    Private AutoCommitProp As Boolean

    '/// To use for embedded objects
    Private embeddedObj As Management.ManagementBaseObject

    '/// A COPY OF ANY ONE OF ... lateboundobject and embedded obj
    Private curObj As Management.ManagementBaseObject

    '/// Semapoyer for (embeddedobj. If isnot empty we can use it.
    Private isEmbedded As Boolean = False

    ''' <summary>
    ''' The namespace and class used whenever no path is supplied; ConstructPath and
    ''' OriginatingNamespace spell out the same values.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    Private Shared CreatedClassName As String = "Win32_ScheduledJob"

    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

#Region "Constructors"

    Public Sub New()
        Me.New(Nothing, Nothing, Nothing)
    End Sub 'New


    Public Sub New(ByVal keyJobId As UInt32)
        Me.New(Nothing, New Management.ManagementPath(ScheduledJob.ConstructPath(keyJobId)), Nothing)
    End Sub 'New


    Public Sub New(ByVal mgmtScope As Management.ManagementScope, ByVal keyJobId As UInt32)
        Me.New(mgmtScope, New Management.ManagementPath(ScheduledJob.ConstructPath(keyJobId)), Nothing)
    End Sub 'New

    Public Sub New(ByVal path As Management.ManagementPath, ByVal getOptions As Management.ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub 'New

    '*
    ' *@param[in] scope A valid scope to be used.
    ' *@param[in] path  The reference to the instance.
    ' 
    Public Sub New(ByVal mgmtScope As Management.ManagementScope, ByVal path As Management.ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub 'New

    '*
    ' *@param[in] path A valid Path to the instance.
    ' 
    Public Sub New(ByVal path As Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub 'New

    '*
    ' *@param[in] scope  A valid Scope to be used.
    ' *@param[in] path   A valid Path to the instance.
    ' 
    Public Sub New(ByVal mgmtScope As Management.ManagementScope, ByVal path As Management.ManagementPath, ByVal getOptions As Management.ObjectGetOptions)


        AutoCommitProp = True
        ' With no path the class check is skipped and an unbound ManagementObject is created; the
        ' parameterless constructor takes this route.
        If (Not (path) Is Nothing) Then
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' curObj is what every property getter reads. It points at the bound object here and at
        ' the embedded object in the ManagementBaseObject constructor.
        curObj = PrivateLateBoundObject
    End Sub 'New

    Public Sub New(ByVal theObject As Management.ManagementObject)
        AutoCommitProp = True

        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(CType(PrivateLateBoundObject, Management.ManagementBaseObject))
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub 'New

    Public Sub New(ByVal theObject As Management.ManagementBaseObject)
        AutoCommitProp = True

        If (CheckIfProperClass(theObject) = True) Then
            ' An embedded object has no path or scope of its own, so PrivateLateBoundObject stays
            ' Nothing, and isEmbedded turns off Path, Scope, CommitObject and Delete0.
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub 'new

#End Region

#Region "Property"

    '/// This is Local Type Property, used to instantiate CIM class in a specific namespace

    <ComponentModel.Browsable(True), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Always root\CimV2, the same namespace as CreatedWmiNamespace and ConstructPath;
            ' change them together.
            Return "root\CimV2"
        End Get
    End Property

    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(True)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName

            ' Reports the actual class of the wrapped object, which may be a derived class. It
            ' falls back to Win32_ScheduledJob when there is no object, no class path or no
            ' __CLASS value.
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj("__CLASS"), String)
                    If ((strRet Is Nothing) _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    <ComponentModel.Browsable(True), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As Management.ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property

    <ComponentModel.Browsable(True), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As Management.ManagementScope
        Get
            ' Embedded objects have no scope: the getter returns Nothing and the setter ignores
            ' the value.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Management.ManagementScope)
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Scope = Value
            End If
        End Set
    End Property

    '/// Used by various methods to determine if the PUT operationn
    '/// should be automatically done.
    '/// The default is TRUE.
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    '/// The ManagementPath property to be used to bind the ManagementObject
    <ComponentModel.Browsable(True)> _
    Public Property Path() As Management.ManagementPath
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Management.ManagementPath)
            If (isEmbedded = False) Then
                ' A new path must name this class or one derived from it, judged against the
                ' current object's class name; for embedded objects the value is ignored.
                If (CheckIfProperClass(Nothing, Value, Nothing) <> True) Then
                    Throw New ArgumentException("Class name does not match.")
                Else
                    PrivateLateBoundObject.Path = Value
                End If
            End If
        End Set
    End Property

    <ComponentModel.Browsable(True), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' This scope is shared by every ScheduledJob in the process. GetInstances and
            ' CreateInstance use it whenever no scope is passed.
            Return statMgmtScope
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            statMgmtScope = Value
        End Set
    End Property

    '/// The Caption property is a short textual description (one-line string) of the object. 
    <ComponentModel.Description("The Caption property is a short textual description (one-line string) of the object."), _
     ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(True)> _
    ReadOnly Property Caption() As String
        Get
            Return CType(curObj("Caption"), String)
        End Get
    End Property

    '/// The Command property contains the name of the command, batch program, or binary file (along with command line arguments) that the schedule service will use to invoke the job.
    '/// Example: defrag /q /f
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(True), _
     ComponentModel.Description("The Command property contains the name of the command, batch program, or binary file (along with command line arguments) that the schedule service will use to invoke the job." & vbLf & "Example: defrag /q /f")> _
    ReadOnly Property Command() As String
        Get
            Return CType(curObj("Command"), String)
        End Get
    End Property

    '/// Flags indicating when a scheduled job is to be executed.
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(False)> _
    ReadOnly Property IsDaysOfMonthNull() As Boolean
        Get
            If (curObj("DaysOfMonth") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '/// The DaysOfMonth property indicates the days of the month when the job is scheduled to run.
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(True), _
     ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)), ComponentModel.Description("The DaysOfMonth property indicates the days of the month when the job is scheduled to run.")> _
    ReadOnly Property DaysOfMonth() As DaysOfMonthValues
        Get
            If (curObj("DaysOfMonth") Is Nothing) Then
                Return CType(0, DaysOfMonthValues)
            End If
            ' The mask is read through Int32; Val_31 is bit 30, and a raw value with bit 31 set
            ' makes Convert.ToInt32 throw OverflowException. A null value reads as 0, an empty
            ' mask.
            Return CType(Convert.ToInt32(curObj("DaysOfMonth")), DaysOfMonthValues)
        End Get
    End Property

    '/// Flags indicating days in the week during which a job is to run
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property IsDaysOfWeekNull() As Boolean
        Get
            If (curObj("DaysOfWeek") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '/// The DaysOfWeek property indicates the days of the week when the job is scheduled to run.
    <ComponentModel.Browsable(True), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), _
     ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)), ComponentModel.Description("The DaysOfWeek property indicates the days of the week when the job is scheduled to run.")> _
    ReadOnly Property DaysOfWeek() As DaysOfWeekValues
        Get
            If (curObj("DaysOfWeek") Is Nothing) Then
                Return CType(0, DaysOfWeekValues)
            End If
            ' A null value reads as 0, meaning no days.
            Return CType(Convert.ToInt32(curObj("DaysOfWeek")), DaysOfWeekValues)
        End Get
    End Property

    '/// The Description property provides a textual description of the object. 
    <ComponentModel.Description("The Description property provides a textual description of the object. "), _
     ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(True)> _
    ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property


    '/// Length of time that the job has been executing.
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(False)> _
    ReadOnly Property IsElapsedTimeNull() As Boolean
        Get
            If (curObj("ElapsedTime") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '/// Length of time that the job has been executing.
    <ComponentModel.Browsable(True), ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)), _
     ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Description("Length of time that the job has been executing.")> _
    ReadOnly Property ElapsedTime() As DateTime
        Get
            If (curObj("ElapsedTime") IsNot Nothing) Then
                ' DateTime properties return DateTime.MinValue for a null value; the matching
                ' IsXxxNull property tells that apart from a real value.
                Return ToDateTime(CStr(curObj("ElapsedTime")))
            End If
            Return DateTime.MinValue
        End Get
    End Property

    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(False)> _
    ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (curObj("InstallDate") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '/// The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(True), _
     ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)), ComponentModel.Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.")> _
    ReadOnly Property InstallDate() As DateTime
        Get
            If (curObj("InstallDate") IsNot Nothing) Then
                Return ToDateTime(CStr(curObj("InstallDate")))
            End If
            Return DateTime.MinValue
        End Get
    End Property

    '/// This property specifies if the job should be interactive or non-interactive. When specified as TRUE, the scheduling implementation should interactive, otherwise not.
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property IsInteractWithDesktopNull() As Boolean
        Get
            If (curObj("InteractWithDesktop") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '/// The InteractWithDesktop property allows the specified job to be interactive (meaning a user can give input to a scheduled job while it is executing).
    '///Values TRUE or FALSE.  If TRUE, then the job will be interactive.  If FALSE, then the job will not be interactive.
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(True), _
     ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)), ComponentModel.Description("The InteractWithDesktop property allows the specified job to be interactive (meaning a user can give input to a scheduled job while it is executing)." & vbLf & "Values TRUE or FALSE.  If TRUE, then the job will be interactive.  If FALSE, then the job will not be interactive.")> _
    ReadOnly Property InteractWithDesktop() As Boolean
        Get
            If (curObj("InteractWithDesktop") Is Nothing) Then
                ' A null value reads as False.
                Return CType(0, Boolean)
            End If
            Return CType(curObj("InteractWithDesktop"), Boolean)
        End Get

    End Property

    '/// The ID property uniquely identifies the scheduled job.The uniqueness of the identifier for the scheduled job must be significant for as long as that job is in a scheduler. The scheduler may put as many rules on the use of the identifier, such as using only positive numbersm as it chooses.It is up to the scheduler to provide a look-up mechanism, based on the ID, to facilitate job cancelation or query. The transport mechanism for the ID must be defined to facilitate these operations.
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(False)> _
    ReadOnly Property IsJobIdNull() As Boolean
        Get
            If (curObj("JobId") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '/// The JobId property indicates the identifier number of the job.It is used by methods as a handle to a single job being scheduled on this computer.
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(True), _
     ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)), ComponentModel.Description("The JobId property indicates the identifier number of the job.  It is used by methods as a handle to a single job being scheduled on this computer.")> _
    ReadOnly Property JobId() As UInt32
        Get
            If (curObj("JobId") Is Nothing) Then
                ' A null JobId reads as 0.
                Return CType(0, UInt32)
            Else
                Return CType(curObj("JobId"), UInt32)
            End If
        End Get
    End Property

    '/// The JobStatus property is a string that indicates the current status of the scheduled job. If the command was successfully executed this property will be set to OK. On failure, this property will be set to Error or if the command was not found, this property will be set to Not Found
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(True), _
     ComponentModel.Description("The JobStatus property indicates whether a scheduled service executed successfully the last time this job was supposed to run.")> _
    ReadOnly Property JobStatus() As String
        Get
            Return CType(curObj("JobStatus"), String)
        End Get
    End Property

    '/// The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.
    <ComponentModel.Browsable(True), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), _
     ComponentModel.Description("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.")> _
    ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"), String)
        End Get
    End Property


    '/// The Notify property indicates who should be notified if an error or success condition occurs during the processing of this job.
    '/// Example: domain\username
    <ComponentModel.Browsable(True), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), _
     ComponentModel.Description("User to be notified upon job completion or failure.")> _
    ReadOnly Property Notify() As String
        Get
            Return CType(curObj("Notify"), String)
        End Get
    End Property

    '/// The Owner property defines use who submitted the job.
    '/// Example: domain\username
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(True), _
     ComponentModel.Description("User that submitted the job.")> _
    ReadOnly Property Owner() As String
        Get
            Return CType(curObj("Owner"), String)
        End Get
    End Property

    '/// Priority indicates the urgency or importance of execution of a job.
    '/// Using methods defined for this object, a job is posted for execution at a specific time.Jobs are executed by a scheduler.The policies governing urgency and/or importance (priority) of job execution are determined by the scheduler.However, in most cases, jobs posted for immediate execution should take precedence over jobs with a start time that is not immediate.
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property IsPriorityNull() As Boolean
        Get
            If (curObj("Priority") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '/// Priority indicates the urgency or importance of execution of a job.
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(True), _
     ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)), ComponentModel.Description("Priority indicates the urgency or importance of execution of a job.")> _
    ReadOnly Property Priority() As UInt32
        Get
            If (curObj("Priority") Is Nothing) Then
                Return CType(0, UInt32)
            Else
                Return CType(curObj("Priority"), UInt32)
            End If
        End Get
    End Property

    '/// Boolean value indicating whether a job is repeated in a nonmarkovian way, where the event epoch recurrence parameter specifies the interval separating epochs when the job is run.
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property IsRunRepeatedlyNull() As Boolean
        Get
            If (curObj("RunRepeatedly") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '/// The RunRepeatedly property indicates whether the scheduled job should run repeatedly on the days that the job is scheduled.
    '/// Values: TRUE or FALSE.  If TRUE, then the job is run repeatedly.  If FALSE, then the job is run once.
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(True), _
     ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)), ComponentModel.Description("The RunRepeatedly property indicates whether the scheduled job should run repeatedly on the days that the job is scheduled." & vbLf & "Values: TRUE or FALSE.  If TRUE, then the job is run repeatedly.  If FALSE, then the job is run once.")> _
    ReadOnly Property RunRepeatedly() As Boolean
        Get
            If (curObj("RunRepeatedly") Is Nothing) Then
                Return CType(0, Boolean)
            Else
                Return CType(curObj("RunRepeatedly"), Boolean)
            End If
        End Get

    End Property

    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(False)> _
    ReadOnly Property IsStartTimeNull() As Boolean
        Get
            If (curObj("StartTime") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '/// The StartTime property represents the UTC time to run the job, in the form of YYYYMMDDHHMMSS.MMMMMM(+-)OOO, where YYYYMMDD must be replaced by ********.  The replacement is necessary because the scheduling service only allows jobs to be configured on a day of the month, day of the week, or run once. A job cannot be run on a specific date.
    '///Example: ********123000.000000-420 which implies 12:30 pm PST with daylight savings time in effect.
    <ComponentModel.Browsable(True), ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)), _
     ComponentModel.Description("The StartTime property represents the UTC time to run the job, in the form of YYYYMMDDHHMMSS.MMMMMM(+-)OOO, where YYYYMMDD must be replaced by ********.  The replacement is necessary because the scheduling service only allows jobs to be configured on a day of the month, day of the week, or run once. A job cannot be run on a specific date." & vbLf & "Example: ********123000.000000-420 which implies 12:30 pm PST with daylight savings time in effect."), _
     ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property StartTime() As DateTime
        Get
            If (curObj("StartTime") IsNot Nothing) Then
                ' StartTime arrives with asterisks in place of the date, so the result carries the
                ' DateTime.MinValue date, with the time of day converted to local time.
                Return ToDateTime(CStr(curObj("StartTime")))
            End If
            Return DateTime.MinValue
        End Get
    End Property

    '/// The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are "OK", "Degraded" and "Pred Fail". "Pred Fail" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are "Error", "Starting", "Stopping" and "Service". The latter, "Service", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither "OK" nor in one of the other states.
    '/// Values are:     OK     Error     Degraded     Unknown     Pred Fail     Starting     Stopping     Service .
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(True), _
     ComponentModel.Description("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter," & _
     " ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states.")> _
    ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"), String)
        End Get
    End Property

    '/// Time that the job was submitted.
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property IsTimeSubmittedNull() As Boolean
        Get
            If (curObj("TimeSubmitted") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '/// Time that the job was submitted.
    <ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), _
     ComponentModel.Browsable(True), ComponentModel.Description("Time that the job was submitted.")> _
    ReadOnly Property TimeSubmitted() As DateTime
        Get
            If (curObj("TimeSubmitted") IsNot Nothing) Then
                Return ToDateTime(CStr(curObj("TimeSubmitted")))
            End If
            Return DateTime.MinValue
        End Get
    End Property

    '/// Time after which the job is invalid or should be stopped.
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), ComponentModel.Browsable(False)> _
    ReadOnly Property IsUntilTimeNull() As Boolean
        Get
            If (curObj("UntilTime") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '/// Time after which the job is invalid or should be stopped.
    <ComponentModel.Browsable(True), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden), _
     ComponentModel.Description("Time after which the job is invalid or should be stopped."), _
     ComponentModel.TypeConverter(GetType(WMIValueTypeConverter))> _
    ReadOnly Property UntilTime() As DateTime
        Get
            If (curObj("UntilTime") IsNot Nothing) Then
                Return ToDateTime(CStr(curObj("UntilTime")))
            End If
            Return DateTime.MinValue
        End Get
    End Property


    Private Function CheckIfProperClass(ByVal mgmtScope As Management.ManagementScope, ByVal path As Management.ManagementPath, ByVal OptionsParam As Management.ObjectGetOptions) As Boolean
        ' A path naming Win32_ScheduledJob in any letter case is accepted without a round trip.
        ' Any other class name, or none, is checked by binding the object and reading its class
        ' data.
        If ((Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Return CheckIfProperClass(New Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ''' <summary>
    ''' Accepts the class itself or any class that lists it in __DERIVATION, so instances of derived
    ''' classes can be wrapped too.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As Management.ManagementBaseObject) As Boolean
        ' During construction curObj is still Nothing, so ManagementClassName here is the constant
        ' Win32_ScheduledJob; once an object is wrapped, it is that object's own class.
        If ((Not (theObj) Is Nothing) AndAlso (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, True, Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Dim parents As Array = CType(theObj("__DERIVATION"), Array)
            If (Not (parents) Is Nothing) Then
                Dim j As Integer = 0
                Do While (j < parents.Length)
                    If (String.Compare(CStr(parents.GetValue(j)), Me.ManagementClassName, True, Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                    j = (j + 1)
                Loop
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' The designer finds ShouldSerialize&lt;Property&gt; methods by name. Returning False for a
    ''' null value makes WMIValueTypeConverter show an empty string instead of 0 or
    ''' DateTime.MinValue, so these must be renamed along with their property.
    ''' </summary>
    Private Function ShouldSerializeDaysOfMonth() As Boolean
        If (IsDaysOfMonthNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeDaysOfWeek() As Boolean
        If (IsDaysOfWeekNull = False) Then
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    ''' Parses a DMTF datetime string as WMI returns it and gives a local DateTime. Every DateTime
    ''' property of this class reads its value through here.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        Dim initializer As DateTime = DateTime.MinValue
        Dim year As Integer = initializer.Year
        Dim month As Integer = initializer.Month
        Dim day As Integer = initializer.Day
        Dim hour As Integer = initializer.Hour
        Dim minute As Integer = initializer.Minute
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim convertedDate As DateTime = DateTime.MinValue
        Dim tempString As String = String.Empty
        If dmtf Is Nothing Then
            Throw New ArgumentOutOfRangeException
        End If
        If dmtf.Length = 0 Then
            Throw New ArgumentOutOfRangeException()
        End If
        ' A DMTF datetime is exactly 25 characters: yyyymmddHHMMSS, a dot, six fraction digits, a
        ' sign and three offset-minute digits. Null, empty and wrong-length strings are all
        ' rejected here with ArgumentOutOfRangeException.
        If Not (dmtf.Length = 25) Then
            Throw New ArgumentOutOfRangeException()
        End If
        Try
            ' Any field may be all asterisks, meaning unspecified; it then keeps the
            ' DateTime.MinValue part. Example: "********123000.000000-420" yields the
            ' DateTime.MinValue date at 12:30:00 before the offset step.
            tempString = dmtf.Substring(0, 4)
            If "****" <> tempString Then
                year = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(4, 2)
            If "**" <> tempString Then
                month = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(6, 2)
            If "**" <> tempString Then
                day = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(8, 2)
            If "**" <> tempString Then
                hour = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(10, 2)
            If "**" <> tempString Then
                minute = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(12, 2)
            If "**" <> tempString Then
                second = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(15, 6)
            If "******" <> tempString Then
                ' The fraction field is in microseconds and one microsecond is 10 ticks, so
                ' "000250" adds 2500 ticks.
                ticks = (Long.Parse(tempString) * 10)
            End If
            If ((((year < 0) OrElse (month < 0)) OrElse (day < 0)) OrElse (hour < 0)) Then
                Throw New ArgumentOutOfRangeException
            End If
            If (((minute < 0) OrElse (minute < 0)) OrElse (second < 0)) Then
                Throw New ArgumentOutOfRangeException
            End If
            If (ticks < 0) Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch e As Exception
            Throw New ArgumentOutOfRangeException
        End Try
        ' This line is outside the Try, so an out-of-range month, day or hour (month 13, say)
        ' throws the DateTime constructor's own ArgumentOutOfRangeException.
        convertedDate = New DateTime(year, month, day, hour, minute, second, 0)
        convertedDate = convertedDate.AddTicks(ticks)
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(convertedDate)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' 600000000 ticks make one minute (60 seconds at 10,000,000 ticks per second), so this
        ' turns the machine's UTC offset into whole minutes, e.g. +60 for one hour east of UTC.
        Dim OffsetMins As Long = CType(tickOffset.Ticks / System.TimeSpan.TicksPerMinute, Long)
        ' Characters 22 to 24 hold the offset minutes. When they are "***" no zone is known and
        ' the time is returned without any shift.
        tempString = dmtf.Substring(22, 3)
        If (tempString <> "***") Then
            ' Four characters are taken so that the sign at index 21 is parsed together with the
            ' three offset digits; "-420" parses to -420.
            tempString = dmtf.Substring(21, 4)
            Try
                UTCOffset = Integer.Parse(tempString)
            Catch e As Exception
                Throw New ArgumentOutOfRangeException
            End Try
            ' This moves the time from the zone written in the string to this machine's local
            ' zone. Example: "-420" with a local offset of +60 gives 60 - (-420) = 480, so 12:30
            ' becomes 20:30 local.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            convertedDate = convertedDate.AddMinutes(CType(OffsetToBeAdjusted, Double))
        End If
        Return convertedDate
    End Function

    ''' <summary>
    ''' Builds the 25-character DMTF string that ToDateTime reads, stamped with this machine's UTC
    ''' offset for that moment. Example: 12:30:00 local at a -420 minute offset ends in
    ''' "123000.000000-420".
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim utcString As String = String.Empty
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CType(tickOffset.Ticks / System.TimeSpan.TicksPerMinute, Long)
        Dim strbuilder As System.Text.StringBuilder
        ' The offset field holds only three digits, so beyond 999 minutes the value is converted
        ' to UTC and written with "+000" instead.
        If (Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                utcString = ("+" + (tickOffset.Ticks / System.TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c))
            Else
                ' The minus sign is written separately, so it is stripped from the number before
                ' padding: -60 becomes "-060".
                Dim strTemp As String = OffsetMins.ToString
                utcString = ("-" _
                            + strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c))
            End If
        End If
        Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, "0"c)
        dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ".")
        Dim initializer As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' The ticks after the whole second, divided by 10, give microseconds; a remainder of 4,560
        ' ticks gives 456, padded below to "000456".
        Dim microsec As Long = (([date].Ticks - initializer.Ticks) * 1000 \ System.TimeSpan.TicksPerMillisecond)
        strbuilder = New System.Text.StringBuilder
        strbuilder.Append(microsec.ToString)
        ' The microsecond field must stay at six characters to keep the whole string at 25.
        If (strbuilder.Length > 6) Then
            strbuilder.Remove(6, (strbuilder.Length - 6))
        End If
        dmtfDateTime = (dmtfDateTime + strbuilder.ToString.PadLeft(6, "0"c))
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function

    Private Function ShouldSerializeElapsedTime() As Boolean
        If (IsElapsedTimeNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeInstallDate() As Boolean
        If (IsInstallDateNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeInteractWithDesktop() As Boolean
        If (IsInteractWithDesktopNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeJobId() As Boolean
        If (IsJobIdNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializePriority() As Boolean
        If (IsPriorityNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeRunRepeatedly() As Boolean
        If (IsRunRepeatedlyNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeStartTime() As Boolean
        If (Me.IsStartTimeNull = False) Then
            Return True
        End If
        Return False
    End Function


    Private Function ShouldSerializeTimeSubmitted() As Boolean
        If (IsTimeSubmittedNull = False) Then
            Return True
        End If
        Return False
    End Function


    Private Function ShouldSerializeUntilTime() As Boolean
        If (IsUntilTimeNull = False) Then
            Return True
        End If
        Return False
    End Function

#End Region

#Region "Methods"


    '/// Commit the management object properties.
    <ComponentModel.Browsable(True)> _
    Public Sub CommitObject()
        ' Put writes the instance back through WMI; an embedded object has no path to write to, so
        ' nothing happens for it.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

#Region "Shared Methods"


    '/// Constructs the path from the key properties.
    '/// This is an internal function and should not be used in the code.
    Private Shared Function ConstructPath(ByVal keyJobId As UInt32) As String
        Dim strPath As String = "root\CimV2:Win32_ScheduledJob"
        ' Example: JobId 5 gives "root\CimV2:Win32_ScheduledJob.JobId=5".
        strPath = (strPath + ".JobId=" + keyJobId.ToString)
        Return strPath
    End Function

#End Region

#Region "GetInstances() overloads"

    '/// Overload of GetInstances with no parameters. 
    '/// <summary>
    '/// Returns a collection of ScheduledJob objects, corresponding to the instances of the class.
    '/// </summary>
    Public Shared Function GetInstances() As ScheduledJobCollection
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    '/// Overload of GetInstances with only condition. 
    '/// <summary>
    '/// Returns a collection of ScheduledJob objects, corresponding to the instances of the class.
    '/// </summary>
    '/// <param name="Condition">Condition under which the instances are to be obtained</param>
    Public Shared Function GetInstances(ByVal condition As String) As ScheduledJobCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    '/// Overload of GetInstances with only Selected Properties. 
    '/// <summary>
    '/// Returns a collection of ScheduledJob objects, corresponding to the instances of the class.
    '/// </summary>
    '/// <param name="SelectedProperties">Array of class property names to be returned</param>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As ScheduledJobCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '/// <summary>
    '/// Returns a collection of ScheduledJob objects, corresponding to the instances of the class.
    '/// </summary>
    '/// <param name="condition">Condition under which the instances are to be obtained</param>
    '/// <param name="SelectedProperties">Array of class property names to be returned</param>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ScheduledJobCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    '/// Overload of GetInstances with EnumeartionOptions. 
    '/// <summary>
    '/// Returns a collection of ScheduledJob objects, corresponding to the instances of the class.
    '/// </summary>
    '/// <param name="mgmtScope">The ManagementScope.</param>
    '/// <param name="enumOptions">EnumerationOptions</param>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As ScheduledJobCollection
        ' The scope is chosen in this order: the argument, then StaticScope, then a new scope on
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim clsPath As Management.ManagementPath = New Management.ManagementPath
        clsPath.ClassName = CreatedClassName
        clsPath.NamespacePath = CreatedWmiNamespace
        Dim ClassObj As Management.ManagementClass = New Management.ManagementClass(mgmtScope, clsPath, Nothing)
        ' Options passed in by the caller are used as given, including their own EnsureLocatable
        ' setting.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            ' EnsureLocatable makes every returned object carry its path, so the wrapped items can
            ' be deleted or re-read through it.
            enumOptions.EnsureLocatable = True
        End If

        Return New ScheduledJobCollection(ClassObj.GetInstances(enumOptions))
    End Function

    '/// Overload of GetInstances with ManagementScope and condition. 
    '/// <summary>
    '/// Returns a collection of ScheduledJob objects, corresponding to the instances of the class.
    '/// </summary>
    '/// <param name="mgmtScope">The ManagementScope of the class</param>
    '/// <param name="condition">Condition under which the instances are to be obtained</param>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As ScheduledJobCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    '/// Overload of GetInstances with ManagementScope and Selected properties. 
    '/// <summary>
    '/// Returns a collection of ScheduledJob objects, corresponding to the instances of the class.
    '/// </summary>
    '/// <param name="mgmtScope">The ManagementScope of the class</param>
    '/// <param name="SelectedProperties">Array of class property names to be returned</param>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As ScheduledJobCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function


    '/// <summary>
    '/// Returns a collection of ScheduledJob objects, corresponding to the instances of the class.
    '/// </summary>
    '/// <param name="mgmtScope">The ManagementScope of the class</param>
    '/// <param name="condition">Condition under which the instances are to be obtained</param>
    '/// <param name="SelectedProperties">Array of class property names to be returned</param>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ScheduledJobCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' condition becomes the WHERE text and selectedProperties the column list of the WQL
        ' SELECT; Nothing for either means no filter or all properties.
        Dim ObjectSearcher As Management.ManagementObjectSearcher = New Management.ManagementObjectSearcher(mgmtScope, New Management.SelectQuery(CreatedClassName, condition, selectedProperties))
        Dim enumOptions As Management.EnumerationOptions = New Management.EnumerationOptions
        ' This overload always sets its own options; it has no parameter for them.
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New ScheduledJobCollection(ObjectSearcher.Get)
    End Function

#End Region

#Region "GetInstance() overloads.  Use the GetInstances() overloads to return collections"

#Region "GetInstance by single primary key method overloads"

    '/// CreateInstance is not to be copied in the code as there is no 
    '/// way to know the KEY values to be set to avoid conflict.
    <ComponentModel.Browsable(True)> _
    Public Shared Function CreateInstance() As ScheduledJob
        Dim mgmtPath As Management.ManagementPath
        Dim mgmtScope As Management.ManagementScope = Nothing

        If (statMgmtScope Is Nothing) Then
            mgmtScope = New Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If

        mgmtPath = New System.Management.ManagementPath(CreatedClassName)
        ' The new instance exists only in memory until CommitObject calls Put, and its JobId key
        ' is unset.
        Return New ScheduledJob(New Management.ManagementClass(mgmtScope, mgmtPath, Nothing).CreateInstance())
    End Function

#End Region

#End Region

#Region "Instance Methods"

    '/// Method for deleting the instance.
    <ComponentModel.Browsable(True)> _
    Public Sub Delete()
        ' This deletes through ManagementObject.Delete rather than the class's Delete method, so
        ' no return code is seen. It needs a bound instance, because PrivateLateBoundObject is
        ' Nothing for an embedded object.
        PrivateLateBoundObject.Delete()
    End Sub

#End Region

#Region "Static Invoke class methods"


    '/// This method sends a request to the scheduler to create a scheduled job. A successful return implies that the scheduler has accepted the job. On successful return, the only background operation possibly still in process is the scheduling of the next event epoch.
    Public Shared Function Create(ByVal Command As String, ByVal DaysOfMonth As UInt32, ByVal DaysOfWeek As UInt32, ByVal InteractWithDesktop As Boolean, ByVal RunRepeatedly As Boolean, ByVal StartTime As DateTime, ByRef JobId As UInt32) As UInt32
        Dim IsMethodStatic As Boolean = True
        If (IsMethodStatic = True) Then
            Dim mgmtClass As System.Management.ManagementClass
            Dim inParams As System.Management.ManagementBaseObject = Nothing

            '/// Variables holding return values.
            Dim outParams As System.Management.ManagementBaseObject

            Dim mgmtPath As New System.Management.ManagementPath(CreatedClassName)
            ' StaticScope is used exactly as set; unlike GetInstances and CreateInstance, this
            ' method builds no root\CimV2 scope when StaticScope is Nothing.
            mgmtClass = New System.Management.ManagementClass(statMgmtScope, mgmtPath, Nothing)

            '/// Get an input parameters object for this method
            inParams = mgmtClass.GetMethodParameters("Create")

            '/// Fill in input parameter values
            inParams("Command") = Command
            ' DaysOfMonth is a bit mask laid out as in DaysOfMonthValues: day n is bit n-1, so the
            ' 1st and the 15th are 1 + 16384 = 16385.
            inParams("DaysOfMonth") = DaysOfMonth
            ' DaysOfWeek is a bit mask laid out as in DaysOfWeekValues: Monday, Wednesday and
            ' Friday are 1 + 4 + 16 = 21.
            inParams("DaysOfWeek") = DaysOfWeek
            inParams("InteractWithDesktop") = InteractWithDesktop
            inParams("RunRepeatedly") = RunRepeatedly
            ' The method parameter takes a DMTF string, so the DateTime is converted with this
            ' machine's offset; the year, month and day digits are written as well.
            inParams("StartTime") = ScheduledJob.ToDmtfDateTime(StartTime)

            '/// Execute the method and obtain the return values.
            outParams = mgmtClass.InvokeMethod("Create", inParams, Nothing)
            ' JobId is an output parameter filled by the call; Convert.ToUInt32 turns a null value
            ' into 0.
            JobId = Convert.ToUInt32(outParams.Properties("JobId").Value)
            ' The method's ReturnValue is passed back unchanged for the caller to check; a nonzero
            ' value raises no exception here.
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            JobId = 0
            Return 0
        End If
    End Function
#End Region

#Region "Non-Static Invoke class methods"


    '/// This method sends a request to the scheduler to delete the job for the given JobId.
    Public Function Delete0() As UInt32
        ' Only a bound instance can run the WMI Delete method; an embedded object returns 0
        ' without making any call.
        If isEmbedded = False Then
            '/// Variables holding return values.
            Dim outParams As System.Management.ManagementBaseObject

            Dim inParams As System.Management.ManagementBaseObject = Nothing

            ' The Delete method takes no arguments, so inParams stays Nothing.
            outParams = PrivateLateBoundObject.InvokeMethod("Delete", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return 0
        End If
    End Function

#End Region

#End Region

    ''' <summary>
    ''' Wraps a ManagementObjectCollection and hands out ScheduledJob wrappers instead of raw
    ''' ManagementObjects.
    ''' </summary>
    Public Class ScheduledJobCollection
        Implements ICollection

        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

        '/// Various properties and function supported by
        '/// collection classes.

        <Browsable(False)> _
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property

        <Browsable(False)> _
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property

        <Browsable(False)> _
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Locking uses this wrapper, not the inner collection.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To index + ObjectCollection.Count - 1
                ' The raw objects copied in are replaced in place by ScheduledJob wrappers, so the
                ' target array must accept ScheduledJob elements.
                array.SetValue(New ScheduledJob(CType(array.GetValue(nCtr), Management.ManagementObject)), nCtr)
            Next nCtr
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New ScheduledJobEnumerator(ObjectCollection.GetEnumerator)
        End Function

        '/// An enumerator, using which you can enumerate the instances of the class.
        Public Class ScheduledJobEnumerator
            Implements IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

#Region "Functions for enumerators"

            '/// Various enumerator functions.

            <Browsable(False)> _
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads never return
                    ' the same reference.
                    Return New ScheduledJob(CType(ObjectEnumerator.Current, Management.ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub

#End Region


        End Class
    End Class

    '/// Helper class to output appropriate empty strings when a property value is null.
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter

        '/// Base converter that will do the standard conversions for us.
        Private baseConverter As System.ComponentModel.TypeConverter

        '/// Class constructor.
        Public Sub New(ByVal baseType As Type)
            MyBase.New()
            ' The designer passes the property's type here, so the base converter is the one for
            ' UInt32, Boolean, DateTime or the enum.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub

        '/// 1. Define if we can do the requested conversion. We just pass
        '/// through.
        Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function

        '/// 2. Define if we can convert directly to the destination value.
        Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function

        '/// 3. This does the actual conversion from the object to the
        '/// requested value.
        Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function

        '/// 4. Convert values from the source to the destination for the conversion.
        '/// An empty string is returned when the property value is not to be serialized.
        Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' The property's ShouldSerialize method decides: a null WMI value shows as an empty
            ' string. Without a context there is nothing to ask, and the base conversion runs.
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function

        '/// 5. Create a new object given the information in a dictionary. We just
        '/// pass through.
        Public Overloads Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function

        '/// 6. Define if changing values will create a new instance. We just pass
        '/// through.
        Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function

        '/// 7. Get the properties for an object of this type. We just pass through.
        Public Overloads Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function

        '/// 8. Define if this converter supports properties or not. We just pass
        '/// through.
        Public Overloads Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function

        '/// 9. Gets a collection of standard values. We just pass through.
        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function

        '/// 10. Define if the list from (9) is an exclusive list.  We just pass
        '/// through.
        Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function

        '/// 11. Define if this object supports a standard set of values that can
        '/// be picked from a list. We just pass through.
        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
    End Class

    '/// Embedded class to represent the system properties of the object.
    <ComponentModel.TypeConverter(GetType(ComponentModel.ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        Private PrivateLateBoundObject As Management.ManagementBaseObject

        ''' <summary>
        ''' Reads the double-underscore system properties straight from the object it is given, so
        ''' its values follow that object.
        ''' </summary>
        Public Sub New(ByVal ManagedObject As Management.ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                Return CInt(PrivateLateBoundObject("__GENUS"))
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CStr(PrivateLateBoundObject("__CLASS"))
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CStr(PrivateLateBoundObject("__SUPERCLASS"))
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CStr(PrivateLateBoundObject("__DYNASTY"))
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CStr(PrivateLateBoundObject("__RELPATH"))
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CInt(PrivateLateBoundObject("__PROPERTY_COUNT"))
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CStr(PrivateLateBoundObject("__SERVER"))
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CStr(PrivateLateBoundObject("__NAMESPACE"))
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CStr(PrivateLateBoundObject("__PATH"))
            End Get
        End Property
    End Class


    ''' <summary>
    ''' There is one bit per day: day n is 2^(n-1), so day 10 is 512 and Val_31 is 2^30.
    ''' </summary>
    Public Enum DaysOfMonthValues
        Val_1 = 1
        Val_2 = 2
        Val_3 = 4
        Val_4 = 8
        Val_5 = 16
        Val_6 = 32
        Val_7 = 64
        Val_8 = 128
        Val_9 = 256
        Val_10 = 512
        Val_11 = 1024
        Val_12 = 2048
        Val_13 = 4096
        Val_14 = 8192
        Val_15 = 16384
        Val_16 = 32768
        Val_17 = 65536
        Val_18 = 131072
        Val_19 = 262144
        Val_20 = 524288
        Val_21 = 1048576
        Val_22 = 2097152
        Val_23 = 4194304
        Val_24 = 8388608
        Val_25 = 16777216
        Val_26 = 33554432
        Val_27 = 67108864
        Val_28 = 134217728
        Val_29 = 268435456
        Val_30 = 536870912
        Val_31 = 1073741824
    End Enum

    ''' <summary>
    ''' Monday is the lowest bit; Saturday and Sunday together are 32 + 64 = 96.
    ''' </summary>
    Public Enum DaysOfWeekValues
        Monday = 1
        Tuesday = 2
        Wednesday = 4
        Thursday = 8
        Friday = 16
        Saturday = 32
        Sunday = 64
    End Enum

End Class 'ScheduledJob
