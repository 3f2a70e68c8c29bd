' Wraps one WMI Win32_ServerConnection instance as a component with typed read-only getters.
' Constructors either create a ManagementObject from a scope and path or adopt a supplied object
' after checking its class, storing the result in curObj, which the WMI property getters read; an
' object adopted as a plain ManagementBaseObject sets isEmbedded, making scope, path and commit
' inert. When no scope is given, shared GetInstances and CreateInstance fall back to StaticScope,
' then to a default root\CimV2 scope, and return wrappers through the nested collection and
' enumerator. Shared helpers convert DMTF datetime strings; a nested converter blanks null
' value-type properties in property grids.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization
Imports System.Reflection

''' <summary>
''' Deriving from Component lets the wrapper be placed on a design surface. The Browsable and
''' DesignerSerializationVisibility attributes on the members below decide what a property grid
''' lists, and keep these read-through values out of generated designer code.
''' </summary>
Public Class ServerConnection
    Inherits System.ComponentModel.Component
    
    'Private variable to hold the embedded property representing the path of the WMI object
    Private PrivateSystemProperties As ManagementSystemProperties
    
    'Private variable to hold the wmi object
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    'Private variable to hold the AutoCommit value
    Private AutoCommitProp As Boolean = true
    
    'The ManagementScope property to be used for static methods
    Private Shared statMgmtScope As Management.ManagementScope = Nothing
    
    'The variable to be used to maintain the original object
    'received during deserialization of a COM+ object
    Private embeddedObj As Management.ManagementBaseObject
    
    'The variable currently being used
    Private curObj As Management.ManagementBaseObject
    
    'Flag to indicate if the object is embedded
    Private isEmbedded As Boolean = false
    
    'variables for the class name and namespace of the WMI object
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    ''' <summary>
    ''' CreatedClassName is the fallback answer of ManagementClassName and the class that
    ''' CreateInstance instantiates. With CreatedWmiNamespace it also sets the default scope and
    ''' path used by the shared factory methods.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_ServerConnection"
    
    'The default constructor
    Public Sub New()
        ' Passing a Nothing path skips the class check entirely and leaves an unbound
        ' ManagementObject with no path.
        Me.New(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.ManagementPath), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    'This constructor is to be used when instantiating an object
    'that already exists.  The path of the existing object is passed
    'as in as a parameter
    '
    Public Sub New(ByVal keyComputerName As String, ByVal keyShareName As String, ByVal keyUserName As String)
        ' The path built from the three key values names Win32_ServerConnection, so the class
        ' check in the main constructor succeeds on the path alone without creating a temporary
        ' object.
        Me.New(CType(Nothing,System.Management.ManagementScope), New System.Management.ManagementPath(ServerConnection.ConstructPath(keyComputerName, keyShareName, keyUserName)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    'This constructor is to be used when instantiating an object
    'that already exists.  The path of the existing object and the scope
    'is passed in as a parameter
    '
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyComputerName As String, ByVal keyShareName As String, ByVal keyUserName As String)
        ' Same as the key-based constructor, but the instance is resolved against the caller's
        ' scope, for example a remote machine's namespace.
        Me.New(mgmtScope, New System.Management.ManagementPath(ServerConnection.ConstructPath(keyComputerName, keyShareName, keyUserName)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    'This constructor is to be used when instantiating an object
    'that already exists.  The path of the existing object is
    'passed as in as a parameter and GetOptions
    '
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing,System.Management.ManagementScope), path, getOptions)
    End Sub
    
    'This constructor is to be used when instantiating an object
    'that already exists. The path of the existing object,
    'the default scope and the mgmtOptions is passed as a parameter
    '
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    'This constructor is to be used when instantiating an object when an object
    'moniker is used.
    '
    Public Sub New(ByVal path As System.Management.ManagementPath)
        ' A path to an object whose class differs from Win32_ServerConnection is still accepted
        ' when that object derives from it, because the main constructor falls back to checking
        ' __DERIVATION.
        Me.New(CType(Nothing,System.Management.ManagementScope), path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    'This constructor is to be used when instantiating an object
    'that already exists.  The path of the existing object,
    'the scope to be used and the mgmtOptions is passed as a parameter
    '
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        ' The check is skipped for a Nothing path. When path.ClassName already matches, no WMI
        ' call is made; otherwise CheckIfProperClass builds a temporary ManagementObject and reads
        ' its system properties, which requires fetching that object.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) = false)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' curObj, PrivateLateBoundObject and the system-properties wrapper all refer to this one
        ' object, so the typed getters, Scope, Path, CommitObject and SystemProperties stay in
        ' step when its path or scope changes.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' curObj is assigned last. Until then ManagementClassName falls back to the generated
        ' class name, which is what the check above compared against.
        curObj = PrivateLateBoundObject
    End Sub
    
    'This constructor is to be used when instantiating an object having
    'an existing scope.  The ManagementObject pass in should already have its scope.
    '
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        ' Accepts the object when its __CLASS, or any entry of its __DERIVATION list, equals
        ' Win32_ServerConnection ignoring case, so subclass instances are wrapped as well.
        If (CheckIfProperClass(theObject) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    'This constructor is to be used with a ManagementBaseObject as when
    'de-serializing a COM+ object.
    '
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        ' This overload receives objects typed only as ManagementBaseObject, such as embedded or
        ' deserialized ones. These have no Path or Scope of their own, so the wrapper keeps them
        ' separately in embeddedObj.
        If (CheckIfProperClass(theObject) = true) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            ' isEmbedded makes the Scope and Path getters return Nothing, makes their setters do
            ' nothing, and makes CommitObject skip the Put. PrivateLateBoundObject stays Nothing
            ' in this mode.
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    'Property returns the namespace of the WMI class.
    '
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A fixed string; it does not read the namespace of the wrapped object, which
            ' SystemProperties.NAMESPACE reports instead.
            Return "root\CimV2"
        End Get
    End Property
    
    'Property returns the mangement class.
    '
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the generated class name and replaces it with the object's own __CLASS
            ' when one is available. During construction curObj is still Nothing, so class checks
            ' compare against Win32_ServerConnection. Afterwards they compare against the wrapped
            ' object's actual class, which may be a subclass.
            Dim strRet As String = CreatedClassName
            If ((curObj Is Nothing)  _
                        = false) Then
                ' ClassPath is tested before __CLASS is read. An empty or missing __CLASS value
                ' still yields the generated name.
                If ((curObj.ClassPath Is Nothing)  _
                            = false) Then
                    ' Indexing a ManagementBaseObject by name reads that property's value; __CLASS
                    ' is the WMI system property holding the object's class name.
                    strRet = CStr(curObj("__CLASS"))
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    'Property to hold the System properties of the class.
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' Built once in each constructor over the same object as curObj. It is not rebuilt
            ' when Path changes, but it reads through the shared object.
            Return PrivateSystemProperties
        End Get
    End Property
    
    'Property returns the underlying lateboundObject
    '
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Exposes whichever object curObj holds: the bound ManagementObject normally, or the
            ' adopted ManagementBaseObject in embedded mode.
            Return curObj
        End Get
    End Property
    
    'Property to hold the Scope of the class.
    '
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As Management.ManagementScope
        Get
            ' Embedded objects have no scope, so the getter reports Nothing and the setter below
            ' silently ignores assignments rather than failing.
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
    
    'Property to hold the AutoCommit of the WMI object.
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
    
    'Property to hold the Path of the WMI object.
    '
    <BrowsableAttribute(true)>  _
    Public Property Path() As Management.ManagementPath
        Get
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Assignments are ignored for embedded objects. For bound ones, the new path must name
            ' the current class, or point to an object whose class is or derives from it, because
            ' ManagementClassName now returns the wrapped object's actual __CLASS.
            If (isEmbedded = false) Then
                If (CheckIfProperClass(Nothing, value, Nothing) = true) Then
                    PrivateLateBoundObject.Path = value
                Else
                    Throw New System.ArgumentException("Class name does not match.")
                End If
            End If
        End Set
    End Property
    
    'Static Property to hold the ManagementScope of the WMI object.
    '
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As Management.ManagementScope
        Get
            ' StaticScope is Shared, so one assignment changes the default scope for every later
            ' GetInstances and CreateInstance call in the process, for all callers.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    'Property returns true if the value of Active Time is null.
    '
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsActiveTimeNull() As Boolean
        Get
            ' Reports whether WMI returned no value for ActiveTime. ActiveTime itself yields 0 in
            ' that case, so this is how the class lets callers tell a missing value from a real
            ' zero.
            If (curObj("ActiveTime") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    'Property to hold the Active Time of the WMI object.
    '
    <Description("The ActiveTime property indicates the number of seconds since this connection was established."),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ActiveTime() As System.UInt32
        Get
            ' A missing value becomes 0. Otherwise the boxed value is unboxed with CType, which
            ' expects WMI to supply a UInt32 for this property.
            If (curObj("ActiveTime") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("ActiveTime"),UInt32)
            End If
        End Get
    End Property
    
    'Property to hold the Caption of the WMI object.
    '
    <Description("The Caption property is a short textual description (one-line string) of the object."),  _
     BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Caption() As String
        Get
            ' String properties pass a missing WMI value through as Nothing instead of
            ' substituting a default.
            Return CType(curObj("Caption"),String)
        End Get
    End Property
    
    'Property to hold the ComputerName of the WMI object.
    '
    <Description("The ComputerName property indicates the name of the computer from which the connection is established"),  _
     BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ComputerName() As String
        Get
            Return CType(curObj("ComputerName"),String)
        End Get
    End Property
    
    'Property returns true if the value of Connection ID is null.
    '
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsConnectionIDNull() As Boolean
        Get
            If (curObj("ConnectionID") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    'Property to hold the Connection ID of the WMI object.
    '
    <Description("The ConnectionID property indicates a unique ID for the connection."),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ConnectionID() As System.UInt32
        Get
            ' ConnectionID follows the ActiveTime pattern: 0 for a missing value, paired with
            ' IsConnectionIDNull to distinguish it.
            If (curObj("ConnectionID") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("ConnectionID"),UInt32)
            End If
        End Get
    End Property
    
    'Property to hold the Description of the WMI object.
    '
    <Description("The Description property provides a textual description of the object. "),  _
     BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"),String)
        End Get
    End Property
    
    'Property returns true if the value of Install Date is null.
    '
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
    
    'Property to hold the Install Date of the WMI object.
    '
    <Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed."),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property InstallDate() As Date
        Get
            ' The WMI value is a DMTF datetime string, which ToDateTime parses into the machine's
            ' local time. A missing value yields DateTime.MinValue, and ToDateTime throws
            ' ArgumentOutOfRangeException for a malformed string.
            If ((curObj("InstallDate") Is Nothing)  _
                        = false) Then
                Return ToDateTime(CType(curObj("InstallDate"),String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    'Property to hold the Name of the WMI object.
    '
    <Description("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property."),  _
     BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"),String)
        End Get
    End Property
    
    'Property returns true if the value of Number Of Files is null.
    '
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNumberOfFilesNull() As Boolean
        Get
            If (curObj("NumberOfFiles") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    'Property to hold the Number Of Files of the WMI object.
    '
    <Description("The NumberOfFiles property indicates the number of open files associated with this connection."),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property NumberOfFiles() As System.UInt32
        Get
            ' Same null-to-zero rule as ActiveTime; IsNumberOfFilesNull distinguishes a missing
            ' count from zero open files.
            If (curObj("NumberOfFiles") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("NumberOfFiles"),UInt32)
            End If
        End Get
    End Property
    
    'Property returns true if the value of Number Of Users is null.
    '
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNumberOfUsersNull() As Boolean
        Get
            If (curObj("NumberOfUsers") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    'Property to hold the Number Of Users of the WMI object.
    '
    <Description("The NumberOfUsers property indicates the number of users associated with this connection."),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property NumberOfUsers() As System.UInt32
        Get
            ' Same null-to-zero rule; IsNumberOfUsersNull tells a missing value from zero.
            If (curObj("NumberOfUsers") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("NumberOfUsers"),UInt32)
            End If
        End Get
    End Property
    
    'Property to hold the ShareName of the WMI object.
    '
    <Description("The ShareName property indicates the share resource to which the connection is established"),  _
     BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ShareName() As String
        Get
            Return CType(curObj("ShareName"),String)
        End Get
    End Property
    
    'Property to hold the Status of the WMI object.
    '
    <Description("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states."),  _
     BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"),String)
        End Get
    End Property
    
    'Property to hold the User Name of the WMI object.
    '
    <Description("The UserName property indicates the name of the user that made a connection."),  _
     BrowsableAttribute(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property UserName() As String
        Get
            Return CType(curObj("UserName"),String)
        End Get
    End Property
    
    'Private method to compare the classname
    '
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' Fast path: a path whose class name matches ManagementClassName, compared
        ' case-insensitively with the invariant culture, is accepted without touching WMI. For
        ' example, a path naming win32_serverconnection passes here.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Otherwise the object at the path is loaded through a temporary ManagementObject and
            ' judged by its __CLASS and __DERIVATION. This is how a path to a subclass instance
            ' can still pass.
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    'Private method to compare the classname
    '
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' The object's own __CLASS is checked for a direct match first. An object whose __CLASS is
        ' a subclass fails here, but succeeds in the loop below when its __DERIVATION array of
        ' ancestor class names contains Win32_ServerConnection.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim arrClsNames As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If ((Not (arrClsNames) Is Nothing)  _
                        = true) Then
                Dim i As Integer = 0
                i = 0
                ' Scans every ancestor name with the same case-insensitive invariant comparison
                ' and returns on the first match. An empty or missing array falls through to
                ' False.
                Do While (i < arrClsNames.Length)
                    If (String.Compare(CType(arrClsNames.GetValue(i),String), ManagementClassName, true, CultureInfo.InvariantCulture)  _
                                = 0) Then
                        Return true
                    End If
                    i = (i + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Private ShouldSerialize methods are found by reflection through the component model's naming
    ''' convention. Returning False for a missing value makes ShouldSerializeValue false, which
    ''' WMIValueTypeConverter.ConvertTo turns into an empty display string instead of 0.
    ''' </summary>
    Private Function ShouldSerializeActiveTime() As Boolean
        If (IsActiveTimeNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    Private Function ShouldSerializeConnectionID() As Boolean
        If (IsConnectionIDNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    'Converts a CIM DateTime to System.DateTime. CIM_DATETIME is formatted as a string
    'as follows: yyyymmddHHMMSS.mmmmmmsUUU,
    '            where:
    '            yyyy = year, (4 characters)
    '            mm = month (2 characters, 1-12)
    '            dd = day (2 characters, 1-31)
    '            HH = hour (2 characters, 0-23)
    '            MM = minutes (2 characters, 0-59)
    '            SS = seconds (2 characters, 0-59)
    '            "." = literal character
    '            mmmmmm = microseconds (6 characters)
    '            s = sign (1 character, "+" = positive GMT offset, "-" = negative GMT offset)
    '            UUU = minutes positive or negative GMT offset (3 characters, 0-999)
    '
    'If the date-time is in local time, the system should automatically provide the
    'local timezone offset; if represented as UTC time, the local timezone offset is 0.
    '
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As Date
        ' Each component starts at the matching field of DateTime.MinValue (year 1, month 1, day
        ' 1, time zero), so a field written as asterisks in the DMTF string keeps that minimum
        ' value.
        Dim initializer As DateTime = System.DateTime.MinValue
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
        Dim returnValue As DateTime = System.DateTime.MinValue
        Dim tempStr As String = String.Empty
        
        If ((tempString Is Nothing)  _
                    = true) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (tempString.Length = 0) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        ' Every Substring below uses fixed offsets: year at 0, month 4, day 6, hour 8, minute 10,
        ' second 12, microseconds 15, offset sign 21 and offset minutes 22. Any length other than
        ' 25 is therefore rejected before parsing.
        If (tempString.Length <> 25) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        Try 
            tempStr = tempString.Substring(0, 4)
            ' A field made entirely of asterisks is a wildcard and keeps its default. Any other
            ' text must parse as an integer; otherwise the Catch below turns the parse error into
            ' ArgumentOutOfRangeException.
            If (String.CompareOrdinal("****", tempStr) <> 0) Then
                year = Int32.Parse(tempStr)
            End If
            tempStr = tempString.Substring(4, 2)
            If (String.CompareOrdinal("**", tempStr) <> 0) Then
                month = Int32.Parse(tempStr)
            End If
            tempStr = tempString.Substring(6, 2)
            If (String.CompareOrdinal("**", tempStr) <> 0) Then
                day = Int32.Parse(tempStr)
            End If
            tempStr = tempString.Substring(8, 2)
            If (String.CompareOrdinal("**", tempStr) <> 0) Then
                hour = Int32.Parse(tempStr)
            End If
            tempStr = tempString.Substring(10, 2)
            If (String.CompareOrdinal("**", tempStr) <> 0) Then
                minute = Int32.Parse(tempStr)
            End If
            tempStr = tempString.Substring(12, 2)
            If (String.CompareOrdinal("**", tempStr) <> 0) Then
                second = Int32.Parse(tempStr)
            End If
            tempStr = tempString.Substring(15, 6)
            If (String.CompareOrdinal("******", tempStr) <> 0) Then
                ' Microseconds become ticks by multiplying by 10, since one tick is 100
                ' nanoseconds. For example, 000500 microseconds gives 5000 ticks, which is half a
                ' millisecond.
                ticks = (Int64.Parse(tempStr) * 10)
            End If
            ' Int32.Parse accepts a leading minus sign, so a field such as -1 would parse. This
            ' test rejects negative components, and the Catch rethrows its exception as a fresh
            ' ArgumentOutOfRangeException.
            If (((((((((year < 0)  _
                        OrElse (month < 0))  _
                        OrElse (day < 0))  _
                        OrElse (hour < 0))  _
                        OrElse (minute < 0))  _
                        OrElse (minute < 0))  _
                        OrElse (second < 0))  _
                        OrElse (ticks < 0))  _
                        = true) Then
                Throw New System.ArgumentOutOfRangeException
            End If
        Catch e As System.Exception
            Throw New System.ArgumentOutOfRangeException
        End Try
        ' Construction is outside the Try, so a value that parses but is impossible, such as month
        ' 13 or hour 25, throws the DateTime constructor's own ArgumentOutOfRangeException.
        initializer = New DateTime(year, month, day, hour, minute, second, 0)
        returnValue = initializer
        returnValue = returnValue.AddTicks(ticks)
        ' The machine's UTC offset is taken at the parsed moment, so a daylight-saving difference
        ' at that value is reflected. It is then converted to minutes to match the DMTF offset
        ' field.
        Dim utcOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(returnValue)
        Dim offset As Integer = 0
        Dim tickOffset As Long = 0
        Dim offsetToBeAdjusted As Long = (utcOffset.Ticks / TimeSpan.TicksPerMinute)
        tempStr = tempString.Substring(22, 3)
        ' When the offset minutes are not asterisks, the four characters from index 21 include the
        ' sign, so Int32.Parse yields a signed minute count. The time is shifted by the local
        ' offset minus the string offset. With a local offset of +120 and a string ending in +060,
        ' the result moves forward 60 minutes, expressing the value in the machine's local time.
        If (String.CompareOrdinal(tempStr, "***") <> 0) Then
            tempStr = tempString.Substring(21, 4)
            Try 
                offset = Int32.Parse(tempStr)
            Catch e As System.Exception
                Throw New System.ArgumentOutOfRangeException
            End Try
            tickOffset = (offsetToBeAdjusted - offset)
            returnValue = returnValue.AddMinutes(tickOffset)
        End If
        ' A wildcard offset leaves the parsed fields unadjusted. The result is built without a
        ' Kind, so it is Unspecified.
        Return returnValue
    End Function
    
    'Converts a given datetime to a DMTF datetime string.
    Public Shared Function ToDmtfDateTime(ByVal [date] As System.DateTime) As String
        Dim utcString As String = String.Empty
        ' The local zone's offset at the given value, in minutes, fills the sign and three-digit
        ' offset field.
        Dim utcOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim offsetToBeAdjusted As Long = (utcOffset.Ticks / TimeSpan.TicksPerMinute)
        ' The DMTF field holds at most three digits, so an offset beyond 999 minutes cannot be
        ' written. The value is then converted to UTC and stamped +000.
        If (Math.Abs(offsetToBeAdjusted) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (utcOffset.Ticks >= 0) Then
                ' Non-negative offsets are written as a plus sign followed by minutes padded to
                ' three digits. For example, 60 minutes gives +060 and zero gives +000.
                utcString = ("+" + CType((utcOffset.Ticks / TimeSpan.TicksPerMinute),String).PadLeft(3, "0"c))
            Else
                ' For a negative offset, the minus sign is stripped from the text of the minute
                ' count and re-added in front of the padded digits: -60 becomes 60, then 060,
                ' giving -060.
                Dim strTemp As String = CType(offsetToBeAdjusted,String)
                utcString = ("-" _
                            + (strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c) + utcString))
            End If
        End If
        ' Each calendar and clock field is zero-padded to its fixed width. This builds the first
        ' 14 characters, which ToDateTime reads back at the same offsets.
        Dim dmtfDateTime As String = CType([date].Year,String).PadLeft(4, "0"c)
        dmtfDateTime = (dmtfDateTime + CType([date].Month,String).PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + CType([date].Day,String).PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + CType([date].Hour,String).PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + CType([date].Minute,String).PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + CType([date].Second,String).PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ".")
        Dim initializer As System.DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' The sub-second ticks are turned into microseconds: ticks times 1000, divided by ticks
        ' per millisecond. For example, 5000 leftover ticks give 5000 x 1000 \ 10000 = 500,
        ' written as 000500.
        Dim microsec As Long = ((([date].Ticks - initializer.Ticks) * 1000) _
                            \ TimeSpan.TicksPerMillisecond)
        Dim strMicrosec As String = CType(microsec,String)
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        dmtfDateTime = (dmtfDateTime + strMicrosec.PadLeft(6, "0"c))
        ' Appending the four-character offset after the dot and six microsecond digits gives the
        ' 25-character layout that ToDateTime expects.
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function
    
    Private Function ShouldSerializeInstallDate() As Boolean
        If (IsInstallDateNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    Private Function ShouldSerializeNumberOfFiles() As Boolean
        If (IsNumberOfFilesNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    Private Function ShouldSerializeNumberOfUsers() As Boolean
        If (IsNumberOfUsersNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    'Method to commit the changes from an edited object to the WMI object
    '
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' Writes changes made to the bound object back to WMI with Put. An embedded object has
        ' nowhere to be written, so the call does nothing for it.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    'Static method to get the composite path of the WMI object
    '
    Private Shared Function ConstructPath(ByVal keyComputerName As String, ByVal keyShareName As String, ByVal keyUserName As String) As String
        ' Builds a keyed path from the three key values placed between double quotes, with
        ' backslashes and quotes escaped. For example "PC1", "share" and "user" give
        ' root\CimV2:Win32_ServerConnection.ComputerName="PC1",ShareName="share",UserName="user".
        Dim strPath As String = "root\CimV2:Win32_ServerConnection"
        ' Backslashes are doubled before quotes are escaped, so the backslash added in front of
        ' each quote is not doubled again. For example, a\b"c becomes a\\b\"c.
        strPath = (strPath + (".ComputerName=" + ("""" + (keyComputerName.Replace("\", "\\").Replace("""", "\""") + """"))))
        strPath = (strPath + (",ShareName=" + ("""" + (keyShareName.Replace("\", "\\").Replace("""", "\""") + """"))))
        strPath = (strPath + (",UserName=" + ("""" + (keyUserName.Replace("\", "\\").Replace("""", "\""") + """"))))
        Return strPath
    End Function
    
    'Public static GetInstances() method
    '
    Public Shared Function GetInstances() As ServerConnectionCollection
        ' Passing Nothing for both makes the main overload apply the scope fallback and create
        ' locatable enumeration options.
        Return GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.EnumerationOptions))
    End Function
    
    'Public static GetInstances() method with a condition string parameter
    '
    Public Shared Function GetInstances(ByVal condition As String) As ServerConnectionCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    'Public static GetInstances() method with a selectedProperties string array value
    '
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As ServerConnectionCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    'Public static GetInstances() method with condition string and selctedProperties string array value
    '
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ServerConnectionCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    'Public static GetInstances() method with ManagementScope and ManagementOptions as paramters
    '
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As ServerConnectionCollection
        If (mgmtScope Is Nothing) Then
            ' Scope resolution order: the caller's scope, else the shared StaticScope, else a new
            ' default scope pointed at root\CimV2. CreateInstance and the query overload below
            ' repeat the same order.
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        pathObj.ClassName = "Win32_ServerConnection"
        pathObj.NamespacePath = CreatedWmiNamespace
        ' Enumerates instances through a ManagementClass built from the resolved scope and a path
        ' naming Win32_ServerConnection in root\CimV2.
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            ' EnsureLocatable is set only on options this method creates, so that returned objects
            ' carry what is needed to locate them again. Options supplied by the caller are used
            ' unchanged.
            enumOptions.EnsureLocatable = true
        End If
        Return New ServerConnectionCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    'Public static GetInstances() method with mgmtScope and condition string value
    '
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As ServerConnectionCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    'Public static GetInstances() method with mgmtScope and selectedProperties string array value
    '
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As ServerConnectionCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    'Public static GetInstances() method with mgmtScope, condition and selectedProperties
    'string array value
    '
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ServerConnectionCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' Builds a WQL SELECT on Win32_ServerConnection. A Nothing condition adds no WHERE clause,
        ' and a Nothing property list selects all properties. Options are always replaced by new
        ' locatable ones, because this overload takes none from the caller.
        Dim objectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_ServerConnection", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = true
        objectSearcher.Options = enumOptions
        ' The searcher's result collection is wrapped, not copied. Each item becomes a
        ' ServerConnection only when it is enumerated or copied out.
        Return New ServerConnectionCollection(objectSearcher.Get)
    End Function
    
    'Public static method to create a new instance of the WMI object
    '
    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As ServerConnection
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        ' ManagementClass.CreateInstance returns a new, unsaved ManagementObject, so the
        ' ManagementObject constructor is chosen and the wrapper is not embedded. The instance is
        ' written to WMI only when CommitObject calls Put.
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        Return New ServerConnection(tmpMgmtClass.CreateInstance)
    End Function
    
    'Public Delete method to delete a WMI instance
    '
    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' Removes the instance at the object's current path from WMI.
        PrivateLateBoundObject.Delete
    End Sub
    
    'Enumerator implementation to enumerate instances of the class.
    '
    Public Class ServerConnectionCollection
        Implements ICollection
        
        ''' <summary>
        ''' The wrapped WMI result. Every member of this collection reads from it and converts items
        ''' to ServerConnection on demand.
        ''' </summary>
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
            ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                ' Count is taken from the WMI collection each time it is read.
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
                ' SyncRoot is this collection wrapper itself rather than the underlying
                ' collection's root.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Copies the raw ManagementObjects first, then replaces each copied slot with a
            ' ServerConnection wrapping it. The target array must therefore hold both types, for
            ' example an Object array; index is where the first item lands.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            i = index
            Do While (i < (index + ObjectCollection.Count))
                array.SetValue(New ServerConnection(CType(array.GetValue(i),System.Management.ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Each enumeration gets a new wrapper over a fresh enumerator of the WMI collection.
            Return New ServerConnectionCollection.ServerConnectionEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        Public Class ServerConnectionEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Every read of Current builds a new ServerConnection, so reading it twice for
                    ' the same item gives two distinct wrappers over the same ManagementObject.
                    Return New ServerConnection(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' MoveNext and Reset delegate directly, so the position lives in the WMI
                ' enumerator and wrapping happens only in Current.
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    'TypeConverter to handle null values for ValueType properties
    '
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            ' Wraps the converter that the component model registers for baseType. Every member
            ' except ConvertTo forwards to it unchanged.
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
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
        
        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            If ((context Is Nothing)  _
                        = false) Then
                ' When a descriptor context is supplied and the property reports it should not be
                ' serialized, the value is shown as an empty string. The ShouldSerialize methods
                ' of ServerConnection return False for missing WMI values, so a null ActiveTime
                ' shows blank rather than 0.
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
                    Return ""
                End If
            End If
            ' Without a context, or for values that are present, conversion is left to the base
            ' converter.
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    'Embedded class to represent WMI system Properties.
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' Holds the same object the outer class wraps, so these values read through to its current
        ''' state.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Each property reads the WMI system property of the same name with two leading
                ' underscores and casts it; values are not cached.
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
                ' __DERIVATION lists the ancestor class names. CheckIfProperClass scans the same
                ' array when deciding whether to accept an object.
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
                ' __PATH is the object's full path as a string, unlike the outer Path property,
                ' which returns a ManagementPath, or Nothing for embedded objects.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
