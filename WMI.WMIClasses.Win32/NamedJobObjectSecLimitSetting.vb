' Wraps instances of the WMI class Win32_NamedJobObjectSecLimitSetting in root\CimV2 as a typed
' component, and every property reads or writes the one WMI object held in curObj. An instance can
' come from a constructor (by key, by path or from an existing object), from the shared
' GetInstances overloads, or from CreateInstance. GetInstances returns a collection that wraps
' each WMI result when it is read. Constructors and the Path setter check that the target is this
' class or derives from it. Setters change curObj and call Put when AutoCommit is True and the
' object is not embedded; otherwise CommitObject writes the changes.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Public Class NamedJobObjectSecLimitSetting
    Inherits System.ComponentModel.Component

    'Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    'Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_NamedJobObjectSecLimitSetting"

    'Private member variable to hold the ManagementSystemProperties object which aggregates 
    'system properties access
    Private PrivateSystemProperties As ManagementSystemProperties

    'Underlying lateBound WMI object.
    Private PrivateLateBoundObject As ManagementObject

    'Member variable to store the 'automatic commit' behavior for the class.
    Private AutoCommitProp As Boolean = True

    'Private variable to hold the embedded property representing the instance.
    Private embeddedObj As ManagementBaseObject

    'The current WMI object used
    Private curObj As ManagementBaseObject

    'Flag indicating if the object is an embedded object.
    Private isEmbedded As Boolean = False

    'Static scope to be shared by all coherent instances
    '(AKA, ManagementClasses)
    Private Shared statMgmtScope As ManagementScope = Nothing

    'There are 4 ways to get a hold of a ManagementObject
    'which contains the WMI instance
    ':1) Enumerate instances of the class by using GetInstances or by directly
    '	enumerating the ManagementClass.
    ':2) Get a single instance using the key properties.
    ':3) Initialize a new instance of this class and set the key properties
    '	of the class.
    ':4) Bind to an existing ManagementObject of the required type.
    'When scoping is not specified, the default scope which will be used is
    'root\CIMV2.  In order to bind to an instance in non-default scope one of 
    'the above options should be used. In both options 3 and 4, the
    'path can be explicitly specified or built up by setting the scope 
    'property and key property values.

    'Default scoped constructor
    Public Sub New()
        ' Each constructor that takes a scope, a path or a key forwards to the three-argument
        ' constructor, so the class check and the field setup happen in one place; Nothing
        ' arguments leave the scope, path and options up to ManagementObject's defaults.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub

    'Constructor to handle cases where user provides the key. 
    Public Sub New(ByVal keySettingID As String)
        ' ConstructPath yields a path whose class name is already
        ' Win32_NamedJobObjectSecLimitSetting, so the class check in the target constructor
        ' succeeds on the name alone. A Nothing key fails inside ConstructPath at the Replace
        ' call.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(NamedJobObjectSecLimitSetting.ConstructPath(keySettingID)), CType(Nothing, ObjectGetOptions))
    End Sub

    'Scoped constructor. 
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keySettingID As String)
        Me.New(mgmtScope, New ManagementPath(NamedJobObjectSecLimitSetting.ConstructPath(keySettingID)), CType(Nothing, ObjectGetOptions))
    End Sub

    'Constructor to handle weakly-typed ManagementPath.
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub

    'Constructor to handle strongly-typed ManagementPath.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub

    'Constructor to handle weakly-typed ManagementPath.
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub

    'Constructor to handle strongly-typed ManagementPath and ObjectGetOptions.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        ' With no path there is nothing to check, and the object starts unbound. While a
        ' constructor runs, curObj is still Nothing, so ManagementClassName returns the fixed
        ' class name and the comparison is against Win32_NamedJobObjectSecLimitSetting.
        If ((Not (path) Is Nothing) _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' PrivateLateBoundObject and curObj refer to the same object in this case. isEmbedded
        ' stays False, so setters, Scope, Path, CommitObject and Delete all act on it.
        Me.PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        Me.curObj = Me.PrivateLateBoundObject
    End Sub

    'Constructor to handle the case where a ManagementObject is provided.
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        ' A ManagementObject argument picks this overload over the ManagementBaseObject one
        ' because it is the more specific type. The object is kept as given, so changes made
        ' through this wrapper show on the caller's object too.
        If CheckIfProperClass(theObject) = True Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Accepts an object with no binding of its own, such as a value held in another object's
    ''' property. PrivateLateBoundObject stays Nothing, so Scope and Path return Nothing and no
    ''' setter calls Put.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        If (CheckIfProperClass(theObject) = True) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = Me.embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    'Property returns the namespace of the WMI class.
    <Browsable(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property

    'Property returns the name of WMI class.
    <Browsable(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the fixed class name and replaces it with the live __CLASS value only
            ' when curObj exists and has a class path. An empty or missing __CLASS falls back to
            ' the fixed name, so the result is never empty.
            Dim strRet As String
            strRet = CreatedClassName
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    strRet = CStr(Me.curObj("__CLASS"))
                    If ((strRet Is Nothing) _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    'Property pointing to the WMI object SystemProperties object.
    <Browsable(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    'Property to show the WMI instance which is represented 
    'by this CLR class.
    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Returns the embedded object or the bound one, whichever curObj holds, so callers can
            ' reach WMI properties that have no typed accessor here.
            Return Me.curObj
        End Get
    End Property

    'The ManagementScope property is used to associate system security
    'privileges with the WMI class.  Reconnection to the ManagementScope
    'occurs automatically when the property value is changed
    <Browsable(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            ' For embedded objects the getter returns Nothing and the setter does nothing, with no
            ' exception either way.
            If (Me.isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementScope)
            If (Me.isEmbedded = False) Then
                PrivateLateBoundObject.Scope = Value
            End If
        End Set
    End Property

    'The AutoCommit property decides if the changes made to the object 
    'through the various property setters should be reflected in WMI
    'immediately.
    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            Me.AutoCommitProp = Value
        End Set
    End Property

    'The ManagementPath property is used to  set the WMI path 
    'The path basically is the way shows how to access the WMI object.
    <Browsable(True)> _
    Public Property Path() As ManagementPath
        Get
            If (Me.isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As ManagementPath)
            ' An embedded object ignores a new path. Otherwise the class check runs before the
            ' path is assigned, so a failed check leaves the old path in place.
            If (Me.isEmbedded = False) Then
                'If the path is changed we need to check if it is pointing
                'to the proper class object.
                If (CheckIfProperClass(Nothing, Value, Nothing) <> True) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = Value
            End If
        End Set
    End Property

    'Public static scope property which is used which the bound version of 
    'the class.
    <Browsable(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' Shared by all instances. When set, GetInstances and CreateInstance use it instead of
            ' a new root\CimV2 scope whenever no scope is passed.
            Return statMgmtScope
        End Get
        Set(ByVal Value As ManagementScope)
            statMgmtScope = Value
        End Set
    End Property

    <Browsable(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Description("A short textual description (one-line string) of the CIM_Setting object.")> Public ReadOnly Property Caption() As String

        Get
            ' Reads the value straight from curObj each time, with no caching; a null WMI value
            ' comes back as Nothing.
            Return CType(curObj("Caption"), String)
        End Get
    End Property
    <Browsable(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Description("A textual description of the CIM_Setting object.")> Public ReadOnly Property Description() As String

        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property
    <Browsable(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Description("This property specifies the privileges to delete from the token, if SecurityLimitFlags is Filter Tokens. This property can be NULL if you do not want to delete any privileges. ")> Public Property PrivilegesToDelete() As ManagementBaseObject

        Get
            ' The value is an embedded WMI object, not a string or array, and it is returned as
            ' stored, so changes to it are not written until this setter or CommitObject runs Put.
            Return CType(curObj("PrivilegesToDelete"), ManagementBaseObject)
        End Get
        Set(ByVal Value As ManagementBaseObject)
            ' The value is written to curObj first. Put runs only for a bound object with
            ' AutoCommit on; otherwise the change waits in memory for CommitObject. The same
            ' pattern holds for every setter and Reset method below.
            curObj("PrivilegesToDelete") = Value
            If ((Me.isEmbedded = False) _
                        AndAlso (Me.AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property
    <Browsable(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Description("This property specifies the deny-only SIDs that will be added to the access token, if SecurityLimitFlags is Filter Tokens. This property can be NULL if you do not want to specify any deny-only SIDs.")> Public Property RestrictedSIDs() As ManagementBaseObject

        Get
            Return CType(curObj("RestrictedSIDs"), ManagementBaseObject)
        End Get
        Set(ByVal Value As ManagementBaseObject)
            curObj("RestrictedSIDs") = Value
            If ((Me.isEmbedded = False) _
                        AndAlso (Me.AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property
    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSecurityLimitFlagsNull() As Boolean
        Get
            ' Needed because the SecurityLimitFlags getter turns null into 0, which cannot be told
            ' apart from No_Administrator.
            If (curObj("SecurityLimitFlags") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    <Browsable(True), _
    TypeConverter(GetType(NamedJobObjectSecLimitSetting.WMIValueTypeConverter)), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Description("Specifies the security limitations for the job.A value of No Administrator prevents any process in the job from using a token that specifies the local administrators group.A value of Rescricted Token prevents any process in the job from using a token that was not created with the CreateRestrictedToken function.A value of Specific Token forces processes in the job to run under.A value Filter Tokens of applies a filter to the token when a process impersonates a client. Requires at least one of the following properties to be set - SidsToDisable, PrivilegesToDelete, or RestrictedSids.")> Public Property SecurityLimitFlags() As SecurityLimitFlagsValues
        Get
            ' A null WMI value reads as 0, i.e. No_Administrator. Use IsSecurityLimitFlagsNull to
            ' tell "not set" from a real 0.
            If (curObj("SecurityLimitFlags") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0), SecurityLimitFlagsValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("SecurityLimitFlags")), SecurityLimitFlagsValues)
            End If
        End Get
        Set(ByVal value As SecurityLimitFlagsValues)
            ' The enum value is stored as is. Its numbers 0 to 3 are the integers the getter
            ' converts back with ToInt32.
            curObj("SecurityLimitFlags") = value
            If ((Me.isEmbedded = False) _
                        AndAlso (Me.AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    'Enumeration values that can be read by the user.
    Public Enum SecurityLimitFlagsValues
        ''' <summary>
        ''' Members follow the integer values of the WMI SecurityLimitFlags property: 0
        ''' No_Administrator, 1 Restricted_Token, 2 Specific_Token, 3 Filter_Tokens.
        ''' </summary>
        No_Administrator = 0
        Restricted_Token = 1
        Specific_Token = 2
        Filter_Tokens = 3
    End Enum
    <Browsable(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Description("The identifier by which the job object security limit setting instance is known. " & Global.Microsoft.VisualBasic.ChrW(10) & "As a Kernel object job object names are case sensitive.  Because WMI keys are case insensitive, the name of the named job object must be decorated as follows: a capital letter should be preceded by a backslash.  As a consequence of this convention, 'A' and 'a' are lower case and '\A' and '\a' are upper case.")> Public ReadOnly Property SettingID() As String
        Get
            ' SettingID is the key used in ConstructPath and has no setter here. Changing it means
            ' writing through LateBoundObject, which then points at a different key.
            Return CType(curObj("SettingID"), String)
        End Get
    End Property
    <Browsable(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Description("This property specifies the SIDs to disable for access checking, if SecurityLimitFlagss is Filter Tokens.This property can be NULL if you do not want to disable any SIDs.")> Public Property SIDsToDisable() As ManagementBaseObject

        Get
            Return CType(curObj("SIDsToDisable"), ManagementBaseObject)
        End Get
        Set(ByVal Value As ManagementBaseObject)
            curObj("SIDsToDisable") = Value
            If ((Me.isEmbedded = False) _
                        AndAlso (Me.AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put()
            End If
        End Set
    End Property
    ''' <summary>
    ''' If the path's class name matches, no WMI call is needed. Otherwise a ManagementObject is
    ''' built for the path and its class and ancestors are checked, which requires the path to
    ''' resolve to a readable object.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' Accepts a direct match on __CLASS, compared case-insensitively with invariant culture.
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        End If
        ' __DERIVATION lists the ancestor classes, so an instance of a subclass also passes. For
        ' example, an object whose __CLASS differs but whose derivation array holds
        ' Win32_NamedJobObjectSecLimitSetting returns True in the loop.
        Dim parentClasses As Array = CType(theObj("__DERIVATION"), Array)
        If (Not (parentClasses) Is Nothing) Then
            Dim count As Integer = 0
            count = 0
            Do While (count < parentClasses.Length)
                If (String.Compare(CType(parentClasses.GetValue(count), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                    Return True
                End If
                count = (count + 1)
            Loop
        End If
        Return False
    End Function
    ''' <summary>
    ''' ComponentModel finds Reset and ShouldSerialize methods by name through property descriptors,
    ''' so these private members can be called by designers even though nothing here calls them.
    ''' Resetting writes null and follows the same commit rule as the setters.
    ''' </summary>
    Private Sub ResetPrivilegesToDelete()
        curObj("PrivilegesToDelete") = Nothing
        If ((Me.isEmbedded = False) _
                    AndAlso (Me.AutoCommitProp = True)) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Sub ResetRestrictedSIDs()
        curObj("RestrictedSIDs") = Nothing
        If ((Me.isEmbedded = False) _
                    AndAlso (Me.AutoCommitProp = True)) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' Tells the designer a value exists only when SecurityLimitFlags is not null.
    ''' WMIValueTypeConverter uses this to show an empty string instead of the 0 the getter would
    ''' report.
    ''' </summary>
    Private Function ShouldSerializeSecurityLimitFlags() As Boolean
        If (Me.IsSecurityLimitFlagsNull = False) Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Writes null, after which IsSecurityLimitFlagsNull is True and the getter reports 0.
    ''' </summary>
    Private Sub ResetSecurityLimitFlags()
        curObj("SecurityLimitFlags") = Nothing
        If ((Me.isEmbedded = False) _
                    AndAlso (Me.AutoCommitProp = True)) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub
    Private Sub ResetSIDsToDisable()
        curObj("SIDsToDisable") = Nothing
        If ((Me.isEmbedded = False) _
                    AndAlso (Me.AutoCommitProp = True)) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    'Method used to commit private properties to WMI
    <Browsable(True)> _
    Public Sub CommitObject()
        ' Writes every change stored in curObj since the last Put, which is the only way to save
        ' changes when AutoCommit is False. Embedded objects are left to whatever object contains
        ' them.
        If (Me.isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    'Private method to validate and construct the path
    Private Shared Function ConstructPath(ByVal keySettingID As String) As String
        Dim strPath As String
        ' Tracing the escaping: a decorated key \Job becomes SettingID="\\Job", and a key holding
        ' a quote mark becomes \" inside the quotes, so the key cannot end the quoted value early.
        strPath = "root\CimV2:Win32_NamedJobObjectSecLimitSetting"
        ' The key is placed between double quotes, with backslashes and quotes escaped.
        ' Example: "job1" gives
        ' root\CimV2:Win32_NamedJobObjectSecLimitSetting.SettingID="job1".
        strPath = String.Concat(strPath, ".SettingID=", """", keySettingID.Replace("\", "\\").Replace("""", "\"""), """")
        Return strPath
    End Function

    'Different overloads of GetInstances() help in enumerating instances of the WMI class.
    Public Overloads Shared Function GetInstances() As NamedJobObjectSecLimitSettingCollection
        ' Uses the scope and options fallbacks of the two-argument overload below.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    Public Overloads Shared Function GetInstances(ByVal condition As String) As NamedJobObjectSecLimitSettingCollection
        ' A Nothing scope and Nothing property list send these overloads through the
        ' three-argument query overload, so a condition is applied as a WHERE clause.
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As NamedJobObjectSecLimitSettingCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As NamedJobObjectSecLimitSettingCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As NamedJobObjectSecLimitSettingCollection
        ' Scope fallback order: the argument, then StaticScope, then a new scope on root\CimV2.
        ' The same order is used in the query overload and in CreateInstance.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim clsObject As ManagementClass
        Dim pathObj As ManagementPath = New ManagementPath
        pathObj.ClassName = "Win32_NamedJobObjectSecLimitSetting"
        pathObj.NamespacePath = "root\CimV2"
        clsObject = New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Caller options are used unchanged. The defaults set EnsureLocatable, which asks WMI to
        ' include path data so each returned instance can later be written with Put or removed
        ' with Delete.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = True
        End If
        ' The WMI collection is wrapped as is; wrappers are created only when items are read
        ' through the enumerator or CopyTo.
        Return New NamedJobObjectSecLimitSettingCollection(clsObject.GetInstances(enumOptions))
    End Function

    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As NamedJobObjectSecLimitSettingCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As NamedJobObjectSecLimitSettingCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As NamedJobObjectSecLimitSettingCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim enumOptions As EnumerationOptions
        ' SelectQuery builds a WQL query from the class name, the condition (the WHERE part, no
        ' filter when Nothing) and the selected properties (all properties when Nothing). Leaving
        ' out a property means its accessor here returns Nothing or, for SecurityLimitFlags, 0.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_NamedJobObjectSecLimitSetting", condition, selectedProperties))
        enumOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ' This overload has no options parameter, so EnsureLocatable is always on for query
        ' results.
        ObjectSearcher.Options = enumOptions
        Return New NamedJobObjectSecLimitSettingCollection(ObjectSearcher.Get)
    End Function

    <Browsable(True)> _
    Public Shared Function CreateInstance() As NamedJobObjectSecLimitSetting
        Dim mgmtPath As ManagementPath
        Dim mgmtScope As ManagementScope = Nothing
        ' Uses StaticScope when set, else a new scope on root\CimV2.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        mgmtPath = New ManagementPath(CreatedClassName)
        ' CreateInstance on the class returns a new ManagementObject, so the ManagementObject
        ' constructor is chosen and the wrapper is not embedded. Nothing exists in WMI until Put
        ' runs through a setter with AutoCommit or through CommitObject.
        Return New NamedJobObjectSecLimitSetting(New ManagementClass(mgmtScope, mgmtPath, Nothing).CreateInstance)
    End Function

    <Browsable(True)> _
    Public Sub Delete()
        ' Removes the instance at the bound object's path from WMI. The wrapper keeps its last
        ' values in memory afterwards.
        PrivateLateBoundObject.Delete()
    End Sub

    'Collection class to wraps the ManagementObjectCollection which holds the WMI instances
    Public Class NamedJobObjectSecLimitSettingCollection
        Implements System.Collections.ICollection

        'Private member variable holding the collection.
        Private ObjectCollection As ManagementObjectCollection

        'Constructor.
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New()
            ' The collection is kept as given. Count, IsSynchronized and enumeration all forward
            ' to it.
            Me.ObjectCollection = objCollection
        End Sub

        'Property returns the number of objects in the collection.
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property

        'Property returns a value indicating if this collection is synchronized.
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property

        'Property that returns an object to be used in synchronization of the collection.
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns the wrapper itself as the lock object, not the inner collection.
                Return Me
            End Get
        End Property

        'Method that copies the collection into an array.
        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Copies the raw ManagementObjects first, then replaces each copied slot with a new
            ' wrapper. The target array must accept NamedJobObjectSecLimitSetting, for example an
            ' Object array. For index 2 and three items, slots 2, 3 and 4 are rewritten.
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            For i = index To index + Me.ObjectCollection.Count - 1 Step 1
                array.SetValue(New NamedJobObjectSecLimitSetting(CType(array.GetValue(i), ManagementObject)), i)
            Next i
        End Sub

        'Returns the enumerator
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' The inner enumerator is wrapped, so a For Each over this collection yields typed
            ' wrappers instead of ManagementObjects.
            Return New NamedJobObjectSecLimitSetting.NamedJobObjectSecLimitSettingCollection.NamedJobObjectSecLimitSettingEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function

        'Enumerator implementation to enable enumerating over the collection.
        Public Class NamedJobObjectSecLimitSettingEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New()
                Me.ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Every read of Current builds a new wrapper. Its constructor runs the class
                    ' check and throws ArgumentException if the item is neither this class nor a
                    ' subclass.
                    Return New NamedJobObjectSecLimitSetting(CType(Me.ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Moving and resetting go straight to the WMI enumerator; this class keeps no
                ' position of its own.
                Return Me.ObjectEnumerator.MoveNext()
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    'TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        ''' <summary>
        ''' ComponentModel passes the property type to a converter constructor that takes a Type.
        ''' For SecurityLimitFlags that type is SecurityLimitFlagsValues, so baseConverter is the
        ''' standard converter for that enum.
        ''' </summary>
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New()
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            ' Every member except ConvertTo forwards unchanged to the converter of the property
            ' type.
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overloads Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overloads Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overloads Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' With a descriptor context, a property whose ShouldSerialize method returns False is
            ' shown as an empty string. For example, a null SecurityLimitFlags shows blank instead
            ' of No_Administrator, the name of the 0 its getter returns. Without a context the
            ' base converter is used directly.
            If (Not (context) Is Nothing) Then
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False) Then
                    Return ""
                End If
            End If

            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid open SystemProperties into its child
    ''' properties.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        'Private variable to hold the contained ManagementPath
        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            ' Keeps the same object the owning wrapper uses, so these values track that object
            ' rather than a copy taken at creation.
            Me.PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> _
        Public ReadOnly Property [GENUS]() As Integer

            Get
                ' Each property reads one WMI system property, named with two leading underscores,
                ' from the wrapped object on every call. Integer values are cast with CType.
                Return CType(Me.PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property
        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String

            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property
        <Browsable(True)> _
        Public ReadOnly Property [SUPERCLASS]() As String

            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property
        <Browsable(True)> _
        Public ReadOnly Property [DYNASTY]() As String

            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property
        <Browsable(True)> _
        Public ReadOnly Property [RELPATH]() As String

            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property
        <Browsable(True)> _
        Public ReadOnly Property [PROPERTY_COUNT]() As Integer

            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property
        <Browsable(True)> _
        Public ReadOnly Property [DERIVATION]() As String()

            Get
                ' __DERIVATION holds the ancestor class names, the same array CheckIfProperClass
                ' searches when the class name does not match directly.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property
        <Browsable(True)> _
        Public ReadOnly Property [SERVER]() As String

            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property
        <Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String

            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property
        <Browsable(True)> _
        Public ReadOnly Property [PATH]() As String

            Get
                ' __PATH is the full object path, including server and namespace. RELPATH above
                ' holds only the class and key part.
                Return CType(Me.PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class
End Class
