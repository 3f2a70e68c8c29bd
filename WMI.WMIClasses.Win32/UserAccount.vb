Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

''' <summary>
'''    Represents a WMI instance of a a Windows 32 Win32_UserAccount
''' </summary>
Public Class UserAccount
    Inherits System.ComponentModel.Component

    Dim PrivateSystemProperties As ManagementSystemProperties

    '/ <summary>
    '/    Private property to hold the WMI namespace in which the class resides.
    '/ </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    '/ <summary>
    '/    Private property to hold the name of WMI class which created this class.
    '/ </summary>
    Private Shared CreatedClassName As String = "Win32_UserAccount"

    '/ <summary>
    '/    Private variable to hold the embedded property representing the instance.
    '/ </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject

    '/ <summary>
    '/    Flag to indicate if changes are committed to WMI immediately.
    '/ </summary>
    Private AutoCommitProp As Boolean

    '/ <summary>
    '/   Embedded object to hold base class properties.
    '/ </summary>
    Private embeddedObj As System.Management.ManagementBaseObject

    '/ <summary>
    '/   The current WMI object used
    '/ </summary>
    Private curObj As System.Management.ManagementBaseObject

    '/ <summary>
    '/   Flag to indicate if the instance is an embedded object.
    '/ </summary>
    Private isEmbedded As Boolean

    '/ <summary>
    '/   Static scope object used for all instances of derived class
    '/ </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    '/ <summary>
    '/    The default constructor.  It returns a class which is not bound to any WMI object.
    '/ </summary>
    Public Sub New()
        MyClass.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '/ <summary>
    '/    The constructor which takes a string containing a key name.
    '/ </summary>
    Public Sub New(ByVal keyDomain As String, ByVal keyName As String)
        MyClass.New(Nothing, New System.Management.ManagementPath(ConstructPath(keyDomain, keyName)), Nothing)
    End Sub

    '/ <summary>
    '/    The constructor which takes a string containing a key name and a reference to a scope holding the namespace.
    '/ </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyDomain As String, ByVal keyName As String)
        MyClass.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyDomain, keyName)), Nothing)
    End Sub

    '/ <summary>
    '/    The constructor which takes a reference to the path of the WMI class, and an object
    '/    used to get options for the object.
    '/ </summary>
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyClass.New(Nothing, path, getOptions)
    End Sub

    '/ <summary>
    '/    The constructor which takes a reference to the path of the WMI object, and
    '/    a scope having the namespace details.
    '/ </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        MyClass.New(mgmtScope, path, Nothing)
    End Sub

    '/ <summary>
    '/    The constructor which takes a reference to the path to the WMI object.
    '/ </summary>
    Public Sub New(ByVal path As System.Management.ManagementPath)
        MyClass.New(Nothing, path, Nothing)
    End Sub

    ''' <summary>
    ''' AutoCommit starts True, so by default each property set is written to WMI at once.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        AutoCommitProp = true
        isEmbedded = false
        ' A null path skips the check and leaves an unbound object, which is what the
        ' parameterless constructor relies on.
        if ((Not (path) Is Nothing)) then
            ' curObj is still Nothing at this point, so ManagementClassName gives the fixed
            ' Win32_UserAccount name that the path is checked against.
            if (CheckIfProperClass(mgmtScope, path, getOptions) <> true) then
                Throw New System.ArgumentException("Class name does not match.")
            end if
        end if
        ' A null scope or null options are passed through as they are. No constructor consults
        ' StaticScope.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = new ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    '/ <summary>
    '/    The constructor which takes a reference to the WMI object.
    '/ </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        AutoCommitProp = true
        isEmbedded = false
        ' The given object is kept by reference, so changes made through this wrapper appear in
        ' that same ManagementObject.
        if (CheckIfProperClass(theObject) = true) then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = new ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        else
            Throw New System.ArgumentException("Class name does not match.")
        end if
    End Sub

    '/ <summary>
    '/    The constructor which takes a reference to an embedded WMI object
    '/ </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        ' An embedded object never gets a PrivateLateBoundObject. Scope and Path return Nothing
        ' for it, their setters do nothing, and property changes stay in the embedded object
        ' because Put is never called.
        MyBase.New()
        AutoCommitProp = true
        isEmbedded = false
        if (CheckIfProperClass(theObject) = true) then
            embeddedObj = theObject
            PrivateSystemProperties = new ManagementSystemProperties(theObject)
            curObj = embeddedObj
            ' Set only after the class check passes. This flag gates every Put, Scope and Path
            ' access in the class.
            isEmbedded = true
        else
            Throw New System.ArgumentException("Class name does not match.")
        end if
    End Sub

    '/ <summary>
    '/    Property returns the namespace of the WMI class.
    '/ </summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Always this constant, whatever scope the object is bound to.
            Return "root\CimV2"
        End Get
    End Property

    '/ <summary>
    '/    Property returns the name of the WMI class.
    '/ </summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            ' Until an object is bound, or when its __CLASS is empty, the fixed class name is
            ' reported. Constructor-time class checks compare against this value.
            If ((Not (curObj) Is Nothing)) Then
                If ((Not (curObj.ClassPath) Is Nothing)) Then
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

    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() as ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    '/ <summary>
    '/    Property pointing to an embedded object to get WMI object properties.
    '/ </summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns the object in use, bound or embedded. Changes made through it directly are
            ' not committed by AutoCommit.
            Return curObj
        End Get
    End Property

    '/ <summary>
    '/    Property to show/set the scope of the object.  The scope contains the
    '/    namespace of the class on which all operations will be done.
    '/ </summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Nothing for an embedded object, which has no ManagementObject of its own.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            if (isEmbedded = false) then
                PrivateLateBoundObject.Scope = value
            end if
        End Set
    End Property

    '/ <summary>
    '/    Property which determines if the object will commit changes
    '/    immediately to WMI.  The default is TRUE.
    '/ </summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property

    '/ <summary>
    '/    Property returns the full path of the WMI object.
    '/ </summary>
    <Browsable(true)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            if (isEmbedded = false) then
                ' Checked against the current class name, which for a bound object is its __CLASS.
                ' A path to a different class raises ArgumentException and leaves the path
                ' unchanged.
                if (CheckIfProperClass(Nothing, value, Nothing) = true) then
                    PrivateLateBoundObject.Path = value
                else
                    Throw New System.ArgumentException("Class name does not match.")
                end if
            end if
        End Set
    End Property

    '/ <summary>
    '/    Public static scope property which is used by the various methods.
    '/    The scope contains the namespace path on which the object will work.
    '/    The path is set to "root\CimV2" by default.
    '/ </summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Read by GetInstances and CreateInstance when no scope is passed; constructors do not
            ' use it.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property

    '/ <summary>
    '/    Property indicating if the value of AccountType property is null. Returns TRUE if the value is null,
    '/    otherwise returns FALSE. 
    '/ </summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsAccountTypeNull() As Boolean
        Get
            If (curObj.Item("AccountType") Is Nothing) Then
                Return True
            Else
                Return false
            End If
        End Get
    End Property

    '/ <summary>
    '/    Property indicating the AccountType flags. 
    '/ </summary>
    <TypeConverter(Gettype(WMIValueTypeConverter)), Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The AccountType property contains flags describing the characteristics of Win32 user account:" & vbLf & "UF_TEMP_DUPLICATE_ACCOUNT - Local user account for users whose primary account is in another dom" & _
            "ain. This account provides user access to this domain, but not to any domain tha" & _
            "t trusts this domain." & vbLf & "UF_NORMAL_ACCOUNT - default account type that representing a typical user. " & vbLf & "UF_INTERDOMAIN_TRUST_ACCOUNT - account is for a system domai" & _
            "n that trusts other domains." & vbLf & "UF_WORKSTATION_TRUST_ACCOUNT - This is a computer account for a Windows N" & _
            "T/Windows 2000 machine that is a member of this domain." & vbLf & "UF_SERVER_TRUST_ACCOUNT - account is for a system backup domain " & _
            "controller that is a member of this domain. " & vbLf)> _
    Public ReadOnly Property AccountType() As AccountTypeValues
        Get
            ' A null value reads as 0, which is INVALID_ENUM_VALUE. The value is a bit mask, so a
            ' combination of flags casts to a number with no single enum name.
            If (curObj.Item("AccountType") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),AccountTypeValues)
            Else
                Return CType(System.Convert.ToInt32(curObj.Item("AccountType")),AccountTypeValues)
            End If
        End Get
    End Property

    '/ <summary>
    '/    Property returns the short description of the object—a 
    '/    one-line string. This property is inherited from CIM_ManagedSystemElement.
    '/ </summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The Caption property is a short textual description (one-line string) of the object.")> _
    Public ReadOnly Property Caption() As String
        Get
            Return CType(curObj.Item("Caption"),String)
        End Get
    End Property

    '/ <summary>
    '/    Property returns the description of the object.
    '/ </summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The Description property provides a textual description of the object. ")> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj.Item("Description"),String)
        End Get
    End Property

    '/ <summary>
    '/    Property indicating if the value of Disabled property is null. Returns TRUE if the value is null,
    '/    otherwise returns FALSE.
    '/ </summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDisabledNull() As Boolean
        Get
            If (curObj.Item("Disabled") Is Nothing) Then
                Return True
            Else
                Return false
            End If
        End Get
    End Property

    '/ <summary>
    '/    Property indicating if the user can log onto the system. Value is
    '/    TRUE if the user's account has been disabled, and FALSE if it has 
    '/    not been disabled.Log on will not be permitted untill this member is FALSE.
    '/ </summary>
    <Browsable(true), TypeConverter(Gettype(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The Disabled property determines whether the Win32 user account is disabled." & vbLf & "Values: TRUE or FALSE. If TRUE, the user account is disabled.")> _
    Public Property Disabled() As Boolean
        Get
            ' A null value reads as False, the same as an explicit False; IsDisabledNull tells the
            ' two apart.
            If (curObj.Item("Disabled") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj.Item("Disabled"),Boolean)
            End If
        End Get
        Set
            ' The value goes into the in-memory object first. Put writes the object to WMI only
            ' when it is bound rather than embedded and AutoCommit is on; otherwise nothing
            ' reaches the system until CommitObject. Each commit is a separate WMI call, so to
            ' change several properties, turn AutoCommit off and commit once.
            curObj.Item("Disabled") = value
            if ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) then
                PrivateLateBoundObject.Put
            end if
        End Set
    End Property

    '/ <summary>
    '/    Property returns the name of a Windows domain.
    '/ </summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The Domain property indicates the name of the Windows domain to which the user account" & _
            " belongs." & vbLf & "Example: NA-SALES")> _
    Public ReadOnly Property Domain() As String
        Get
            Return CType(curObj.Item("Domain"),String)
        End Get
    End Property

    '/ <summary>
    '/    Property the full name of the local user.
    '/ </summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The FullName property indicates the full name of the local user." & vbLf & "Example: Thomas Willi" & _
            "ams")> _
    Public Property FullName() As String
        Get
            Return CType(curObj.Item("FullName"),String)
        End Get
        Set
            ' Same commit rule as Disabled. Setting Nothing stores a null, as ResetFullName does.
            curObj.Item("FullName") = value
            if ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) then
                PrivateLateBoundObject.Put
            end if
        End Set
    End Property

    '/ <summary>
    '/    Property indicating if the value of InstallDate property is null. Returns TRUE if the value is null,
    '/    otherwise returns FALSE.
    '/ </summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (curObj.Item("InstallDate") Is Nothing) Then
                Return True
            Else
                Return false
            End If
        End Get
    End Property

    '/ <summary>
    '/    Property returns the date and time the object was installed. This property
    '/    does not need a value to indicate that the object is installed. This property
    '/    is inherited from CIM_ManagedSystemElement.
    '/ </summary>
    <Browsable(true), TypeConverter(Gettype(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The InstallDate property is datetime value indicating when the object was installed. A lack" & _
            " of a value does not indicate that the object is not installed.")> _
    Public ReadOnly Property InstallDate() As DateTime
        Get
            ' A missing date reads as DateTime.MinValue. A present one must be a full 25-character
            ' string, or ToDateTime throws ArgumentOutOfRangeException.
            If (curObj.Item("InstallDate") Is Nothing) Then
                Return DateTime.MinValue
            Else
                Return ToDateTime(CType(curObj.Item("InstallDate"),String))
            End If
        End Get
    End Property

    '/ <summary>
    '/    Property indicating if the value of LocalAccount property is null. Returns TRUE if the value is null,
    '/    otherwise returns FALSE.
    '/ </summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsLocalAccountNull() As Boolean
        Get
            If (curObj.Item("LocalAccount") Is Nothing) Then
                Return True
            Else
                Return false
            End If
        End Get
    End Property

    '/ <summary>
    '/    Property indicating if the account was defined on the local machine. Value is
    '/    TRUE for an account defined on the local system, and FALSE for other accounts.
    '/    To retrieve only accounts defined on the local machine state a query that includes
    '/    the condition LocalAccount=TRUE
    '/ </summary>
    <TypeConverter(Gettype(WMIValueTypeConverter)), Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The LocalAccount property indicates whether the account is defined on the local machine. T" & _
            "o retrieve only accounts defined on the local machine state a query that includ" & _
            "es the condition 'LocalAccount=TRUE'.")> _
    Public ReadOnly Property LocalAccount() As Boolean
        Get
            If (curObj.Item("LocalAccount") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj.Item("LocalAccount"),Boolean)
            End If
        End Get
    End Property

    '/ <summary>
    '/    Property indicating if the value of Lockout property is null. Returns TRUE if the value is null,
    '/    otherwise returns FALSE.
    '/ </summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsLockoutNull() As Boolean
        Get
            If (curObj.Item("Lockout") Is Nothing) Then
                Return True
            Else
                Return false
            End If
        End Get
    End Property

    '/ <summary>
    '/    Property indication if the user's account has been locked out due to excessive attempts to access the specified domain using 
    '/    bad logon credentials. The value is TRUE if the account is locked, and FALSE if it is not 
    '/    locked out.Log on will not be permitted untill this member is FALSE.
    '/ </summary>
    <Browsable(true), TypeConverter(Gettype(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The Lockout property determines whether the user account is locked out of the Win32 system" & _
            "." & vbLf & "Values: TRUE or FALSE. If TRUE, the user account is locked out.")> _
    Public Property Lockout() As Boolean
        Get
            If (curObj.Item("Lockout") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj.Item("Lockout"),Boolean)
            End If
        End Get
        Set
            ' Same commit rule as Disabled.
            curObj.Item("Lockout") = value
            if ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) then
                PrivateLateBoundObject.Put
            end if
        End Set
    End Property

    '/ <summary>
    '/    Property returns the name of an account on a Windows domain. Inherited 
    '/    from CIM_ManagedSystemElement.
    '/ </summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The Name property indicates the name of the Win32 user account on the domain specif" & _
            "ied by the Domain member of this class." & vbLf & "Example: thomasw")> _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj.Item("Name"),String)
        End Get
    End Property

    '/ <summary>
    '/    Property indicating if the value of PasswordChangeable property is null. Returns TRUE if the value is null,
    '/    otherwise returns FALSE.
    '/ </summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPasswordChangeableNull() As Boolean
        Get
            If (curObj.Item("PasswordChangeable") Is Nothing) Then
                Return True
            Else
                Return false
            End If
        End Get
    End Property

    '/ <summary>
    '/    Property indication if the password of the user account can be changed. Value is 
    '/    TRUE if the password can be changed or set, and FALSE if it cannot.
    '/ </summary>
    <Browsable(true), TypeConverter(Gettype(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The PasswordChangeable property determines whether the password on the Win32 user account c" & _
            "an be changed." & vbLf & "Values: TRUE or FALSE. If TRUE, the password can be changed.")> _
    Public Property PasswordChangeable() As Boolean
        Get
            If (curObj.Item("PasswordChangeable") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj.Item("PasswordChangeable"),Boolean)
            End If
        End Get
        Set
            ' Same commit rule as Disabled.
            curObj.Item("PasswordChangeable") = value
            if ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) then
                PrivateLateBoundObject.Put
            end if
        End Set
    End Property

    '/ <summary>
    '/    Property indicating if the value of PasswordExpires property is null. Returns TRUE if the value is null,
    '/    otherwise returns FALSE.
    '/ </summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPasswordExpiresNull() As Boolean
        Get
            If (curObj.Item("PasswordExpires") Is Nothing) Then
                Return True
            Else
                Return false
            End If
        End Get
    End Property

    '/ <summary>
    '/    Property indication if the password of the user account can be set to
    '/    never expire. Value is TRUE if the password can be set to never expire, otherwise it 
    '/    is FALSE.
    '/ </summary>
    <TypeConverter(Gettype(WMIValueTypeConverter)), Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The PasswordExpires property determines whether the password on the Win32 user account w" & _
            "ill expire." & vbLf & "Values: TRUE or FALSE. If TRUE, the password will expire.")> _
    Public Property PasswordExpires() As Boolean
        Get
            If (curObj.Item("PasswordExpires") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj.Item("PasswordExpires"),Boolean)
            End If
        End Get
        Set
            ' Same commit rule as Disabled.
            curObj.Item("PasswordExpires") = value
            if ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) then
                PrivateLateBoundObject.Put
            end if
        End Set
    End Property

    '/ <summary>
    '/    Property indicating if the value of PasswordRequired property is null. Returns TRUE if the value is null,
    '/    otherwise returns FALSE.
    '/ </summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPasswordRequiredNull() As Boolean
        Get
            If (curObj.Item("PasswordRequired") Is Nothing) Then
                Return True
            Else
                Return false
            End If
        End Get
    End Property

    '/ <summary>
    '/    Property indicating if a password is required for the user account. 
    '/    Value is TRUE if a password is required, and FALSE otherwise.
    '/ </summary>
    <Browsable(true), TypeConverter(Gettype(WMIValueTypeConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The PasswordRequired property determines whether a password is required on the Win32 user acc" & _
            "ount." & vbLf & "Values: TRUE or FALSE. If TRUE, a password is required.")> _
    Public Property PasswordRequired() As Boolean
        Get
            If (curObj.Item("PasswordRequired") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj.Item("PasswordRequired"),Boolean)
            End If
        End Get
        Set
            ' Same commit rule as Disabled.
            curObj.Item("PasswordRequired") = value
            if ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) then
                PrivateLateBoundObject.Put
            end if
        End Set
    End Property

    '/ <summary>
    '/    Property returns the SID of the user account.
    '/ </summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The SID property contains the security identifier (SID) for this account. a SID is a s" & _
            "tring value of variable length used to identify a trustee. Each account has a un" & _
            "ique SID issued by an authority (such as a Windows domain), stored in a security" & _
            " database. When a user logs on, the system retrieves the user's SID from the dat" & _
            "abase and places it in the user's access token. The system uses the SID in the u" & _
            "ser's access token to identify the user in all subsequent interactions with Wind" & _
            "ows security. When a SID has been used as the unique identifier for a user or gr" & _
            "oup, it cannot be used again to identify another user or group.")> _
    Public ReadOnly Property SID() As String
        Get
            Return CType(curObj.Item("SID"),String)
        End Get
    End Property

    '/ <summary>
    '/    Property indicating if the value of SIDType property is null. Returns TRUE if the value is null,
    '/    otherwise returns FALSE.
    '/ </summary>
    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSIDTypeNull() As Boolean
        Get
            If (curObj.Item("SIDType") Is Nothing) Then
                Return True
            Else
                Return false
            End If
        End Get
    End Property

    '/ <summary>
    '/    Property returns an enumerated value indicating the type of security identifier
    '/    of the account.
    '/ </summary>
    <TypeConverter(Gettype(WMIValueTypeConverter)), Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The SIDType property contains enumerated values that specify the type of security identifie" & _
            "r (SID). SIDTypes include:" & vbLf & "SidTypeUser - Indicates a user SID." & vbLf & "SidTypeGroup - I" & _
            "ndicates a group SID." & vbLf & "SidTypeDomain - Indicates a domain SID." & vbLf & "SidTypeAlias -" & _
            " Indicates an alias SID." & vbLf & "SidTypeWellKnownGroup - Indicates a SID for a well-known group." & vbLf & "SidType" & _
            "DeletedAccount - Indicates a SID for a deleted account." & vbLf & "SidTypeInvalid - Indicates an invalid SID." & vbLf & "Si" & _
            "dTypeUnknown - Indicates an unknown SID type." & vbLf & "SidTypeComputer - Indicates a SID for a computer." & vbLf)> _
    Public ReadOnly Property SIDType() As SIDTypeValues
        Get
            ' A null value reads as 0, INVALID_ENUM_VALUE, which no SID type uses.
            If (curObj.Item("SIDType") is Nothing) Then
                Return CType(System.Convert.ToInt32(0),SIDTypeValues)
            Else
                Return CType(System.Convert.ToInt32(curObj.Item("SIDType")),SIDTypeValues)
            End If
        End Get
    End Property

    '/ <summary>
    '/    Property returns the current status of the object. Various
    '/    operational and non-operational statuses can be defined. Operational statuses
    '/    include: "OK", "Degraded" and "Pred Fail" (an element may be functioning properly
    '/    but predicts a failure in the near future--an example is a SMART-enabled hard 
    '/    drive). Non-operational statuses can also be specified. These include: "Error", 
    '/    "Starting", "Stopping" and "Service". The latter, "Service", can apply during 
    '/    mirror-resilvering of a disk, reload of a user permissions list, or other
    '/    administrative work. Not all such work can be done in the "OK" state. This property
    '/    is inherited from CIM_ManagedSystemElement.
    '/ </summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The Status property is a string indicating the current status of the object. Various" & _
            " operational and non-operational statuses can be defined. Operational statuses ar" & _
            "e ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may " & _
            "be functioning properly but predicting a failure in the near future. An example " & _
            "is a SMART-enabled hard drive. Non-operational statuses can also be specified. T" & _
            "hese are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", c" & _
            "ould apply during mirror-resilvering of a disk, reload of a user permissions lis" & _
            "t, or other administrative work. Not all such work is on-line, yet the managed e" & _
            "lement is neither ""OK"" nor in one of the other states.")> _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj.Item("Status"),String)
        End Get
    End Property

    '/ <summary>
    '/    Private method to validate if the WMI object is a member of the proper class or is
    '/    derived from the proper class.
    '/ </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' A path whose class name matches the expected name, ignoring case under the invariant
        ' culture, is accepted without contacting WMI. Anything else, including a path with no
        ' class name, falls through to a check on the object itself.
        if ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) then
            Return true
        end if
        ' Reading the properties of this new ManagementObject in the other overload needs the
        ' object loaded from WMI, so this check can reach the system and fail if the object cannot
        ' be found.
        Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
    End Function

    '/ <summary>
    '/    Private method to validate if the WMI object is a member of the proper class or is
    '/    derived from the proper class.
    '/ </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' Accepts the object's own class or any class in its __DERIVATION list, so instances of
        ' classes derived from Win32_UserAccount pass as well.
        if ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) then
            Return true
        else
            Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
            if ((Not (parentClasses) Is Nothing)) then
                Dim iter As Integer = 0
                iter = 0
                do while (iter < parentClasses.Length)
                    if (String.Compare(CType(parentClasses.GetValue(iter),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) then
                        Return true
                    end if
                    iter = (iter + 1)
                Loop
            end if
        end if
        Return false
    End Function

    '/ <summary>
    '/    ShouldSerialize function for property of a structured type
    '/    or a type converted to a string if read/write.
    '/ </summary>
    Private Function ShouldSerializeAccountType() As Boolean
        ' The component model designer finds this by its name. Returning False for a null WMI
        ' value makes the property count as unset, and WMIValueTypeConverter then shows it blank.
        If (IsAccountTypeNull = false) Then
            Return true
        End If
        Return false
    End Function

    '/ <summary>
    '/    ShouldSerialize function for property of a structured type
    '/    or a type converted to a string if read/write.
    '/ </summary>
    Private Function ShouldSerializeDisabled() As Boolean
        If (IsDisabledNull = false) Then
            Return true
        End If
        Return false
    End Function

    '/ <summary>
    '/    Reset function for a read/write property.
    '/ </summary>
    Private Overloads Sub ResetDisabled()
        ' A designer reset stores null rather than False, so IsDisabledNull is True afterwards. It
        ' is committed under the same rule as the setter.
        curObj.Item("Disabled") = Nothing
        if ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) then
            PrivateLateBoundObject.Put
        End If
    End Sub

    '/ <summary>
    '/    Reset function for a read/write property.
    '/ </summary>
    Private Overloads Sub ResetFullName()
        curObj.Item("FullName") = Nothing
        if ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) then
            PrivateLateBoundObject.Put
        End If
    End Sub

    '/ <summary>
    '/    Converts a CIM_DATETIME format string in the WMI object to a DateTime object.
    '/ </summary>
    Public Overloads Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' Converts a 25-character CIM_DATETIME string laid out as yyyymmddHHMMSS.ffffff, then a
        ' sign and three digits giving the offset from UTC in minutes. A field written entirely as
        ' asterisks counts as absent and keeps the DateTime.MinValue part, so year 1, month 1, day
        ' 1 and zero time.
        Dim initializer As DateTime = DateTime.MinValue
        Dim year As Integer = initializer.Year
        initializer = DateTime.MinValue
        Dim month As Integer = initializer.Month
        initializer = DateTime.MinValue
        Dim day As Integer = initializer.Day
        initializer = DateTime.MinValue
        Dim hour As Integer = initializer.Hour
        initializer = DateTime.MinValue
        Dim minute As Integer = initializer.Minute
        initializer = DateTime.MinValue
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim tempDate As DateTime = DateTime.MinValue
        Dim tempString As String = String.Empty
        ' Null, empty and any length other than 25 raise ArgumentOutOfRangeException before any
        ' Substring call, so the fixed positions below never run past the end.
        If (dmtf Is Nothing) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (dmtf.Length = 0) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (dmtf.Length <> 25) Then
            Throw New ArgumentOutOfRangeException
        End If
        ' Every parse failure in this block, and the negative-value check, surfaces as a bare
        ' ArgumentOutOfRangeException. Callers see one exception type whichever field was
        ' malformed.
        Try
            tempString = dmtf.Substring(0, 4)
            If (String.CompareOrdinal("****", tempString) <> 0) Then
                year = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(4, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                month = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(6, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                day = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(8, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                hour = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(10, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                minute = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(12, 2)
            If (String.CompareOrdinal("**", tempString) <> 0) Then
                second = Int32.Parse(tempString)
            End If
            ' Position 14 is the decimal point and is never read. The six digits are microseconds,
            ' and multiplying by 10 turns them into 100-nanosecond ticks, so 000250 becomes 2500
            ' ticks.
            tempString = dmtf.Substring(15, 6)
            If (String.CompareOrdinal("******", tempString) <> 0) Then
                ticks = (Int64.Parse(tempString) * 10)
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
        ' The fields above are only checked for being non-negative. Values out of range, such as
        ' month 13 or hour 25, are rejected here by the DateTime constructor, outside the catch.
        initializer = New DateTime(year, month, day, hour, minute, second, 0)
        tempDate = initializer
        tempDate = tempDate.AddTicks(ticks)
        ' The local offset is taken for the parsed wall-clock time itself, so near a daylight
        ' saving change it is the offset in force at that moment.
        Dim tempTimespan As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(tempDate)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' One minute is 600,000,000 ticks, so a local offset of one hour, 36,000,000,000 ticks,
        ' gives 60.
        Dim OffsetMins As Long = CType((tempTimespan.Ticks / TimeSpan.TicksPerMinute),Long)
        ' Only the three offset digits are tested for asterisks. When they are asterisks the time
        ' is returned as written, with no zone shift. Otherwise the sign at position 21 is parsed
        ' together with the digits.
        tempString = dmtf.Substring(22, 3)
        If (String.CompareOrdinal(tempString, "***") <> 0) Then
            tempString = dmtf.Substring(21, 4)
            Try
                UTCOffset = Int32.Parse(tempString)
            Catch e As Exception
                Throw New ArgumentOutOfRangeException
            End Try
            ' Shifts from the string's offset to the local one. A string offset of +060 with a
            ' local offset of +120 adds 60 minutes. A string offset of -300 with a local offset of
            ' +060 adds 360 minutes.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            tempDate = tempDate.AddMinutes(CType(OffsetToBeAdjusted,Double))
        End If
        Return tempDate
    End Function

    '/ <summary>
    '/    Converts a DateTime object to a CIM_DATETIME format string.
    '/ </summary>
    Public Overloads Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        ' Produces the 25-character form that ToDateTime reads: 14 date and time digits, a point,
        ' six microsecond digits and a signed three-digit minute offset taken from the local zone
        ' at the given instant.
        Dim dmtfDateTime As String = String.Empty
        Dim tempDate As DateTime
        Dim utcString As String = String.Empty
        Dim tempTimespan As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CType((tempTimespan.Ticks / TimeSpan.TicksPerMinute),Long)
        Dim tempString As String
        ' Three digits hold at most 999 minutes. A larger offset cannot be written, so the value
        ' is converted to UTC and stamped +000 instead.
        If (Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        ElseIf (tempTimespan.Ticks >= 0) Then
            ' Ticks divided by ticks per minute gives minutes, so a one-hour offset is written as
            ' "+060".
            utcString = String.Concat("+", (tempTimespan.Ticks / TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c))
        Else
            ' OffsetMins is negative here, so its text starts with a minus sign. That sign is
            ' dropped and the digits padded, so -300 becomes "-300" and -60 becomes "-060".
            tempString = OffsetMins.ToString
            utcString = String.Concat("-", tempString.Substring(1, (tempString.Length - 1)).PadLeft(3, "0"c))
        End If
        dmtfDateTime = [date].Year.ToString.PadLeft(4, "0"c)
        dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ".")
        ' The same instant cut to whole seconds; the tick difference from the original is the
        ' fraction of a second.
        tempDate = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Multiplying by 1000 and dividing by 10000 divides ticks by 10, giving microseconds, so
        ' 2500 ticks become 250, written as "000250". Integer division drops any part of a
        ' microsecond.
        Dim tempMicrosec As Long = ((([date].Ticks - tempDate.Ticks) * 1000) \ TimeSpan.TicksPerMillisecond)
        tempString = tempMicrosec.ToString
        ' Keeps the microsecond field at six characters so the total length stays 25.
        If (tempString.Length > 6) Then
            tempString = tempString.Substring(0, 6)
        End If
        dmtfDateTime = (dmtfDateTime + tempString.PadLeft(6, "0"c))
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function

    '/ <summary>
    '/    ShouldSerialize function for property of a structured type
    '/    or a type converted to a string if read/write.
    '/ </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (IsInstallDateNull = false) Then
            Return true
        End If
        Return false
    End Function

    '/ <summary>
    '/    ShouldSerialize function for property of a structured type
    '/    or a type converted to a string if read/write.
    '/ </summary>
    Private Function ShouldSerializeLocalAccount() As Boolean
        If (IsLocalAccountNull = false) Then
            Return true
        End If
        Return false
    End Function

    '/ <summary>
    '/    ShouldSerialize function for property of a structured type
    '/    or a type converted to a string if read/write.
    '/ </summary>
    Private Function ShouldSerializeLockout() As Boolean
        If (IsLockoutNull = false) Then
            Return true
        End If
        Return false
    End Function

    '/ <summary>
    '/    Reset function for a read/write property.
    '/ </summary>
    Private Overloads Sub ResetLockout()
        ' Stores null, so IsLockoutNull becomes True; committed under the same rule as the setter.
        curObj.Item("Lockout") = Nothing
        if ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) then
            PrivateLateBoundObject.Put
        End If
    End Sub

    '/ <summary>
    '/    ShouldSerialize function for property of a structured type
    '/    or a type converted to a string if read/write.
    '/ </summary>
    Private Function ShouldSerializePasswordChangeable() As Boolean
        If (IsPasswordChangeableNull = false) Then
            Return true
        End If
        Return false
    End Function

    '/ <summary>
    '/    Reset function for a read/write property.
    '/ </summary>
    Private Overloads Sub ResetPasswordChangeable()
        curObj.Item("PasswordChangeable") = Nothing
        if ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) then
            PrivateLateBoundObject.Put
        End If
    End Sub

    '/ <summary>
    '/    ShouldSerialize function for property of a structured type
    '/    or a type converted to a string if read/write.
    '/ </summary>
    Private Function ShouldSerializePasswordExpires() As Boolean
        If (IsPasswordExpiresNull = false) Then
            Return true
        End If
        Return false
    End Function

    '/ <summary>
    '/    Reset function for a read/write property.
    '/ </summary>
    Private Overloads Sub ResetPasswordExpires()
        curObj.Item("PasswordExpires") = Nothing
        if ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) then
            PrivateLateBoundObject.Put
        End If
    End Sub

    '/ <summary>
    '/    ShouldSerialize function for property of a structured type
    '/    or a type converted to a string if read/write.
    '/ </summary>
    Private Function ShouldSerializePasswordRequired() As Boolean
        If (IsPasswordRequiredNull = false) Then
            Return true
        End If
        Return false
    End Function

    '/ <summary>
    '/    Reset function for a read/write property.
    '/ </summary>
    Private Overloads Sub ResetPasswordRequired()
        curObj.Item("PasswordRequired") = Nothing
        if ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) then
            PrivateLateBoundObject.Put
        End If
    End Sub

    '/ <summary>
    '/    ShouldSerialize function for property of a structured type
    '/    or a type converted to a string if read/write.
    '/ </summary>
    Private Function ShouldSerializeSIDType() As Boolean
        If (IsSIDTypeNull = false) Then
            Return true
        End If
        Return false
    End Function

    '/ <summary>
    '/    Method which allows the user to explicitly commit a change to
    '/    a WMI object.  This is an alternative to using AutoCommitProp = TRUE
    '/    all the time.
    '/ </summary>
    <Browsable(true)> _
    Public Sub CommitObject()
        ' Writes every pending change in one Put. Does nothing for an embedded object.
        if ((isEmbedded = false)) then
            PrivateLateBoundObject.Put
        End If
    End Sub

    '/ <summary>
    '/    Private method to construct a WMI path from keys.
    '/ </summary>
    Private Shared Function ConstructPath(ByVal keyDomain As String, ByVal keyName As String) As String
        ' Builds a key path from both key properties. Domain D and Name N give
        ' root\CimV2:Win32_UserAccount.Domain="D",Name="N". The values have their backslashes
        ' and quotes escaped.
        Dim strPath As String = "root\CimV2:Win32_UserAccount"
        strPath = String.Concat(strPath, String.Concat(".Domain=", String.Concat("""", String.Concat(keyDomain.Replace("\", "\\").Replace("""", "\"""), """"))))
        strPath = String.Concat(strPath, String.Concat(",Name=", String.Concat("""", String.Concat(keyName.Replace("\", "\\").Replace("""", "\"""), """"))))
        Return strPath
    End Function

    '/ <summary>
    '/    Enumerates all UserAccount instances on the current system.
    '/ </summary>
    Public Shared Overloads Function GetInstances() As UserAccountCollection
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    '/ <summary>
    '/    Enumerates all UserAccount instances based on the condition.
    '/ </summary>
    Public Shared Overloads Function GetInstances(ByVal condition As String) As UserAccountCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    '/ <summary>
    '/    Enumerates all UserAccount instances based on the selected properties.
    '/ </summary>
    Public Shared Overloads Function GetInstances(ByVal selectedProperties As String()) As UserAccountCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '/ <summary>
    '/    Enumerates all UserAccount instances based on the selected 
    '/    properties and condition.
    '/ </summary>
    Public Shared Overloads Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As UserAccountCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    '/ <summary>
    '/    Enumerates all UserAccount instances on the specified system.
    '/ </summary>
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As UserAccountCollection
        ' The scope used is the argument if given, then StaticScope, then a new scope on
        ' root\CimV2. StaticScope is shared by every caller in the process.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New System.Management.ManagementPath
        pathObj.ClassName = "Win32_UserAccount"
        pathObj.NamespacePath = CreatedWmiNamespace
        Dim clsObject As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' EnsureLocatable is set only when no options are given, so the returned objects carry the
        ' path that Put, Delete and Rename need. Options passed by a caller are used unchanged.
        If (enumOptions Is Nothing) Then
            enumOptions = new System.Management.EnumerationOptions()
            enumOptions.EnsureLocatable = true
        End If
        Return New UserAccountCollection(clsObject.GetInstances(enumOptions))
    End Function

    '/ <summary>
    '/    Enumerates all UserAccount instances based on the condition.
    '/ </summary>
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As UserAccountCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    '/ <summary>
    '/    Enumerates all UserAccount instances based on the selected properties.
    '/ </summary>
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties As String()) As UserAccountCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    '/ <summary>
    '/    Enumerates all UserAccount instances based on the selected 
    '/    properties and condition.
    '/ </summary>
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As UserAccountCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' A null condition selects every instance, and null selectedProperties selects every
        ' property.
        Dim objectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_UserAccount", condition, selectedProperties))
        ' The options are always replaced here, with EnsureLocatable set, whatever the caller
        ' wants.
        Dim enumOptions As New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = true
        objectSearcher.Options = enumOptions
        Return New UserAccountCollection(objectSearcher.Get)
    End Function

    '/ <summary>
    '/    Creates a UserAccount instance in the Windows system.
    '/ </summary>
    <Browsable(true)> _
    Public Shared Function CreateInstance() As UserAccount
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' The new instance exists only in memory. Nothing is sent to WMI until a property set with
        ' AutoCommit on, or CommitObject, calls Put.
        Dim mgmtPath As New System.Management.ManagementPath(CreatedClassName)
        Dim mgmtClass As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' CreateInstance on the class returns a ManagementObject, so the bound constructor is
        ' chosen and the result is not embedded.
        Return New UserAccount(mgmtClass.CreateInstance)
    End Function

    '/ <summary>
    '/    Deletes the WMI object from the then Windows system.
    '/ </summary>
    <Browsable(true)> _
    Public Sub Delete()
        ' Removes the object through WMI at once, whatever AutoCommit is set to.
        PrivateLateBoundObject.Delete
    End Sub

    '/ <summary>
    '/    Method to rename an account. 
    '/ </summary>
    Public Function Rename(ByVal Name As String) As UInt32
        ' For an embedded object no method is invoked and 0 is returned. Otherwise the WMI Rename
        ' method runs at once, whatever AutoCommit is set to, and its ReturnValue is passed back
        ' unchanged.
        If (isEmbedded = false) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' The parameter object comes from the method's definition, and Name is its input
            ' parameter.
            inParams = PrivateLateBoundObject.GetMethodParameters("Rename")
            inParams.Item("Name") = Name
            Dim result As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Rename", inParams, Nothing)
            Return System.Convert.ToUInt32(result.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function

    '/ <summary>
    '/    Represents a collection of UserAccount
    '/ </summary>
    Public Class UserAccountCollection
        Implements ICollection

        Private ObjectCollection As System.Management.ManagementObjectCollection

        '/ <summary>
        '/   Create a collection of Win32_UserAccount
        '/ </summary>
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New()
            ' Keeps the collection as given; items are wrapped only as they are enumerated or
            ' copied.
            ObjectCollection = objCollection
        End Sub

        '/ <summary>
        '/   ICollection Interface Properties
        '/ </summary>
        Public ReadOnly Property Count As Integer Implements ICollection.Count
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
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' After the raw copy, each slot is replaced by a UserAccount wrapping the
            ' ManagementObject it held, so the array ends up holding wrappers.
            ObjectCollection.CopyTo(array, index)
            Dim ctr As Integer
            For ctr = index To (index + ObjectCollection.Count - 1)
                array.SetValue(New UserAccount(CType(array.GetValue(ctr),System.Management.ManagementObject)), ctr)
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New UserAccountEnumerator(ObjectCollection.GetEnumerator)
        End Function

        '/ <summary>
        '/   Represents the enumerator for the collection.
        '/ </summary>
        Public Class UserAccountEnumerator
            Implements IEnumerator

            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New()
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads give two
                    ' UserAccount objects over the same ManagementObject.
                    Return New UserAccount(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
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

    '<summary>
    '   A custom type converter to get the properties to show up in the designer
    '</summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        ''' <summary>
        ''' TypeDescriptor passes the property's type when it creates a converter named in a
        ''' TypeConverter attribute. Every member forwards to the standard converter for that type
        ''' except ConvertTo.
        ''' </summary>
        Public Sub New(ByVal baseType As Type)
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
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

        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
            ' When a property's ShouldSerialize method reports a null WMI value, the grid shows an
            ' empty string instead of the False, 0 or MinValue that the getter returns.
            If (Not context Is Nothing) Then
                If (Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance)) Then
                    Return ""
                End If
            End If

            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    '/ <summary>
    '/    Represents WMI system properties that are provided for every instance. 
    '/ </summary>
    <TypeConverter(Gettype(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject as ManagementBaseObject)
            ' Holds the same object as the wrapper, so these properties read current system values
            ' rather than a snapshot.
            PrivateLateBoundObject = ManagedObject
        End Sub

        '/ <summary>
        '/   The genus of the object: 1 for a class, 2 for an instance.
        '/ </summary>
        <Browsable(true)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property

        '/ <summary>
        '/   The name of the class.
        '/ </summary>
        <Browsable(true)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property

        '/ <summary>
        '/   The name of the parent class.
        '/ </summary>
        <Browsable(true)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property

        '/ <summary>
        '/   The name of the top-level class from which the class is derived.
        '/ </summary>
        <Browsable(true)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property

        '/ <summary>
        '/   The relative path for the WMI object.
        '/ </summary>
        <Browsable(true)> _
        Public ReadOnly Property [RELPATH]() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property

        '/ <summary>
        '/   The number of properties for the class.
        '/ </summary>
        <Browsable(true)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        '/ <summary>
        '/   An array containing the ancestry of the object.
        '/ </summary>
        <Browsable(true)> _
        Public ReadOnly Property DERIVATION() As string()
            Get
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        '/ <summary>
        '/   The server on which the object exists.
        '/ </summary>
        <Browsable(true)> _
        Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property

        '/ <summary>
        '/   The namespace where the WMI object resides.
        '/ </summary>
        <Browsable(true)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property

        '/ <summary>
        '/   The complete path to the WMI object.
        '/ </summary>
        <Browsable(true)> _
        Public ReadOnly Property [PATH]() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class

    '/ <summary>The enumeration defines the possible values of the AccountType of a user account</summary>
    Public Enum AccountTypeValues
        ''' <summary>
        ''' Powers of two, so values combine as flags. AccountType returns 0 when the WMI value is
        ''' null.
        ''' </summary>
        Temporary_duplicate_account = 256
        Normal_account = 512
        Interdomain_trust_account = 2048
        Workstation_trust_account = 4096
        Server_trust_account = 8192
        INVALID_ENUM_VALUE = 0
    End Enum

    '/ <summary>The enumeration defines the possible values of the SIDType of a user account</summary>
    Public Enum SIDTypeValues
        ''' <summary>
        ''' 0 is not a SID type; SIDType returns it when the WMI value is null.
        ''' </summary>
        SidTypeUser = 1
        SidTypeGroup = 2
        SidTypeDomain = 3
        SidTypeAlias = 4
        SidTypeWellKnownGroup = 5
        SidTypeDeletedAccount = 6
        SidTypeInvalid = 7
        SidTypeUnknown = 8
        SidTypeComputer = 9
        INVALID_ENUM_VALUE = 0
    End Enum
End Class
