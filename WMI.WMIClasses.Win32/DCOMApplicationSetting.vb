' Wraps one instance of the WMI class Win32_DCOMApplicationSetting in root\CimV2 as a component
' with typed, read-only properties, and adds shared methods to list or create such instances.
' Every getter reads from curObj, which points either at a path-bound ManagementObject (Scope,
' Path, CommitObject and Delete then act on it) or at a bare ManagementBaseObject flagged as
' embedded. Constructors and the Path setter first confirm the object's class through
' CheckIfProperClass. Queries pick their scope from the argument, then the shared StaticScope,
' then a new root\CimV2 scope, and return a nested collection whose enumerator wraps each object
' as it is read.
Option Strict Off
Option Explicit On

Imports System
Imports System.Management
Imports System.ComponentModel
Imports System.Collections
Imports System.Globalization


Public Class DCOMApplicationSetting
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Built in every constructor over the same object that curObj points to, so both views always
    ''' read the same WMI data.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Set by the path constructors and the ManagementObject constructor; stays Nothing for
    ''' embedded objects, so members that use it directly rely on isEmbedded being False.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ''' <summary>
    ''' Set to True by every constructor; in this class it is only stored and returned through
    ''' AutoCommit.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Single source for every property getter, whichever of PrivateLateBoundObject or embeddedObj
    ''' was filled.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor; Scope and Path then return Nothing,
    ''' their setters do nothing and CommitObject skips the Put.
    ''' </summary>
    Private isEmbedded As Boolean
    
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    Private Shared CreatedClassName As String = "Win32_DCOMApplicationSetting"
    
    ''' <summary>
    ''' Shared by all instances; GetInstances and CreateInstance fall back to it when no scope is
    ''' passed, and it is Nothing until StaticScope is set.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    Public Sub New()
        ' With a Nothing path the class check is skipped and the ManagementObject starts without a
        ' path, so it must be given one through Path before it refers to an instance.
        Me.New(Nothing, Nothing, Nothing)
    End Sub
    
    Public Sub New(ByVal keyAppID As String)
        ' ConstructPath turns the key into a full object path; a Nothing key fails at the Replace
        ' call inside ConstructPath.
        Me.New(Nothing, New System.Management.ManagementPath(DCOMApplicationSetting.ConstructPath(keyAppID)), Nothing)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyAppID As String)
        Me.New(mgmtScope, New System.Management.ManagementPath(DCOMApplicationSetting.ConstructPath(keyAppID)), Nothing)
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' The check runs before curObj is set, so ManagementClassName returns the fixed class name
        ' here and the path must name that class or resolve to an object whose class or ancestor
        ' is that class.
        If ((Not (path) Is Nothing) _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' curObj is assigned last, after the system-properties view, so every getter and that view
        ' share this one object.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' Accepts the object when its __CLASS or any entry of its __DERIVATION matches the class
        ' name, ignoring case.
        If CheckIfProperClass(theObject) = true Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Picked at compile time only for values typed as ManagementBaseObject; a value typed as
    ''' ManagementObject goes to the previous overload and is treated as bound.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If CheckIfProperClass(theObject) = true Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Fixed text; it does not follow the namespace of the scope actually in use.
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to CreatedClassName when curObj is Nothing (as during construction), has
            ' no ClassPath, or yields no __CLASS value; for an instance of a derived class it
            ' returns that derived class name, which later class checks then compare against.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj("__CLASS"),String)
                    If ((strRet Is Nothing) _
                                OrElse (strRet Is System.String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Gives callers the raw WMI object, so properties not wrapped here can still be read
            ' or set through its indexer.
            Return curObj
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects carry no scope of their own, so Nothing is returned instead of
            ' touching the unset PrivateLateBoundObject.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            ' For embedded objects the assignment is dropped without error.
            If (isEmbedded = false) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <Browsable(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' The check gets Nothing for scope and options rather than this object's current
                ' Scope, and compares against ManagementClassName, which now reflects curObj's own
                ' __CLASS.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            ' Affects every later call to GetInstances or CreateInstance that passes no scope,
            ' across all instances of this class.
            statMgmtScope = value
        End Set
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Description("The AppID property is a Globally Unique Identifier (GUID) for this DCOM application.")>  _
    Public ReadOnly Property AppID() As String
        Get
            ' AppID is the key used by ConstructPath; like the other string getters it returns
            ' Nothing when the WMI value is null, because CType of Nothing to String yields
            ' Nothing.
            Return CType(curObj("AppID"),String)
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsAuthenticationLevelNull() As Boolean
        Get
            ' Feeds ShouldSerializeAuthenticationLevel, which decides whether the grid shows the
            ' value or a blank.
            If (curObj("AuthenticationLevel") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Description("The AuthenticationLevel property specifies the minimum client authentication level required by this COM server. If NULL, the default values are used. Authentication levels include:" & vbLf & "None - no authentication is performed." & vbLf & "Connect - authentication is performed only when the client establishes a relationship with the application." & vbLf & "Call - authentication is performed only at the beginning of each call when the application receives the request." & vbLf & "Packet - authentication is performed on all data received from the client." & vbLf & "PacketIntegrity - all the data transferred between client and application is authenticated and verified." & vbLf & "PacketPrivacy - The properties of the other authentication levels are used, and all data is encrypted.")>  _
    <TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property AuthenticationLevel() As AuthenticationLevelValues
        Get
            ' A null value maps to 0, which is INVALID_ENUM_VALUE, so IsAuthenticationLevelNull is
            ' the only way to tell unset from a real level; a stored 6 goes through
            ' Convert.ToInt64 and comes back as PacketPrivacy.
            If (curObj("AuthenticationLevel") Is Nothing) Then
                Return CType(System.Convert.ToInt64(0),AuthenticationLevelValues)
            Else
                Return CType(System.Convert.ToInt64(curObj("AuthenticationLevel")),AuthenticationLevelValues)
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Description("A short textual description (one-line string) of the CIM_Setting object.")>  _
    Public ReadOnly Property Caption() As String
        Get
            Return CType(curObj("Caption"),String)
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Description("The CustomSurrogate property contains the name of the custom surrogate in which the in-process DCOM application is activated. If this value is NULL and the UseSurrogate key is TRUE, then the system provides a surrogate process.")>  _
    Public ReadOnly Property CustomSurrogate() As String
        Get
            Return CType(curObj("CustomSurrogate"),String)
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Description("A textual description of the CIM_Setting object.")>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"),String)
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsEnableAtStorageActivationNull() As Boolean
        Get
            ' Feeds ShouldSerializeEnableAtStorageActivation and so the blank display of an unset
            ' value.
            If (curObj("EnableAtStorageActivation") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Description("The EnableAtStorageActivation property indicates whether the instance of the DCOM application retrieves the saved state of the application or begins from the state in which the application is first initialized.")>  _
    <TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property EnableAtStorageActivation() As Boolean
        Get
            ' Null returns False, which looks the same as a stored False unless
            ' IsEnableAtStorageActivationNull is checked.
            If (curObj("EnableAtStorageActivation") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("EnableAtStorageActivation"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Description("The LocalService property contains the name for the services provided by the DCOM application.")>  _
    Public ReadOnly Property LocalService() As String
        Get
            Return CType(curObj("LocalService"),String)
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Description("The RemoteServerName property indicates the name of the remote server where the application is activated.")>  _
    Public ReadOnly Property RemoteServerName() As String
        Get
            Return CType(curObj("RemoteServerName"),String)
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Description("The RunAsUser property indicates whether the application is to be run under a specific user account on activation.")>  _
    Public ReadOnly Property RunAsUser() As String
        Get
            Return CType(curObj("RunAsUser"),String)
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Description("The ServiceParameters property contains the command line parameters passed to the DCOM application. This is valid only if the application is written as a Win32 service")>  _
    Public ReadOnly Property ServiceParameters() As String
        Get
            Return CType(curObj("ServiceParameters"),String)
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Description("The identifier by which the CIM_Setting object is known.")>  _
    Public ReadOnly Property SettingID() As String
        Get
            Return CType(curObj("SettingID"),String)
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsUseSurrogateNull() As Boolean
        Get
            ' Feeds ShouldSerializeUseSurrogate and so the blank display of an unset value.
            If (curObj("UseSurrogate") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <Description("The UseSurrogate property specifies whether the DCOM application can be activated as an out-of-processserver by use of a surrogate executable.")>  _
    <TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property UseSurrogate() As Boolean
        Get
            ' Null returns False, which looks the same as a stored False unless IsUseSurrogateNull
            ' is checked.
            If (curObj("UseSurrogate") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("UseSurrogate"),Boolean)
            End If
        End Get
    End Property
    
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' Fast path: a path whose class name equals ManagementClassName, compared
        ' case-insensitively with the invariant culture, passes without contacting WMI; otherwise
        ' a ManagementObject is bound to the path so the instance's own __CLASS and __DERIVATION
        ' decide, which lets a path to a derived-class instance through.
        If ((Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' Direct match: the object's __CLASS equals the expected class name, ignoring case.
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION holds the names of the object's ancestor classes; any case-insensitive
            ' match accepts it, so an object of a class X whose __DERIVATION begins with
            ' Win32_DCOMApplicationSetting returns True on the first entry.
            Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        ' Reached when neither __CLASS nor any ancestor matches, or when __DERIVATION is null.
        Return false
    End Function
    
    ''' <summary>
    ''' The component model finds these private methods by the name pattern ShouldSerialize plus
    ''' property name; each returns False when the WMI value is null, and
    ''' WMIValueTypeConverter.ConvertTo turns that into an empty display string.
    ''' </summary>
    Private Function ShouldSerializeAuthenticationLevel() As Boolean
        If (Me.IsAuthenticationLevelNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeEnableAtStorageActivation() As Boolean
        If (Me.IsEnableAtStorageActivationNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeUseSurrogate() As Boolean
        If (Me.IsUseSurrogateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' Put writes the current property values of the bound object back through WMI; embedded
        ' objects have no path to write to, so nothing happens for them.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' With keyAppID x the result is root\CimV2:Win32_DCOMApplicationSetting.AppID="x".
    ''' keyAppID is placed between the quotes, with backslashes and quotes escaped.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyAppID As String) As String
        Dim strPath As String = "root\CimV2:Win32_DCOMApplicationSetting"
        ' Example: keyAppID a\b gives root\CimV2:Win32_DCOMApplicationSetting.AppID="a\\b";
        ' doubling backslashes before escaping quotes keeps the backslashes added for quotes from
        ' being doubled again.
        strPath = String.Concat(strPath, String.Concat(".AppID=", String.Concat("""", String.Concat(keyAppID.Replace("\", "\\").Replace("""", "\"""), """"))))
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As DCOMApplicationSettingCollection
        ' The CType casts pick the scope-and-options overload instead of one taking strings; both
        ' Nothing means fallback scope and default options.
        Return DCOMApplicationSetting.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As DCOMApplicationSettingCollection
        ' Nothing for selectedProperties means every property is fetched.
        Return DCOMApplicationSetting.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As DCOMApplicationSettingCollection
        Return DCOMApplicationSetting.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As DCOMApplicationSettingCollection
        Return DCOMApplicationSetting.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As DCOMApplicationSettingCollection
        ' Scope is chosen in order: the argument, then StaticScope, then a new scope on
        ' root\CimV2; the same rule appears in the other overload and in CreateInstance.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New System.Management.ManagementPath
        pathObj.ClassName = "Win32_DCOMApplicationSetting"
        pathObj.NamespacePath = "root\CimV2"
        ' Lists every instance of the class without any filter; the class path always names
        ' root\CimV2.
        Dim classObj As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' Default options set EnsureLocatable so each returned object carries a path that
        ' CommitObject and Delete can use; options passed in are used as given.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New DCOMApplicationSettingCollection(classObj.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As DCOMApplicationSettingCollection
        Return DCOMApplicationSetting.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As DCOMApplicationSettingCollection
        Return DCOMApplicationSetting.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As DCOMApplicationSettingCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds a WQL SELECT on the class from the optional WHERE condition and
        ' property list; a Nothing condition returns all instances, and with a property list the
        ' properties not listed come back null, so their getters return Nothing, 0 or False.
        Dim ObjectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_DCOMApplicationSetting", condition, selectedProperties))
        Dim enumOptions As New System.Management.EnumerationOptions
        ' EnsureLocatable is always set here, since this overload takes no options argument.
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New DCOMApplicationSettingCollection(ObjectSearcher.Get)
    End Function
    
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As DCOMApplicationSetting
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the ManagementObject
        ' constructor applies: the result is not embedded and CommitObject will Put it, while
        ' until then the new instance exists only locally.
        Return New DCOMApplicationSetting(tmpMgmtClass.CreateInstance)
    End Function
    
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the WMI instance the bound object refers to; the wrapper itself stays usable as
        ' a local object.
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Wraps a ManagementObjectCollection and turns its elements into DCOMApplicationSetting
    ''' wrappers only when they are copied out or enumerated.
    ''' </summary>
    Public Class DCOMApplicationSettingCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
            
            ObjectCollection = objCollection
        End Sub
        
        <Browsable(false)>  _
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                ' Passed through to the inner collection.
                Return ObjectCollection.Count
            End Get
        End Property
        
        <Browsable(false)>  _
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        
        <Browsable(false)>  _
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns this wrapper rather than anything from the inner collection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Raw ManagementObjects are copied first and then each slot is replaced by a wrapper,
            ' so the array's element type must accept both, such as Object; with index 2 and three
            ' objects, slots 2, 3 and 4 end up holding wrappers.
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To (index + ObjectCollection.Count - 1)
                array.SetValue(New DCOMApplicationSetting(CType(array.GetValue(nCtr),System.Management.ManagementObject)), nCtr)
            Next
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Each call gets a new wrapping enumerator over a new inner enumerator.
            Return New DCOMApplicationSettingEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        Public Class DCOMApplicationSettingEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                
                ObjectEnumerator = objEnum
            End Sub
            
            <Browsable(false)>  _
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read, so two reads at the same position give
                    ' distinct objects over one ManagementObject, each having run
                    ' CheckIfProperClass.
                    Return New DCOMApplicationSetting(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Advances the inner enumerator; Current must not be read before the first True
                ' from here.
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ''' <summary>
    ''' Named in the TypeConverter attributes on AuthenticationLevel, EnableAtStorageActivation and
    ''' UseSurrogate; the component model passes the property type to the constructor, and every
    ''' member forwards to that type's standard converter except ConvertTo.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            
            ' For example, Boolean properties get a BooleanConverter and the enum property gets an
            ' EnumConverter.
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
            ' When the property reports ShouldSerializeValue False, which for the three nullable
            ' properties comes from their ShouldSerialize methods on a null WMI value, an empty
            ' string is returned so the grid shows a blank instead of 0 or False; without a
            ' context the base converter always handles it.
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' Exposes the WMI system properties (names starting with two underscores) of the object it was
    ''' given; ExpandableObjectConverter lets a property grid expand it as a nested node.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            
            ' Holds the same object as the outer wrapper's curObj, so changes made through
            ' LateBoundObject show here too.
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CType of a null value to Integer yields 0, so a missing __GENUS reads as 0.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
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
                ' As with GENUS, a null value reads as 0.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The array from __DERIVATION is cast straight to String(); CheckIfProperClass
                ' reads the same system property as a plain Array.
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
    
    ''' <summary>
    ''' Long base type matches the Convert.ToInt64 in the AuthenticationLevel getter; values 1 to 6
    ''' run from no authentication to full encryption, as the property description lists.
    ''' </summary>
    Public Enum AuthenticationLevelValues As Long
        
        None = 1
        
        Connect = 2
        
        [Call] = 3
        
        Packet = 4
        
        PacketIntegrity = 5
        
        PacketPrivacy = 6
        
        ''' <summary>
        ''' What the AuthenticationLevel getter returns when the WMI value is null; it is not one of
        ''' the six levels.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum
End Class
