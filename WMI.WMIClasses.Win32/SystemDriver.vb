' Wraps one instance of the WMI class Win32_SystemDriver in the root\CimV2 namespace as a
' component that designers and property grids can show. The wrapper is bound either to a live
' ManagementObject or, in embedded mode, to a plain ManagementBaseObject. Constructors first check
' that the target is of that class or derives from it, then point curObj at it, and every property
' getter reads its value from curObj by name. Method wrappers such as StartService and Change call
' InvokeMethod on the live object and return its ReturnValue. Shared GetInstances overloads query
' WMI and return a SystemDriverCollection that wraps each result only as it is enumerated, while
' ToDateTime and ToDmtfDateTime convert between DMTF datetime strings and Date values.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

''' <summary>
''' Keeps two fields that point at the same WMI data. PrivateLateBoundObject is set only when the
''' wrapper is built from a path or a ManagementObject, while curObj is set by every constructor and
''' is what all property reads go through. isEmbedded records which case applies, and most members
''' that need a live, addressable object test it first. Property values are never cached here, so
''' each getter reflects whatever the underlying object holds at the moment it is read.
''' </summary>
Public Class SystemDriver
    Inherits System.ComponentModel.Component

    'Private system management properties
    Private PrivateSystemProperties As ManagementSystemProperties

    'Private management object
    Private PrivateLateBoundObject As System.Management.ManagementObject

    'Member variable to store the 'automatic commit' behavior for the class.
    Private AutoCommitProp As Boolean

    'Private variable to hold the embedded property representing the instance.
    Private embeddedObj As System.Management.ManagementBaseObject

    'The current WMI object used
    Private curObj As System.Management.ManagementBaseObject

    'Flag indicating if the object is an embedded object.
    Private isEmbedded As Boolean

    'Namespace and class name of the wrapped WMI class.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    ''' <summary>
    ''' CreateInstance reads these two shared fields. ConstructPath, OriginatingNamespace and
    ''' GetInstances repeat the same namespace and class name as literals, so changing the target
    ''' class means changing all of those places. CreatedClassName is also the fallback that
    ''' ManagementClassName returns before curObj is set, or when the object reports no class.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_SystemDriver"

    'Scope shared by all instances unless a separate scope is specified.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    'Below are different overloaded constructors to initialize an instance of the class
    'with a WMI object.
    Public Sub New()
        ' Passes no scope, path or options. Because path is Nothing the class check is skipped,
        ' and the ManagementObject that is created stays unbound until a Path is assigned.
        Me.New(Nothing, Nothing, Nothing)
    End Sub

    'Construct class from a path passed in
    Public Sub New(ByVal keyName As String)
        ' keyName is the value of the Name key. ConstructPath turns it into a full object path,
        ' which then goes through the same class check as any other path. This overload uses the
        ' default scope, not StaticScope.
        Me.New(Nothing, New System.Management.ManagementPath(ConstructPath(keyName)), Nothing)
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyName As String)
        ' Same as the key-only overload, except that the path is bound through the given scope; a
        ' Nothing scope is passed on to ManagementObject unchanged.
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyName)), Nothing)
    End Sub

    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' The path-only overloads all delegate to the three-argument constructor, passing Nothing
        ' for each part they do not take.
        Me.New(Nothing, path, getOptions)
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub

    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub

    ''' <summary>
    ''' Every path-based overload ends up here. The class check runs before curObj is set, so
    ''' ManagementClassName falls back to the constant Win32_SystemDriver. A path that names that
    ''' class passes at once; any other class name makes CheckIfProperClass bind the path and
    ''' inspect the object's __CLASS and __DERIVATION, which requires WMI to retrieve the instance.
    ''' StaticScope is not consulted, so a Nothing mgmtScope reaches ManagementObject as Nothing.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        AutoCommitProp = True
        isEmbedded = False
        If ((Not (path) Is Nothing) _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' The system-properties helper is built over the same object reference, so its readings of
        ' __PATH, __CLASS and similar values follow this instance.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    'Construct class from an existing WMI object.
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        AutoCommitProp = True
        isEmbedded = False
        ' Overload resolution picks this constructor for any argument whose static type is
        ' ManagementObject. That includes the results of ManagementClass.CreateInstance and of
        ' collection enumeration, so those wrappers are never embedded. The object is accepted if
        ' its __CLASS, or any entry of its __DERIVATION list, equals the class name, ignoring
        ' case.
        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New()
        AutoCommitProp = True
        isEmbedded = False
        ' Runs only when the argument's static type is ManagementBaseObject.
        ' PrivateLateBoundObject stays Nothing, so Scope and Path read as Nothing and their
        ' setters ignore values. CommitObject does nothing, and the method wrappers return 0
        ' without calling WMI. Only the property getters, which read curObj, behave as they do for
        ' a bound wrapper.
        If (CheckIfProperClass(theObject) = True) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    'Property returns the namespace of the WMI class.
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property OriginatingNamespace() As String
        Get
            ' Always returns the constant namespace; it does not reflect another scope that the
            ' object may actually be bound to.
            Return "root\CimV2"
        End Get
    End Property

    'Property returns the class name of the WMI class.
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the constant class name and replaces it with the object's own __CLASS
            ' when curObj exists and has a class path. A wrapper over a derived class therefore
            ' reports the derived name. An empty or missing __CLASS falls back to the constant.
            ' CheckIfProperClass compares against this value, which is why the Path setter checks
            ' a new path against the class of the currently bound object.
            Dim strRet As String = CreatedClassName
            If ((Not (curObj) Is Nothing) _
                        AndAlso (Not (curObj.ClassPath) Is Nothing)) Then
                strRet = CStr(curObj("__CLASS"))
                If ((strRet Is Nothing) _
                            OrElse (strRet = String.Empty)) Then
                    strRet = CreatedClassName
                End If
            End If
            Return strRet
        End Get
    End Property

    'Property pointing to an embedded object to get system properties of the
    'WMI object.
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    'Property returning the underlying lateBound object.
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns curObj: the bound ManagementObject, or in embedded mode the base object that
            ' was passed in. Callers can use it to read properties this class does not wrap, or to
            ' change values before CommitObject.
            Return curObj
        End Get
    End Property

    'Property returns the scope of this object.
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded wrapper has no ManagementObject and therefore no scope, so Nothing is
            ' returned here and the setter silently ignores the value.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    'Property for getting and setting the AutoCommit behavior.
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    'Property for getting and setting the WMI namespace path for this instance
    <System.ComponentModel.Browsable(True)> _
    Property Path() As System.Management.ManagementPath
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementPath)
            ' The new path is validated before it is assigned, so a path to another class raises
            ' ArgumentException and leaves the old path in place. The comparison uses
            ' ManagementClassName, which at this point comes from the bound object. A non-matching
            ' name makes CheckIfProperClass bind the new path with the default scope so it can
            ' read the path's derivation.
            If (isEmbedded = False) Then
                'Check if this new path is for the same class
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    'Static property to hold scope information to be used by any instance of the class,
    'unless a separate scope is specified.
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared by every instance and thread. GetInstances and CreateInstance fall back to it
            ' when they are given no scope; if it is Nothing, they build a new scope on root\CimV2
            ' on each call. The constructors never read it.
            Return statMgmtScope
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            statMgmtScope = value
        End Set
    End Property

    ''' <summary>
    ''' Pairs with AcceptPause. The typed getter cannot return null for a Boolean, so this flag is
    ''' the only way to tell a missing WMI value from False. ShouldSerializeAcceptPause uses it to
    ''' decide whether designers show a value.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property IsAcceptPauseNull() As Boolean
        Get
            If (curObj("AcceptPause") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <System.ComponentModel.Description("The AcceptPause property indicates whether the service can be paused." & Global.Microsoft.VisualBasic.ChrW(10) & "Values: TRUE or FALSE. A value of TRUE indicates the service can be paused.")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
    ReadOnly Property AcceptPause() As Boolean
        Get
            ' A null value comes back as False, the default of Boolean. Because the TypeConverter
            ' attribute routes display through WMIValueTypeConverter, a property grid shows that
            ' null as an empty string rather than False.
            If (curObj("AcceptPause") Is Nothing) Then
                Return CType(Nothing, Boolean)
            Else
                Return CType(curObj("AcceptPause"), Boolean)
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property IsAcceptStopNull() As Boolean
        Get
            ' Same null test as IsAcceptPauseNull, applied to AcceptStop; it feeds
            ' ShouldSerializeAcceptStop.
            If (curObj("AcceptStop") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("The AcceptStop property indicates whether the service can be stopped." & Global.Microsoft.VisualBasic.ChrW(10) & "Values: TRUE or FALSE. A value of TRUE indicates the service can be stopped.")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
    ReadOnly Property AcceptStop() As Boolean
        Get
            ' Returns False both for a null value and for a real False; IsAcceptStopNull tells the
            ' two apart.
            If (curObj("AcceptStop") Is Nothing) Then
                Return CType(Nothing, Boolean)
            Else
                Return CType(curObj("AcceptStop"), Boolean)
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("The Caption property is a short textual description (one-line string) of the object.")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property Caption() As String
        Get
            ' String properties need no Is...Null partner: CType of a null WMI value gives
            ' Nothing, and callers can test for that directly.
            Return CType(curObj("Caption"), String)
        End Get
    End Property

    <System.ComponentModel.Description("CreationClassName indicates the name of the class or the subclass used in the creation of " & _
            "an instance. When used with the other key properties of this class, this property allows all" & _
            " instances of this class and its subclasses to be uniquely identified.")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property CreationClassName() As String
        Get
            Return CType(curObj("CreationClassName"), String)
        End Get
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("The Description property provides a textual description of the object. ")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property IsDesktopInteractNull() As Boolean
        Get
            ' Lets callers and ShouldSerializeDesktopInteract tell a missing DesktopInteract value
            ' from False.
            If (curObj("DesktopInteract") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("The DesktopInteract property indicates whether the service can create or communicate" & _
            " with windows on the desktop." & Global.Microsoft.VisualBasic.ChrW(10) & "Values: TRUE or FALSE. A value of TRUE indicates the service can create or commu" & _
            "nicate with windows on the desktop.")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
    ReadOnly Property DesktopInteract() As Boolean
        Get
            ' Null reads as False, following the same pattern as AcceptPause.
            If (curObj("DesktopInteract") Is Nothing) Then
                Return CType(Nothing, Boolean)
            Else
                Return CType(curObj("DesktopInteract"), Boolean)
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("The DisplayName property indicates the display name of the service. This string has " & _
            "a maximum length of 256 characters. The name is case-preserved in the Service Con" & _
            "trol Manager. DisplayName comparisons are always case-insensitive. " & Global.Microsoft.VisualBasic.ChrW(10) & "Constraints" & _
            ": Accepts the same value as the Name property." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: Atdisk.")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property DisplayName() As String
        Get
            Return CType(curObj("DisplayName"), String)
        End Get
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("If this service fails to start during startup, the ErrorControl property specifies th" & _
            "e severity of the error. The value indicates the action taken by the startup pro" & _
            "gram if failure occurs. All errors are logged by the computer system. The compute" & _
            "r system does not notify the user of ""Ignore"" errors. With ""Normal"" errors the user" & _
            " is notified. With ""Severe"" errors, the system is restarted with the last-known-go" & _
            "od configuration. Finally, on""Critical"" errors the system attempts to restart wit" & _
            "h a good configuration.")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property ErrorControl() As String
        Get
            ' ErrorControl is read back as a string, although Change and Create accept it as a
            ' Byte input.
            Return CType(curObj("ErrorControl"), String)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property IsExitCodeNull() As Boolean
        Get
            ' Distinguishes a missing ExitCode from a real 0, which the typed getter cannot do.
            If (curObj("ExitCode") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("The ExitCode property specifies a Win32 error code defining any problems encountered " & _
            "in starting or stopping the service. This property is set to ERROR_SERVICE_SPECIF" & _
            "IC_ERROR (1066) when the error is unique to the service represented by this class" & _
            ", and information about the error is available in the ServiceSpecificExitCode mem" & _
            "ber. The service sets this value to NO_ERROR when running, and again upon normal " & _
            "termination.")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
    ReadOnly Property ExitCode() As UInt32
        Get
            ' A null ExitCode reads as 0. DirectCast requires the boxed value to be exactly
            ' UInt32, which is the type System.Management gives WMI uint32 properties; any other
            ' boxed type would raise InvalidCastException.
            If (curObj("ExitCode") Is Nothing) Then
                Return CType(Nothing, UInt32)
            Else
                Return DirectCast(curObj("ExitCode"), UInt32)
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property IsInstallDateNull() As Boolean
        Get
            ' Used by ShouldSerializeInstallDate so that a missing install date shows blank
            ' instead of the default Date.
            If (curObj("InstallDate") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <System.ComponentModel.Description("The InstallDate property is datetime value indicating when the object was installed. " & _
            "A lack of a value does not indicate that the object is not installed.")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
    ReadOnly Property InstallDate() As Date
        Get
            ' WMI supplies InstallDate as a DMTF datetime string, and ToDateTime parses it into
            ' local time. A malformed string therefore makes this getter throw
            ' ArgumentOutOfRangeException. A null value yields the default Date, which cannot be
            ' told from a real value without checking IsInstallDateNull.
            If (Not (curObj("InstallDate")) Is Nothing) Then
                Return ToDateTime(CType(curObj("InstallDate"), String))
            Else
                Return CType(Nothing, Date)
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("The Name property uniquely identifies the service and provides an indication of the " & _
            "functionality that is managed. This functionality is described in more detail in " & _
            "the object's Description property. ")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property Name() As String
        Get
            ' Name is the key that ConstructPath puts into the object path, so a wrapper built
            ' from a key string reads the same key back here from the WMI instance.
            Return CType(curObj("Name"), String)
        End Get
    End Property

    <System.ComponentModel.Description("The PathName property contains the fully qualified path to the service binary file th" & _
            "at implements the service." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: \SystemRoot\System32\drivers\afd.sys")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(True)> _
    ReadOnly Property PathName() As String
        Get
            Return CType(curObj("PathName"), String)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property IsServiceSpecificExitCodeNull() As Boolean
        Get
            ' Distinguishes a missing ServiceSpecificExitCode from a real 0.
            If (curObj("ServiceSpecificExitCode") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.Description("The ServiceSpecificExitCode property specifies a service-specific error code for erro" & _
            "rs that occur while the service is either starting or stopping. The exit codes ar" & _
            "e defined by the service represented by this class. This value is only set when t" & _
            "he ExitCodeproperty value is ERROR_SERVICE_SPECIFIC_ERROR, 1066.")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(True)> _
    ReadOnly Property ServiceSpecificExitCode() As UInt32
        Get
            ' Follows the ExitCode pattern: 0 for null, and DirectCast to UInt32 otherwise.
            If (curObj("ServiceSpecificExitCode") Is Nothing) Then
                Return CType(Nothing, UInt32)
            Else
                Return DirectCast(curObj("ServiceSpecificExitCode"), UInt32)
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("The ServiceType property supplies the type of service provided to calling processes.")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property ServiceType() As String
        Get
            ' ServiceType is read back as a string, although Change and Create accept it as a Byte
            ' input.
            Return CType(curObj("ServiceType"), String)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property IsStartedNull() As Boolean
        Get
            ' Distinguishes a missing Started value from False.
            If (curObj("Started") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <System.ComponentModel.Description("Started is a boolean indicating whether the service has been started (TRUE), or stopp" & _
            "ed (FALSE).")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property Started() As Boolean
        Get
            ' Null reads as False, so a driver whose state is unknown looks the same as a stopped
            ' one unless IsStartedNull is checked.
            If (curObj("Started") Is Nothing) Then
                Return CType(Nothing, Boolean)
            Else
                Return CType(curObj("Started"), Boolean)
            End If
        End Get
    End Property

    <System.ComponentModel.Description("The StartMode property indicates the start mode of the Win32 base service. ""Boot"" speci" & _
            "fies a device driver started by the operating system loader. This value is valid" & _
            " only for driver services. ""System"" specifies a device driver started by the IoIni" & _
            "tSystem function. This value is valid only for driver services. ""Automatic"" speci" & _
            "fies a service to be started automatically by the service control manager during" & _
            " system startup. ""Manual"" specifies a service to be started by the service contro" & _
            "l manager when a process calls the StartService function. ""Disabled"" specifies a s" & _
            "ervice that can no longer be started.")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property StartMode() As String
        Get
            Return CType(curObj("StartMode"), String)
        End Get
    End Property

    <System.ComponentModel.Description("The StartName property indicates the account name under which the service runs. Depend" & _
            "ing on the service type, the account name may be in the form of ""DomainName\Usern" & _
            "ame"".  The service process will be logged using one of these two forms when it r" & _
            "uns. If the account belongs to the built-in domain, "".\Username"" can be specified" & _
            ". If NULL is specified, the service will be logged on as the LocalSystem account" & _
            ". For kernel or system level drivers, StartName contains the driver object name " & _
            "(that is, \FileSystem\Rdr or \Driver\Xns) which the input and output (I/O) syste" & _
            "m uses to load the device driver. Additionally, if NULL is specified, the driver" & _
            " runs with a default object name created by the I/O system based on the service n" & _
            "ame." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: DWDOM\Admin.")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(True)> _
    ReadOnly Property StartName() As String
        Get
            Return CType(curObj("StartName"), String)
        End Get
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("The State property indicates the current state of the base service.")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property State() As String
        Get
            Return CType(curObj("State"), String)
        End Get
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("The Status property is a string indicating the current status of the object. Variou" & _
            "s operational and non-operational statuses can be defined. Operational statuses " & _
            "are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be" & _
            " functioning properly but predicting a failure in the near future. An example is" & _
            " a SMART-enabled hard drive. Non-operational statuses can also be specified. Thes" & _
            "e are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could" & _
            " apply during mirror-resilvering of a disk, reload of a user permissions list, or" & _
            " other administrative work. Not all such work is on-line, yet the managed elemen" & _
            "t is neither ""OK"" nor in one of the other states.")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"), String)
        End Get
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("The scoping System's CreationClassName. ")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property SystemCreationClassName() As String
        Get
            Return CType(curObj("SystemCreationClassName"), String)
        End Get
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("The name of the system that hosts this service")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property SystemName() As String
        Get
            Return CType(curObj("SystemName"), String)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property IsTagIdNull() As Boolean
        Get
            ' Distinguishes a missing TagId from a real 0.
            If (curObj("TagId") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
    <System.ComponentModel.Description("The TagId property specifies a unique tag value for this service in the group. A valu" & _
            "e of 0 indicates that the service has not been assigned a tag. A tag can be used " & _
            "for ordering service startup within a load order group by specifying a tag order " & _
            "vector in the registry located at: HKEY_LOCAL_MACHINE\System\CurrentControlSet\Co" & _
            "ntrol\GroupOrderList. Tags are only evaluated for Kernel Driver and File System " & _
            "Driver start type services that have ""Boot"" or ""System"" start modes.")> _
    ReadOnly Property TagId() As UInt32
        Get
            ' Returns 0 both for a null value and for a real 0; IsTagIdNull separates the two
            ' cases.
            If (curObj("TagId") Is Nothing) Then
                Return CType(Nothing, UInt32)
            Else
                Return DirectCast(curObj("TagId"), UInt32)
            End If
        End Get
    End Property

    ''' <summary>
    '''  Checks that the given path refers to an object of this WMI class.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' A fast path compares the class name written in the path, ignoring case under the
        ' invariant culture, without contacting WMI. Otherwise the path is bound to a new
        ' ManagementObject, and the object overload decides by reading that object's system
        ' properties. That overload accepts derived classes, but it needs the instance to be
        ' retrieved from WMI.
        If ((Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ''' <summary>
    '''  Checks that the given object is of this WMI class or derives from it.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' Accepts the object when its __CLASS matches the expected name, or when any entry in
        ' __DERIVATION, its list of ancestor classes, matches. An instance of a subclass whose
        ' derivation contains Win32_SystemDriver is therefore accepted. All comparisons ignore
        ' case under the invariant culture. When nothing matches, or __DERIVATION is absent, the
        ' result is False, and every caller then raises ArgumentException.
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' The array is read as System.Array and each entry is converted with CStr, so the loop
            ' does not depend on the element type of the array WMI returns.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                For count = 0 To (parentClasses.Length - 1)
                    If (String.Compare(CStr(parentClasses.GetValue(count)), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                Next count
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Indicates whether the AcceptPause property has a value to serialize.
    ''' </summary>
    Private Function ShouldSerializeAcceptPause() As Boolean
        ' The component model finds this method through the ShouldSerialize naming convention for
        ' AcceptPause. When it returns False, the PropertyDescriptor reports ShouldSerializeValue
        ' as False, and WMIValueTypeConverter.ConvertTo then renders the property as an empty
        ' string.
        If (IsAcceptPauseNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Indicates whether the AcceptStop property has a value to serialize.
    ''' </summary>
    Private Function ShouldSerializeAcceptStop() As Boolean
        ' Same convention for AcceptStop: True exactly when WMI holds a value.
        If (IsAcceptStopNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Indicates whether the DesktopInteract property has a value to serialize.
    ''' </summary>
    Private Function ShouldSerializeDesktopInteract() As Boolean
        ' Same convention for DesktopInteract.
        If (IsDesktopInteractNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Indicates whether the ExitCode property has a value to serialize.
    ''' </summary>
    Private Function ShouldSerializeExitCode() As Boolean
        ' Same convention for ExitCode, so a null exit code shows blank instead of 0.
        If (IsExitCodeNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Parses a 25-character DMTF datetime laid out as yyyymmddHHMMSS.mmmmmmsUUU. The date and time
    ''' fields start at offsets 0, 4, 6, 8, 10 and 12, six microsecond digits start at 15, the sign
    ''' is at 21, and a UTC offset in minutes occupies 22 to 24. A field written entirely as
    ''' asterisks keeps the default of an empty Date, so a wildcard year stays 1 and a wildcard hour
    ''' stays 0. The result is shifted into the local time zone unless the offset is also asterisks.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As Date
        Dim initializer As Date = New Date
        Dim nullDate As Date = New DateTime
        Dim year As Integer = initializer.Year
        Dim month As Integer = initializer.Month
        Dim day As Integer = initializer.Day
        Dim hour As Integer = initializer.Hour
        Dim minute As Integer = initializer.Minute
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim datetime1 As System.DateTime = nullDate
        Dim tempString As String = String.Empty
        ' Nothing, an empty string and any length other than 25 all raise the same
        ' ArgumentOutOfRangeException, before any parsing is attempted.
        If (dmtf Is Nothing) Then
            Throw New ArgumentOutOfRangeException()
        End If
        If (dmtf.Length = 0) Then
            Throw New ArgumentOutOfRangeException()
        End If
        If (dmtf.Length <> 25) Then
            Throw New ArgumentOutOfRangeException()
        End If
        Try
            ' Each field is parsed on its own, so a mix such as a known year with a wildcard month
            ' is accepted. The period at offset 14 is skipped over rather than checked.
            tempString = dmtf.Substring(0, 4)
            If ("****" <> tempString) Then
                year = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(4, 2)
            If ("**" <> tempString) Then
                month = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(6, 2)
            If ("**" <> tempString) Then
                day = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(8, 2)
            If ("**" <> tempString) Then
                hour = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(10, 2)
            If ("**" <> tempString) Then
                minute = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(12, 2)
            If ("**" <> tempString) Then
                second = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(15, 6)
            If ("******" <> tempString) Then
                ' Microseconds become ticks by multiplying by TicksPerMillisecond \ 1000, which is
                ' 10. For example, 123456 microseconds give 1,234,560 ticks, which are added after
                ' the whole seconds have been set.
                ticks = (Int64.Parse(tempString) * (TimeSpan.TicksPerMillisecond \ 1000))
            End If
            ' Int32.Parse accepts a leading minus sign, so a two-character field such as -1 parses
            ' successfully; this check turns any negative field into an error.
            If ((((((((year < 0) _
                OrElse (month < 0)) _
                OrElse (day < 0)) _
                OrElse (hour < 0)) _
                OrElse (minute < 0)) _
                OrElse (minute < 0)) _
                OrElse (second < 0)) _
                OrElse (ticks < 0)) Then
                Throw New ArgumentOutOfRangeException()
            End If
        Catch e As Exception
            e = e
            ' Any parse failure, including a FormatException from non-digit text, is reported as
            ' ArgumentOutOfRangeException, and the original exception is not kept.
            Throw New ArgumentOutOfRangeException()
        End Try
        ' Values that are out of range, such as month 13 or day 31 in a 30-day month, are rejected
        ' here by the DateTime constructor. This line is outside the Try, but the constructor
        ' raises ArgumentOutOfRangeException as well.
        datetime1 = New System.DateTime(year, month, day, hour, minute, second, 0)
        datetime1 = datetime1.AddTicks(ticks)
        ' The local offset is taken for the parsed wall-clock time before any shift is applied, so
        ' it follows daylight saving for that moment.
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(datetime1)
        Dim diff As Integer = 0
        Dim diffToAdd As Long = 0
        Dim convertToMinutes As Long = (tickOffset.Ticks \ TimeSpan.TicksPerMinute)
        ' Only the three offset digits are tested for asterisks. When they are not asterisks,
        ' offsets 21 to 24 are parsed together with the sign. diffToAdd is the local offset minus
        ' the string's offset: with a string offset of -300 and a local offset of +60, 360 minutes
        ' are added, which moves the stated time into local time. When the two offsets match,
        ' nothing changes.
        tempString = dmtf.Substring(22, 3)
        If ("***" <> tempString) Then
            tempString = dmtf.Substring(21, 4)
            Try
                diff = Int32.Parse(tempString)
            Catch e As Exception
                e = e
                Throw New ArgumentOutOfRangeException()
            End Try
            diffToAdd = (convertToMinutes - diff)
            datetime1 = datetime1.AddMinutes(CType(diffToAdd, Double))
        End If
        Return datetime1
    End Function

    ''' <summary>
    ''' Builds the 25-character DMTF form that ToDateTime reads, using the local time zone's offset
    ''' at the given moment. The date is written as it stands: year, month, day, hour, minute and
    ''' second, zero-padded, followed by the microseconds and a signed three-digit offset. An offset
    ''' beyond 999 minutes in either direction does not fit in three digits, so in that case the
    ''' date is converted to universal time and the offset is written as +000.
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As Date) As String
        Dim utcString As String = String.Empty
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim convertToMinutes As Long = (tickOffset.Ticks \ TimeSpan.TicksPerMinute)
        Dim dmtfDateTime As String
        If (Math.Abs(convertToMinutes) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            ' A positive offset of 330 minutes gives +330, and zero gives +000. For a negative
            ' offset the minus sign is stripped from the text and added back after padding: -60
            ' becomes the text -60, then 60, then 060, which gives -060.
            If (tickOffset.Ticks >= 0) Then
                utcString = ("+" _
                            + (tickOffset.Ticks \ TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c))
            Else
                Dim strTemp As String = convertToMinutes.ToString
                utcString = ("-" _
                            + strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c))
            End If
        End If
        ' The year is padded to four digits so that years below 1000 keep the fixed width; the six
        ' date and time pieces together give 14 digits before the period.
        dmtfDateTime = [date].Year.ToString.PadLeft(4, "0"c)
        dmtfDateTime = dmtfDateTime + [date].Month.ToString.PadLeft(2, "0"c)
        dmtfDateTime = dmtfDateTime + [date].Day.ToString.PadLeft(2, "0"c)
        dmtfDateTime = dmtfDateTime + [date].Hour.ToString.PadLeft(2, "0"c)
        dmtfDateTime = dmtfDateTime + [date].Minute.ToString.PadLeft(2, "0"c)
        dmtfDateTime = dmtfDateTime + [date].Second.ToString.PadLeft(2, "0"c)
        dmtfDateTime = dmtfDateTime + "."
        Dim initializer1 As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' This is the fraction of the second in microseconds: ticks past the whole second
        ' times 1000, divided by TicksPerMillisecond, i.e. ticks / 10. "\" is integer
        ' division, so sub-microsecond ticks are dropped: 1,234,567 ticks give 123456 and
        ' 5,000,000 ticks give 500000.
        Dim microsec As Long = ((([date].Ticks - initializer1.Ticks) * 1000) _
                    \ TimeSpan.TicksPerMillisecond)
        Dim strMicrosec As String = microsec.ToString
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        ' The microsecond text is left-padded to six digits, so 7 microseconds become 000007,
        ' which keeps the 25-character layout that ToDateTime checks.
        dmtfDateTime = dmtfDateTime + strMicrosec.PadLeft(6, "0"c)
        dmtfDateTime = dmtfDateTime + utcString
        Return dmtfDateTime
    End Function

    ''' <summary>
    ''' Indicates whether the InstallDate property has a value to serialize.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        ' Same ShouldSerialize convention for InstallDate, so a null install date is not shown as
        ' the default Date.
        If (IsInstallDateNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Indicates whether the ServiceSpecificExitCode property has a value to serialize.
    ''' </summary>
    Private Function ShouldSerializeServiceSpecificExitCode() As Boolean
        ' Same convention for ServiceSpecificExitCode.
        If (IsServiceSpecificExitCodeNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Indicates whether the Started property has a value to serialize.
    ''' </summary>
    Private Function ShouldSerializeStarted() As Boolean
        ' Same convention for Started.
        If (IsStartedNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Indicates whether the TagId property has a value to serialize.
    ''' </summary>
    Private Function ShouldSerializeTagId() As Boolean
        ' Same convention for TagId.
        If (IsTagIdNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Commits object to the WMI database.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Sub CommitObject()
        ' Writes the object's current state back to WMI with Put. Embedded wrappers have no
        ' ManagementObject, so for them this does nothing. The wrapped properties are read-only,
        ' so any changes must be made through LateBoundObject or the underlying object before this
        ' is called.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    '''  Builds the WMI object path for the given key value.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyName As String) As String
        ' Example: keyName afd yields root\CimV2:Win32_SystemDriver.Name="afd". The key is
        ' inserted between the quotes with backslashes and quotes escaped, and the namespace
        ' is always root\CimV2.
        Dim strPath As String = "root\CimV2:Win32_SystemDriver"
        ' Backslashes are doubled before quotes are escaped, so the backslash inserted in front of
        ' a quote is not doubled again. For a key made of a, a quote and b, the result inside the
        ' path is a, one backslash, the quote, and b; swapping the two Replace calls would double
        ' that new backslash as well. A Nothing keyName fails at the first Replace.
        strPath = (strPath + (".Name=" + ("""" + (keyName.Replace("\", "\\").Replace("""", "\""") + """"))))
        Return strPath
    End Function

    ''' <summary>
    '''    Enumerates all instances of this class.
    ''' </summary>
    Public Shared Function GetInstances() As SystemDriverCollection
        ' The CType casts select the overload that takes a scope and enumeration options. A bare
        ' Nothing, Nothing would match three two-argument overloads and be ambiguous. That
        ' overload enumerates through the class object rather than through a query.
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    ''' <summary>
    '''    Enumerates all instances of this class matching the given WQL condition.
    ''' </summary>
    ''' <param name="condition">A conditional string in WQL format</param>
    Public Shared Function GetInstances(ByVal condition As String) As SystemDriverCollection
        ' Passing Nothing for the scope and for the property list makes the three-argument
        ' overload use the default scope and select every property.
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    ''' <summary>
    '''    Enumerates all instances of this class, retrieving only the given properties.
    ''' </summary>
    ''' <param name="selectedProperties">An array of property names to be retrieved for each instance obtained</param>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As SystemDriverCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    ''' <summary>
    '''    Enumerates all instances of this class matching the given WQL condition,
    '''    retrieving only the given properties.
    ''' </summary>
    ''' <param name="condition">A conditional string in WQL format</param>
    ''' <param name="selectedProperties">An array of property names to be retrieved for each instance obtained</param>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SystemDriverCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    ''' <summary>
    '''    Enumerates all instances of this class in the given scope.
    ''' </summary>
    ''' <param name="mgmtScope">A WMI namespace handle to use as a source of instances of this class.</param>
    ''' <param name="enumOptions">Enumeration options, a parameter with operational flags for the enumeration operation.</param>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As SystemDriverCollection
        ' The scope is chosen in this order: the argument, then StaticScope, then a fresh scope on
        ' root\CimV2. The class path also names the namespace itself.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        pathObj.ClassName = "Win32_SystemDriver"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' The default options set EnsureLocatable, so system properties such as __PATH are filled
        ' in on each result; the method wrappers and ManagementSystemProperties use that
        ' information. Options supplied by the caller are used exactly as given, and the flag is
        ' not forced on them.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = True
        End If
        ' Results are not wrapped here; SystemDriverCollection builds a SystemDriver for each
        ' object only when it is enumerated or copied.
        Return New SystemDriverCollection(clsObject.GetInstances(enumOptions))
    End Function

    ''' <summary>
    '''    Enumerates all instances of this class in the given scope matching the given WQL condition.
    ''' </summary>
    ''' <param name="mgmtScope">A WMI namespace handle to use as a source of instances of this class.</param>
    ''' <param name="condition">A conditional string in WQL format</param>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As SystemDriverCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    ''' <summary>
    '''    Enumerates all instances of this class in the given scope, retrieving only the given properties.
    ''' </summary>
    ''' <param name="mgmtScope">A WMI namespace handle to use as a source of instances of this class.</param>
    ''' <param name="selectedProperties">An array of property names to be retrieved for each instance obtained</param>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As SystemDriverCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    ''' <summary>
    '''    Enumerates all instances of this class in the given scope matching the given WQL condition,
    '''    retrieving only the given properties.
    ''' </summary>
    ''' <param name="mgmtScope">A WMI namespace handle to use as a source of instances of this class.</param>
    ''' <param name="condition">A conditional string in WQL format</param>
    ''' <param name="selectedProperties">An array of property names to be retrieved for each instance obtained</param>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SystemDriverCollection
        ' Uses the same scope order as the options overload. SelectQuery builds a WQL select on
        ' Win32_SystemDriver, with the condition as its WHERE clause and the selected properties
        ' as its column list; Nothing for either means no filter or all properties. With a
        ' property list, getters for properties that were not selected return Nothing or their
        ' type's default.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim objectSearcher As System.Management.ManagementObjectSearcher = _
            New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_SystemDriver", condition, selectedProperties))
        ' Unlike the options overload, this one always sets EnsureLocatable and offers no way to
        ' pass other enumeration options.
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = True
        objectSearcher.Options = enumOptions
        Return New SystemDriverCollection(objectSearcher.Get)
    End Function

    ''' <summary>
    '''    Creates an instance of this class using the static scope specified.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Shared Function CreateInstance() As SystemDriver
        ' Creates a new, unsaved instance from the class definition, using StaticScope or else a
        ' fresh root\CimV2 scope. ManagementClass.CreateInstance returns a ManagementObject, so
        ' the non-embedded constructor wraps it. Its values exist only locally until CommitObject
        ' calls Put.
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim clsPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, clsPath, Nothing)
        Return New SystemDriver(tmpMgmtClass.CreateInstance())
    End Function

    ''' <summary>
    '''    Deletes the object from the WMI database.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Sub Delete()
        ' Deletes through the ManagementObject, so it requires a wrapper built from a path or a
        ' ManagementObject, because PrivateLateBoundObject is Nothing for embedded wrappers.
        ' Delete0, by contrast, calls the WMI method named Delete and returns its code.
        PrivateLateBoundObject.Delete()
    End Sub

    ''' <summary>
    '''  Requests that the settings of the service be changed to the values passed in.
    ''' </summary>
    ''' <returns>The return code of the WMI method.</returns>
    Public Function Change(ByVal DesktopInteract As Boolean _
                    , ByVal DisplayName As String _
                    , ByVal ErrorControl As Byte _
                    , ByVal LoadOrderGroup As String _
                    , ByVal LoadOrderGroupDependencies() As String _
                    , ByVal PathName As String _
                    , ByVal ServiceDependencies() As String _
                    , ByVal ServiceType As Byte _
                    , ByVal StartMode As String _
                    , ByVal StartName As String _
                    , ByVal StartPassword As String) As UInt32
        ' Fills the parameter object from GetMethodParameters by name, so each name must match an
        ' input of the WMI Change method. Every argument is assigned, and a Nothing string or
        ' array is written as a null input.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("Change")
            inParams("DesktopInteract") = DesktopInteract
            inParams("DisplayName") = DisplayName
            inParams("ErrorControl") = ErrorControl
            inParams("LoadOrderGroup") = LoadOrderGroup
            inParams("LoadOrderGroupDependencies") = LoadOrderGroupDependencies
            inParams("PathName") = PathName
            inParams("ServiceDependencies") = ServiceDependencies
            inParams("ServiceType") = ServiceType
            inParams("StartMode") = StartMode
            inParams("StartName") = StartName
            inParams("StartPassword") = StartPassword
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Change", inParams, Nothing)
            ' The method's ReturnValue is converted to UInt32. Embedded wrappers skip the call and
            ' return 0, the same code a successful call returns, so 0 alone does not show that the
            ' call ran.
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    ''' <summary>
    ''' Changes the start mode of the service.
    ''' </summary>
    ''' <param name="StartMode">The new start mode of the service.</param>
    ''' <returns>The return code of the WMI method.</returns>
    Public Function ChangeStartMode(ByVal StartMode As String) As UInt32
        ' Same pattern as Change with a single input; embedded wrappers get 0 without any call
        ' being made.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("ChangeStartMode")
            inParams("StartMode") = StartMode
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("ChangeStartMode", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    ''' <summary>
    ''' Creates an entry for a service in the service control manager database.
    ''' </summary>
    ''' <returns>The return code of the WMI method.</returns>
    Public Function Create(ByVal DesktopInteract As Boolean _
                    , ByVal DisplayName As String _
                    , ByVal ErrorControl As Byte _
                    , ByVal LoadOrderGroup As String _
                    , ByVal LoadOrderGroupDependencies() As String _
                    , ByVal Name As String _
                    , ByVal PathName As String _
                    , ByVal ServiceDependencies() As String _
                    , ByVal ServiceType As Byte _
                    , ByVal StartMode As String _
                    , ByVal StartName As String _
                    , ByVal StartPassword As String) As UInt32
        ' Same pattern as Change, with the extra Name input. The call is made on the bound
        ' instance through PrivateLateBoundObject.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("Create")
            inParams("DesktopInteract") = DesktopInteract
            inParams("DisplayName") = DisplayName
            inParams("ErrorControl") = ErrorControl
            inParams("LoadOrderGroup") = LoadOrderGroup
            inParams("LoadOrderGroupDependencies") = LoadOrderGroupDependencies
            inParams("Name") = Name
            inParams("PathName") = PathName
            inParams("ServiceDependencies") = ServiceDependencies
            inParams("ServiceType") = ServiceType
            inParams("StartMode") = StartMode
            inParams("StartName") = StartName
            inParams("StartPassword") = StartPassword
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Create", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    ''' <summary>
    '''   Deletes the service entry from the service control manager database.
    ''' </summary>
    ''' <returns>The return code of the WMI method.</returns>
    Public Function Delete0() As UInt32
        ' Delete, InterrogateService, PauseService, ResumeService, StartService and StopService
        ' take no inputs, so each passes Nothing as the parameter object and only reads
        ' ReturnValue.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Delete", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    ''' <summary>
    '''    Asks the service to update its current state information in the service control manager database.
    ''' </summary>
    ''' <returns>The return code of the WMI method.</returns>
    Public Function InterrogateService() As UInt32
        ' No-input call; the code returned is whatever the WMI method reports, or 0 for an
        ' embedded wrapper.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("InterrogateService", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    ''' <summary>
    ''' Requests that the service be paused.
    ''' </summary>
    ''' <returns>The return code of the WMI method.</returns>
    Public Function PauseService() As UInt32
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("PauseService", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    ''' <summary>
    ''' Requests that the service be resumed.
    ''' </summary>
    ''' <returns>The return code of the WMI method.</returns>
    Public Function ResumeService() As UInt32
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("ResumeService", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    ''' <summary>
    ''' Starts the service.
    ''' </summary>
    ''' <returns>The return code of the WMI method.</returns>
    Public Function StartService() As UInt32
        ' No-input call, like the others; Started and State reflect the new state only after the
        ' instance is read again from WMI, because this wrapper caches nothing and the object is
        ' not refreshed here.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("StartService", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    ''' <summary>
    ''' Stops the service.
    ''' </summary>
    ''' <returns>The return code of the WMI method.</returns>
    Public Function StopService() As UInt32
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("StopService", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    ''' <summary>
    ''' Sends a user-defined control code to the service.
    ''' </summary>
    ''' <param name="ControlCode">The user-defined control code.</param>
    ''' <returns>The return code of the WMI method.</returns>
    Public Function UserControlService(ByVal ControlCode As Byte) As UInt32
        ' ControlCode is passed as a Byte, so only values 0 to 255 can be sent.
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("UserControlService")
            inParams("ControlCode") = ControlCode
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("UserControlService", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    '''<summary>Represents a collection of SystemDriver objects.</summary>
    Public Class SystemDriverCollection
        Implements System.Collections.ICollection

        ''' <summary>
        ''' The underlying result set. Every member of this collection delegates to it and wraps
        ''' results on the way out.
        ''' </summary>
        Private ObjectCollection As System.Management.ManagementObjectCollection

        '''<summary>The default constructor.</summary>
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

        '''<summary>Indicates the number of objects in the collection</summary>
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                ' Reports the count of the wrapped result set directly, without building any
                ' wrappers.
                Return ObjectCollection.Count
            End Get
        End Property

        '''<summary>Indicates whether the collection is synchronized.</summary>
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property

        '''<summary>Indicates the object to be used for synchronization</summary>
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' The collection wrapper itself serves as the lock object, not the inner
                ' ManagementObjectCollection.
                Return Me
            End Get
        End Property

        ''' <summary>Copies the items to an array beginning at the given index</summary>
        ''' <param name="array">The array the objects will be copied to.
        ''' </param>
        ''' <param name="index">The index the objects will be copied to.
        ''' </param>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Copies the raw ManagementObjects first, then overwrites the slots from index to
            ' index plus Count minus 1 with SystemDriver wrappers, so the target array must accept
            ' both types, such as an Object array. With index 2 and three results, slots 2, 3 and
            ' 4 end up holding wrappers. A result that fails the class check makes the wrapper
            ' constructor throw partway through, leaving earlier slots wrapped and later ones raw.
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To index + ObjectCollection.Count - 1
                array.SetValue(New SystemDriver(CType(array.GetValue(nCtr), System.Management.ManagementObject)), nCtr)
            Next nCtr
        End Sub

        '''<summary>Gets a Enumerator for the current collection</summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Wraps the inner enumerator rather than copying the results, so wrappers are created
            ' one at a time as enumeration proceeds.
            Return New SystemDriverCollection.SystemDriverEnumerator(ObjectCollection.GetEnumerator)
        End Function

        '''<summary>Collection enumerator for the class</summary>
        Public Class SystemDriverEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            '''<summary>Default constructor</summary>
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            '''<summary>Gets the current object in the collection</summary>
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Builds a new wrapper on every read, so two reads of Current at the same
                    ' position give two separate SystemDriver objects over the same
                    ' ManagementObject. Each one passes through the class check in the
                    ' ManagementObject constructor.
                    Return New SystemDriver(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            '''<summary>Moves to the next object in the collection</summary>
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Advancing and resetting are passed straight to the inner enumerator, so both
                ' follow the behavior of the wrapped collection.
                Return ObjectEnumerator.MoveNext
            End Function

            '''<summary>Resets the enumerator to the beginning of the collection.</summary>
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub

        End Class
    End Class

    ''' <summary>
    ''' The converter named by the TypeConverter attributes on the Boolean, UInt32 and Date
    ''' properties. The component model passes the property's type to the Type constructor, so the
    ''' base converter is the standard one for that type. Every member forwards to that base
    ''' converter except ConvertTo, which turns a value that should not be serialized into an empty
    ''' string.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As Type)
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
            ' ShouldSerializeValue on the property descriptor reaches the matching ShouldSerialize
            ' method of SystemDriver, which is False exactly when WMI holds null. In that case an
            ' empty string is shown instead of the False, 0 or default Date the getter returns.
            ' Without a context, the value is converted normally.
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    '''<summary>The class represents a WMI system property class</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        ''' <summary>
        ''' Holds the same object the owning SystemDriver reads from. Each property reads a WMI
        ''' system property, whose name starts with two underscores, on demand rather than caching
        ''' it.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        '''<summary>Constructor.</summary>
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub

        <System.ComponentModel.Browsable(True)> _
        ReadOnly Property GENUS() As Integer
            Get
                ' CType on the boxed value; a null system property would convert to 0.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        ReadOnly Property [CLASS]() As String
            Get
                ' The brackets let the reserved words Class and Namespace serve as property names;
                ' callers use them without brackets.
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        ReadOnly Property DERIVATION() As String()
            Get
                ' These are the ancestor class names that CheckIfProperClass also searches. The
                ' CType requires the stored value to be a String array.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        ReadOnly Property PATH() As String
            Get
                ' __PATH is the full object path. It is filled in for results gathered with the
                ' default options of GetInstances, because those options set EnsureLocatable.
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class

End Class
