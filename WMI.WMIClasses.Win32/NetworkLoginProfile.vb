' Wraps one instance of the WMI class Win32_NetworkLoginProfile as a designer Component whose
' read-only properties index a late-bound ManagementBaseObject held in curObj. A wrapper comes
' from a constructor (key name, path or existing object), from CreateInstance, or from the shared
' GetInstances overloads, which enumerate or query the class and return a collection whose
' enumerator wraps each result as it is read. Every value-type property turns a null WMI value
' into 0 or DateTime.MinValue. Its Is...Null and private ShouldSerialize companions let
' WMIValueTypeConverter show such values as blank in a property grid. ToDateTime and
' ToDmtfDateTime convert between DateTime and the 25-character DMTF date text using the local
' time-zone offset, and the shared StaticScope, when set, replaces the default root\CimV2 scope
' for the factory methods.
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization
Imports System.Reflection



''' <summary>
''' Inheriting Component lets the wrapper sit on a designer surface and appear in a property grid.
''' The wrapper has one of two modes, fixed at construction. In bound mode a ManagementObject backs
''' it, and Scope, Path and CommitObject act on that object. In embedded mode only a
''' ManagementBaseObject is held, and those members return Nothing or do nothing.
''' </summary>
Public Class NetworkLoginProfile
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Built by each constructor over the same object that curObj refers to, so SystemProperties
    ''' and the data properties read from one source.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Set in bound mode only. In embedded mode it stays Nothing, which is why Scope, Path and
    ''' CommitObject test isEmbedded before using it.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    
    ''' <summary>
    ''' Backing field for AutoCommit. Each constructor sets it to true before any class check runs.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    ''' <summary>
    ''' Kept only by the ManagementBaseObject constructor, where this field and curObj refer to the
    ''' same object.
    ''' </summary>
    Private embeddedObj As ManagementBaseObject
    
    ''' <summary>
    ''' The object behind every data property and behind ManagementClassName. Each getter indexes it
    ''' by WMI property name, so it has to be set before the first read. The constructors assign it
    ''' last, after the class check has passed.
    ''' </summary>
    Private curObj As ManagementBaseObject
    
    ''' <summary>
    ''' Starts false in every constructor and becomes true only at the end of the
    ''' ManagementBaseObject constructor. Nothing assigns it after construction, so a wrapper keeps
    ''' its mode for its whole lifetime.
    ''' </summary>
    Private isEmbedded As Boolean
    
    ''' <summary>
    ''' Used by CreateInstance. GetInstances and ConstructPath write the same namespace as
    ''' literals, so all three must change together.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' The fallback of ManagementClassName and the class CreateInstance creates. The class checks
    ''' reach it through ManagementClassName while curObj is still Nothing.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_NetworkLoginProfile"
    
    ''' <summary>
    ''' Backing field of StaticScope. Because it is Shared, one value serves every wrapper in the
    ''' process. Nothing makes the factory methods build a new scope on root\CimV2 on each call.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    '''<summary>
    '''Constructor: To create a new instance of the class with default values.
    '''</summary>
    Public Sub New()
        ' All three arguments are Nothing, so no class check runs here. A path can be assigned
        ' later through Path, whose setter performs the check.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''Constructor: To create a new instance of the class within a specific scope and key values.
    '''</summary>
    Public Sub New(ByVal keyName As String)
        ' ConstructPath runs before the chained constructor. The path it builds names
        ' Win32_NetworkLoginProfile, so the class check accepts it on the name comparison alone
        ' and creates no extra ManagementObject. A Nothing keyName fails in ConstructPath at
        ' keyName.Replace with a NullReferenceException.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyName)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''Constructor: To create a new instance of the class within a specific scope and key values.
    '''</summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyName As String)
        ' The scope is passed through as given. No constructor consults StaticScope, so a Nothing
        ' scope reaches the ManagementObject as Nothing.
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyName)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''Constructor: To create a new instance of the class within a specific scope and key values.
    '''</summary>
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        ' getOptions reaches both the class check and the ManagementObject built after it.
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub
    
    '''<summary>
    '''Constructor: To create a new instance of the class within a specific scope and key values.
    '''</summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        ' Default get options (Nothing) are used.
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''Constructor: To create a new instance of the class within a specific scope and key values.
    '''</summary>
    Public Sub New(ByVal path As ManagementPath)
        ' Scope and get options are both Nothing.
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''Constructor: To create a new instance of the class within a specific scope and key values.
    '''</summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        ' Bound mode with auto-commit on is the starting state for every constructor. Only the
        ' ManagementBaseObject constructor later switches isEmbedded.
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        ' The class check runs only when a path is given. With no path, the wrapper holds a
        ' ManagementObject bound to no instance.
        If (Not (path) Is Nothing) Then
            ' curObj is still Nothing here, so ManagementClassName yields
            ' Win32_NetworkLoginProfile and the path is checked against that name.
            If (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
                ' Thrown before PrivateLateBoundObject, PrivateSystemProperties and curObj are
                ' assigned, so a mismatched path never produces a wrapper.
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        ' Built from the same scope, path and options that the check used, and created even when
        ' path is Nothing.
        Me.PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        ' Wraps this same ManagementObject rather than a separate one, so SystemProperties and the
        ' data properties read one object.
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' From here on ManagementClassName reports the object's own __CLASS whenever the object
        ' has a class path and a non-empty __CLASS.
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    '''<summary>
    '''Constructor: To create a new instance of the class within a specific scope and key values.
    '''</summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        ' Same starting state as the path constructor.
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        ' Passes when __CLASS names Win32_NetworkLoginProfile or __DERIVATION contains it,
        ' compared without regard to case. Because curObj is still Nothing, the name compared
        ' against is the fixed class name.
        If (Me.CheckIfProperClass(theObject) = true) Then
            ' The caller's ManagementObject is stored by reference. Changes made through
            ' LateBoundObject or by the caller are therefore seen on both sides.
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            ' Nothing has been stored when this throws.
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '''<summary>
    '''Constructor: To create a new instance of the class within a specific scope and key values.
    '''</summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        Me.AutoCommitProp = true
        ' Starts in bound mode. The switch to embedded happens only after the class check passes.
        Me.isEmbedded = false
        ' Visual Basic picks an overload by the argument's static type. A ManagementObject held in
        ' a ManagementBaseObject variable lands here and becomes an embedded wrapper.
        If (Me.CheckIfProperClass(theObject) = true) Then
            ' PrivateLateBoundObject is left Nothing in this mode.
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = embeddedObj
            ' From this point Scope and Path read as Nothing, their setters are ignored, and
            ' CommitObject sends nothing to WMI.
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Browsable(true) lists the property in a property grid, and
    ''' DesignerSerializationVisibility.Hidden keeps a designer from writing its value into
    ''' generated code. Most properties below carry the same pair, and those marked Browsable(false)
    ''' stay out of the grid.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Fixed text. Unlike ManagementClassName, it does not follow the attached object.
            Return "root\CimV2"
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to the fixed class name when no object is attached, when the object
            ' has no class path, or when __CLASS is empty. The constructors rely on this,
            ' because they run the class check before curObj is set.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    ' __CLASS is the WMI system property naming the object's class. For an
                    ' instance of a class derived from Win32_NetworkLoginProfile it holds the
                    ' derived name, so later path checks compare against that derived name.
                    strRet = CType(curObj("__CLASS"),String)
                    If ((strRet Is Nothing) _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' Returns the same view object on every call. It is created once in the constructor.
            Return PrivateSystemProperties
        End Get
    End Property
    
    ''' <summary>
    ''' Browsable(false) keeps the raw object out of the grid.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(false), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Returns curObj: the ManagementObject in bound mode, or the ManagementBaseObject
            ' passed in embedded mode. Callers can use it to reach WMI properties this wrapper
            ' does not expose, or to change values before CommitObject, since every data property
            ' here is read-only.
            Return curObj
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
            If (Me.isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                ' An embedded object has no scope of its own to report.
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' The new scope goes to the wrapped ManagementObject. In embedded mode the value
                ' is dropped without error.
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            ' Reports the stored flag only.
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    ''' <summary>
    ''' Path carries Browsable(true) but no DesignerSerializationVisibility attribute, unlike the
    ''' other browsable properties.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Property Path() As ManagementPath
        Get
            ' Embedded objects have no path of their own, so in that mode Nothing is read and
            ' a set is ignored.
            If (Me.isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' curObj is set by this point, so the new path is checked against the current
                ' object's own __CLASS, not the fixed class name.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                ' Assigned only after the check passes, so a rejected path leaves the previous
                ' path in place.
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' A Shared property. It belongs to no instance.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            ' Applies to later GetInstances and CreateInstance calls that receive no scope
            ' argument. The constructors and existing wrappers keep whatever scope they were
            ' given.
            statMgmtScope = value
        End Set
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsAccountExpiresNull() As Boolean
        Get
            ' Indexes the same property the AccountExpires getter reads. It is the only way to
            ' tell a null value from one that parses to DateTime.MinValue, and
            ' ShouldSerializeAccountExpires relies on it.
            If (curObj("AccountExpires") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The AccountExpires property specifies when the account will expire. This value i"& _ 
        "s calculated from the number of seconds elapsed since 00:00:00, January 1, 1970, "& _ 
        "and is set in this format: yyyymmddhhmmss.mmmmmm sutc."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: 20521201000230"& _ 
        ".000000 000"),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property AccountExpires() As System.DateTime
        Get
            If (Not (curObj("AccountExpires")) Is Nothing) Then
                ' Non-null values go through ToDateTime, so a malformed string makes this
                ' getter throw ArgumentOutOfRangeException. The other date properties behave
                ' the same way.
                Return ToDateTime(CType(curObj("AccountExpires"),String))
            Else
                ' A null value reads as DateTime.MinValue without calling ToDateTime.
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsAuthorizationFlagsNull() As Boolean
        Get
            ' Null here makes AuthorizationFlags report 0, which is also the combination with no
            ' bits set.
            If (curObj("AuthorizationFlags") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The AuthorizationFlags property contains a set of flags that specify the resourc"& _ 
        "es a user is authorized to use or modify."),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property AuthorizationFlags() As AuthorizationFlagsValues
        Get
            If (curObj("AuthorizationFlags") Is Nothing) Then
                ' A missing value reads as 0, meaning no flags are set.
                Return CType(System.Convert.ToInt32(0),AuthorizationFlagsValues)
            Else
                ' Convert.ToInt32 accepts whichever integer type the value is boxed as. The result
                ' becomes the enum even when it combines bits or matches no member, so 5 reads as
                ' Printer Or Server.
                Return CType(System.Convert.ToInt32(curObj("AuthorizationFlags")),AuthorizationFlagsValues)
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsBadPasswordCountNull() As Boolean
        Get
            ' True for a missing count. BadPasswordCount then returns 0.
            If (curObj("BadPasswordCount") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The BadPasswordCount property indicates the number of times the user enters a bad"& _ 
        " password when logging on to a Win32 system."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: 0"),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property BadPasswordCount() As UInteger
        Get
            If (curObj("BadPasswordCount") Is Nothing) Then
                ' Returns 0 for null. A stored count of 0 reads the same, so
                ' IsBadPasswordCountNull tells the two apart.
                Return System.Convert.ToUInt32(0)
            Else
                ' DirectCast needs the boxed value to be exactly UInteger, which is how
                ' System.Management returns a uint32 property.
                Return DirectCast(curObj("BadPasswordCount"),UInteger)
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("A short textual description (one-line string) of the CIM_Setting object."),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Caption() As String
        Get
            ' String properties pass a missing value through as Nothing, with no default.
            Return CType(curObj("Caption"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsCodePageNull() As Boolean
        Get
            ' Companion of CodePage for telling a null value from a stored 0.
            If (curObj("CodePage") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The CodePage property specifies the code page for the user's language of choice. "& _ 
        " A code page is the character set used."),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property CodePage() As UInteger
        Get
            If (curObj("CodePage") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' The uint32 properties unbox directly. AuthorizationFlags, Flags and Privileges
                ' instead go through Convert.ToInt32 because they return enums.
                Return DirectCast(curObj("CodePage"),UInteger)
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The Comment property contains a comment or description for this login profile."),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Comment() As String
        Get
            ' As with Caption, Nothing comes back for a null value.
            Return CType(curObj("Comment"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsCountryCodeNull() As Boolean
        Get
            If (curObj("CountryCode") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The CountryCode property specifies the country/region code for the user's languag"& _ 
        "e of choice."),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property CountryCode() As UInteger
        Get
            If (curObj("CountryCode") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' CountryCode is returned as stored, with no lookup or mapping to a culture.
                Return DirectCast(curObj("CountryCode"),UInteger)
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("A textual description of the CIM_Setting object."),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsFlagsNull() As Boolean
        Get
            ' Null here is the case in which Flags returns a value with no bits set.
            If (curObj("Flags") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The Flags property indicates the properties available to this network profile.  Properties that can be set include:" & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "0 - Script -  A logon script executed. This value must be set for LAN Manager 2.0 and Windows NT/Windows 2000." & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "1 - Account Disabled -  The user's account is disabled." & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "3 - Home Dir Required -  A home directory is required. This value is ignored in Windows NT/Windows 2000." & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "4 - Lockout -  The account is currently locked out. For NetUserSetInfo, this value can be cleared to unlock a previously locked account. This value cannot be used to lock a previously unlocked account." & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "5 - Password Not Required -  No password is required." & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "6 - Paswword Can't Change -  The user cannot change the password." & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "7 - Encrypted Test Password Allowed - Windows 2000: The user's password is stored under reversible encryption in the Active Directory. " & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "8 - Temp Duplicate Account -  An account for users whose primary account is in another domain. This account provides user access to this domain, but not to any domain that trusts this domain. The User Manager refers to this account type as a local user account." & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "9 - Normal Account -  Default account type that represents a typical user." & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "11 - InterDomain Trust Account -  A permit to trust account for a domain that trusts other domains." & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "12 - WorkStation Trust Account -  A computer account for a Windows NT/Windows 2000 workstation or a Windows NT/Windows 2000 server that is a member of this domain." & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "13 - Server Trust Account -  A computer account for a backup domain controller that is a member of this domain." & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "16 - Don't Expire Password -  For Windows NT/Windows 2000: password should never expire on the account." & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "17 - MNS Logon Account - MNS locon account type that represents a MNS user. " & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "18 - Smartcard Required - Windows 2000: Requires the user to log on to the user account with a smart card.  " & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "19 - Trusted For Delegation - Windows 2000: The account is enabled for delegation. This is a security-sensitive setting; accounts with this option enabled should be tightly controlled. This setting allows a service running under the account to assume a client's identity and authenticate as that user to other remote servers on the network. " & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "20 - Not Delegated - Windows 2000: Marks the account as 'sensitive'; other users cannot act as delegates of this user account.  " & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "21 - Use DES Key Only - Windows 2000: Restrict this principal to use only Data Encryption Standard (DES) encryption types for keys. " & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "22 - Don't Require Preauthorization - Windows 2000: This account does not require Kerberos preauthentication for logon. " & Global.Microsoft.VisualBasic.ChrW(10) & _ 
        "23 - Password Expired - Indicates that password has expired."),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Flags() As FlagsValues
        Get
            If (curObj("Flags") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),FlagsValues)
            Else
                ' For example, 514 reads as Account_Disabled Or Normal_Account (2 + 512).
                ' Convert.ToInt32 throws OverflowException for a stored value above
                ' Int32.MaxValue, and every FlagsValues member is below that.
                Return CType(System.Convert.ToInt32(curObj("Flags")),FlagsValues)
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The FullName property indicates the full name of the user belonging to the networ"& _ 
        "k login profile. This string can beempty if the user chooses not to associate a f"& _ 
        "ull name with a user name."),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property FullName() As String
        Get
            ' Nothing and an empty string are returned as they come. The getter does not turn one
            ' into the other.
            Return CType(curObj("FullName"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The HomeDirectory property specifies the path to the home directory of the user. "& _ 
        " This string may be empty if the user chooses not to specify a home directory."&Global.Microsoft.VisualBasic.ChrW(10)&"Exa"& _ 
        "mple: \HOMEDIR"),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property HomeDirectory() As String
        Get
            Return CType(curObj("HomeDirectory"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The HomeDirectoryDrive property specifies the drive letter assigned to the user's "& _ 
        "home directory for logon purposes. "&Global.Microsoft.VisualBasic.ChrW(10)&"Example: C:"),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property HomeDirectoryDrive() As String
        Get
            Return CType(curObj("HomeDirectoryDrive"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsLastLogoffNull() As Boolean
        Get
            ' Null here makes LastLogoff read as DateTime.MinValue.
            If (curObj("LastLogoff") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The LastLogoff property specifies the date and time the user last logged off the s"& _ 
        "ystem. This value is calculated from the number of seconds elapsed since 00:00:00"& _ 
        ", January 1, 1970.  A value of zero means that the last logoff time is unknown. "& _ 
        "The format of this value is yyyymmddhhmmss.mmmmmm sutc."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: 19521201"& _ 
        "000230.000000 000"),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LastLogoff() As System.DateTime
        Get
            If (Not (curObj("LastLogoff")) Is Nothing) Then
                ' A non-null value is parsed and shifted to local time by ToDateTime. The DateTime
                ' returned therefore depends on the time zone of the machine reading it.
                Return ToDateTime(CType(curObj("LastLogoff"),String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsLastLogonNull() As Boolean
        Get
            If (curObj("LastLogon") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The LastLogon property indicates the date and time the user last logged on to the "& _ 
        "system. This value is calculated from the number of seconds elapsed since 00:00:0"& _ 
        "0, January 1, 1970.  The format of this value is yyyymmddhhmmss.mmmmmm sutc."&Global.Microsoft.VisualBasic.ChrW(10)&"Exam"& _ 
        "ple: 19521201000230.000000 000"),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LastLogon() As System.DateTime
        Get
            If (Not (curObj("LastLogon")) Is Nothing) Then
                ' Same conversion as LastLogoff, including the shift to local time.
                Return ToDateTime(CType(curObj("LastLogon"),String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The LogonHours property specifies the times during the week when the user can log "& _ 
        "on. Each bit represents a unit of time specified by the UnitsPerWeek member. For "& _ 
        "instance, if the unit of time is hourly, the first bit (bit 0, word 0) is Sunday"& _ 
        ", 0:00 to 0:59; the second bit (bit 1, word 0) is Sunday, 1:00 to 1:59; and so on"& _ 
        ".  If this member is set to NULL, then there is no time restriction.  The time is"& _ 
        " set to GMT and must be adjusted for other time zones (for example, GMT minus 8 "& _ 
        "hours for PST)."),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LogonHours() As String
        Get
            ' Returned as WMI holds it. No bits are decoded against UnitsPerWeek here.
            Return CType(curObj("LogonHours"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The LogonServer property contains the name of the server to which logon requests a"& _ 
        "re sent.  Server names should be preceded by two backslashes (\\). A server name"& _ 
        " with an asterisk (\\*) indicates that the logon request can be handled by any "& _ 
        "logon server. A null string indicates that requests are sent to the domain contro"& _ 
        "ller. "&Global.Microsoft.VisualBasic.ChrW(10)&"Example: \\MyServer"),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LogonServer() As String
        Get
            ' Returned unchanged, leading backslashes included.
            Return CType(curObj("LogonServer"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsMaximumStorageNull() As Boolean
        Get
            ' Null here makes MaximumStorage read as 0.
            If (curObj("MaximumStorage") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The MaximumStorage property specifies the maximum amount of disk space available "& _ 
        "to the user.  If MaximumStorage is set to USER_MAXSTORAGE_UNLIMITED the user is a"& _ 
        "llowed to use all available disk space."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: 10000000"),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property MaximumStorage() As ULong
        Get
            If (curObj("MaximumStorage") Is Nothing) Then
                ' Returns 0 for null. This is the only uint64 property in this wrapper, so its
                ' default is a ULong rather than a UInteger.
                Return System.Convert.ToUInt64(0)
            Else
                ' The same holds here for a uint64 property, which arrives as ULong.
                Return DirectCast(curObj("MaximumStorage"),ULong)
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The Name property specifies the name of the user account on a particular domain or"& _ 
        " machine. The number of characters in the name cannot exceed the value of UNLEN."&Global.Microsoft.VisualBasic.ChrW(10)&"Exa"& _ 
        "mple: somedomain\johndoe"),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Name() As String
        Get
            ' Name is the key that ConstructPath writes into an instance path, so the key-name
            ' constructors find instances by this value.
            Return CType(curObj("Name"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNumberOfLogonsNull() As Boolean
        Get
            If (curObj("NumberOfLogons") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The NumberOfLogons property indicates the number of successful times the user tried"& _ 
        " to log on to this account.  A value of 0xFFFFFFFF indicates that the value is un"& _ 
        "known. This property is maintained separately on each backup domain controller (B"& _ 
        "DC) in the domain. To get an accurate value only the largest value from all BDCs "& _ 
        "should be used."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: 4"),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property NumberOfLogons() As UInteger
        Get
            If (curObj("NumberOfLogons") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' The stored uint32 is returned unchanged, whatever its value. No value is mapped
                ' to a special meaning here.
                Return DirectCast(curObj("NumberOfLogons"),UInteger)
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.DescriptionAttribute("The Parameters property contains space set aside for use by applications. This stri"& _ 
        "ng can be null, or it can have any number of characters before the terminating nu"& _ 
        "ll character. Microsoft products use this member to store user configuration info"& _ 
        "rmation. Do not modify this information because this value is specific to an appl"& _ 
        "ication.")>  _
    Public ReadOnly Property Parameters() As String
        Get
            ' Returned as WMI holds it, with no parsing.
            Return CType(curObj("Parameters"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsPasswordAgeNull() As Boolean
        Get
            If (curObj("PasswordAge") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The PasswordAge property indicates the length of time a password has been in ef"& _ 
        "fect.  This value is measured from the number of seconds elapsed since the passwo"& _ 
        "rd was last changed."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: 00001201000230.000000 000"),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property PasswordAge() As System.DateTime
        Get
            If (Not (curObj("PasswordAge")) Is Nothing) Then
                ' Goes through ToDateTime like the absolute dates. Its fields are parsed as year,
                ' month, day and time, and the local offset adjustment is applied whenever the
                ' suffix has digits.
                Return ToDateTime(CType(curObj("PasswordAge"),String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsPasswordExpiresNull() As Boolean
        Get
            If (curObj("PasswordExpires") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The PasswordExpires property indicates the date and time when the password will expi"& _ 
        "re. The value is set in this format: yyyymmddhhmmss.mmmmmm sutc"&Global.Microsoft.VisualBasic.ChrW(10)&"Example: 1952120"& _ 
        "1000230.000000 000"),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property PasswordExpires() As System.DateTime
        Get
            If (Not (curObj("PasswordExpires")) Is Nothing) Then
                ' Same conversion as the other date properties.
                Return ToDateTime(CType(curObj("PasswordExpires"),String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsPrimaryGroupIdNull() As Boolean
        Get
            If (curObj("PrimaryGroupId") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The PrimaryGroupId property specifies the relative ID (RID) of the Primary Global "& _ 
        "Group for this user.  The identifier verifies the primary group to which the user"& _ 
        "'s profile belongs."),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property PrimaryGroupId() As UInteger
        Get
            If (curObj("PrimaryGroupId") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' Returns 0 for null. IsPrimaryGroupIdNull separates that from a stored 0.
                Return DirectCast(curObj("PrimaryGroupId"),UInteger)
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsPrivilegesNull() As Boolean
        Get
            If (curObj("Privileges") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The privileges property specifies the level of privilege assigned to the usri3_name"& _ 
        " property."),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Privileges() As PrivilegesValues
        Get
            If (curObj("Privileges") Is Nothing) Then
                ' A missing value reads as Guest (0). Use IsPrivilegesNull to tell the two
                ' apart.
                Return CType(System.Convert.ToInt32(0),PrivilegesValues)
            Else
                ' Values outside 0 to 2 still convert to PrivilegesValues, and ToString then
                ' prints them as numbers.
                Return CType(System.Convert.ToInt32(curObj("Privileges")),PrivilegesValues)
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The Profile property specifies a directory path to the user's profile. This value "& _ 
        "can be a null string, a local absolute path, or a UNC path. A user profile contai"& _ 
        "ns settings that are customizable for each user such as the desktop colors."&Global.Microsoft.VisualBasic.ChrW(10)&"Exam"& _ 
        "ple: C:\Winnt"),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Profile() As String
        Get
            Return CType(curObj("Profile"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The ScriptPath property indicates the directory path to the user's logon script.  A"& _ 
        " logon script automatically executes a set of commands each time a user logs on t"& _ 
        "o a system."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: C:\win\profiles\ThomasSteven"),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ScriptPath() As String
        Get
            Return CType(curObj("ScriptPath"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The identifier by which the CIM_Setting object is known."),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SettingID() As String
        Get
            ' Returned as held. This wrapper builds paths from Name, not from this value.
            Return CType(curObj("SettingID"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsUnitsPerWeekNull() As Boolean
        Get
            If (curObj("UnitsPerWeek") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The UnitsPerWeek property indicates the number of time units the week is divided in"& _ 
        "to.  It is used with the LogonHours property to limit user access to the computer"& _ 
        "."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: 168 (hours per week"),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property UnitsPerWeek() As UInteger
        Get
            If (curObj("UnitsPerWeek") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' Returns 0 for null. LogonHours is returned as a raw string, so nothing here ties
                ' the two values together.
                Return DirectCast(curObj("UnitsPerWeek"),UInteger)
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The UserComment property contains a user defined comment or description for this p"& _ 
        "rofile."),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property UserComment() As String
        Get
            Return CType(curObj("UserComment"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(false), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsUserIdNull() As Boolean
        Get
            If (curObj("UserId") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The UserId property specifies the relative ID (RID) of the user.  The identifier v"& _ 
        "erifies that the user exists and is unique to this domain."),  _
     System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter)), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property UserId() As UInteger
        Get
            If (curObj("UserId") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' Returns 0 for null. IsUserIdNull separates that from a stored 0.
                Return DirectCast(curObj("UserId"),UInteger)
            End If
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The UserType property indicates the type of account  the user has privileges to."),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property UserType() As String
        Get
            Return CType(curObj("UserType"),String)
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The Workstations property contains the names of workstations from which the user ca"& _ 
        "n log on. Up to eight workstations can be specified; the names must be separated "& _ 
        "by commas (,). A null string indicates no restrictions. To disable logons from al"& _ 
        "l workstations to this account, set the UF_ACCOUNTDISABLE in the Flags property o"& _ 
        "f this class."),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Workstations() As String
        Get
            ' Returned as one string. Any comma-separated list inside it is not split here.
            Return CType(curObj("Workstations"),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Accepts the path at once when its class name matches, ignoring case. Otherwise it falls
    ''' back to inspecting the object the path points to, which also admits classes derived from
    ''' this one.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Reached when the names differ or path is Nothing. The temporary ManagementObject is
            ' used only to read __CLASS and __DERIVATION. The constructor builds its own object
            ' afterwards, so this one is simply dropped.
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' True when the object's class is Win32_NetworkLoginProfile, or when that name appears in
    ''' __DERIVATION, the list of the object's ancestor classes. Instances of derived classes
    ''' are therefore accepted too.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' String.Compare with ignoreCase true and the invariant culture, so
        ' WIN32_NETWORKLOGINPROFILE also matches. Once curObj is set, the name on the right is the
        ' current object's __CLASS rather than the fixed name.
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        End If
        ' Reached only when __CLASS did not match. __DERIVATION holds the names of the object's
        ' superclasses.
        Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
        If (Not (parentClasses) Is Nothing) Then
            Dim count As Integer = 0
            count = 0
            ' A linear scan of the ancestor names. The first match returns true, and duplicates
            ' make no difference.
            Do While (count < parentClasses.Length)
                If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                    Return true
                End If
                count = (count + 1)
            Loop
        End If
        ' Neither the class nor any ancestor matched.
        Return false
    End Function
    
    '''<summary>
    '''Converts a string value to System.DateTime object
    '''</summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As System.DateTime
        ' Each field starts at its DateTime.MinValue part. A field written as asterisks
        ' (unspecified) therefore keeps year 1, month 1, day 1 or a zero time instead of
        ' failing.
        Dim year As Integer = System.DateTime.MinValue.Year
        Dim month As Integer = System.DateTime.MinValue.Month
        Dim day As Integer = System.DateTime.MinValue.Day
        Dim hour As Integer = System.DateTime.MinValue.Hour
        Dim minute As Integer = System.DateTime.MinValue.Minute
        Dim second As Integer = System.DateTime.MinValue.Second
        ' Holds only the part below one second. It is added after the DateTime is built.
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim datetime As System.DateTime = System.DateTime.MinValue
        Dim tempString As String = String.Empty
        ' Null, empty and any length other than 25 are all rejected before slicing, so every
        ' Substring call below stays in range.
        If (dmtf Is Nothing) Then
            ' Each rejection throws a message-less ArgumentOutOfRangeException, the same type the
            ' later failures raise, so one catch covers every bad input.
            Throw New System.ArgumentOutOfRangeException()
        End If
        If (dmtf.Length = 0) Then
            Throw New System.ArgumentOutOfRangeException()
        End If
        ' The 25 characters are 14 date and time digits, a decimal point, 6 microsecond digits, a
        ' sign and 3 offset digits: 14 + 1 + 6 + 1 + 3 = 25.
        If (dmtf.Length <> 25) Then
            Throw New System.ArgumentOutOfRangeException()
        End If
        Try 
            ' Offsets 0 to 13 hold the date and time digits. Offset 14 is the decimal point
            ' and is never read.
            tempString = dmtf.Substring(0, 4)
            If ("****" <> tempString) Then
                ' Example: the digits "0430" at offset 0 give year 430, and "07" at offset 4 gives
                ' month 7. Int32.Parse turns a non-digit field such as "4a" into a
                ' FormatException, which the Catch below replaces.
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
            ' Offsets 15 to 20 are microseconds. One microsecond is 10 ticks (10000 / 10^3 =
            ' 10), so "000230" gives 2300 ticks.
            tempString = dmtf.Substring(15, 6)
            If ("******" <> tempString) Then
                ticks = (Int64.Parse(tempString) * CType((System.TimeSpan.TicksPerMillisecond / (Math.Pow(10, 3))),Long))
            End If
            ' Int32.Parse accepts a leading minus, so a two-character field such as "-1"
            ' parses. Negative fields are turned away here.
            If ((year < 0) _
                        OrElse (month < 0) _
                        OrElse (day < 0) _
                        OrElse (hour < 0) _
                        OrElse (minute < 0) _
                        OrElse (minute < 0) _
                        OrElse (second < 0) _
                        OrElse (ticks < 0)) Then
                Throw New System.ArgumentOutOfRangeException()
            End If
        Catch e As System.Exception
            ' Every failure inside the Try, whether a FormatException from Int32.Parse or the
            ' throw for a negative field, is replaced by a new ArgumentOutOfRangeException. The
            ' original exception is not passed on.
            e = e
            Throw New System.ArgumentOutOfRangeException()
        End Try
        ' This line sits outside the Try. A month or day of 00, or an impossible date such as
        ' 0231, passes the checks above. The DateTime constructor rejects it here and also
        ' throws ArgumentOutOfRangeException.
        datetime = New System.DateTime(year, month, day, hour, minute, second, 0)
        ' Adding ticks afterwards keeps the part below one millisecond, which the constructor's
        ' whole-millisecond argument cannot carry. For example, 2300 ticks add 0.23 ms.
        datetime = datetime.AddTicks(ticks)
        ' The local offset is taken for the parsed date itself. A date inside a
        ' daylight-saving period uses the offset in force on that date, not today's.
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(datetime)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' The local offset in whole minutes. A zone at UTC+5:30 gives 330, and one at UTC-5 gives
        ' -300.
        Dim OffsetMins As Long = CType((tickOffset.Ticks / System.TimeSpan.TicksPerMinute),Long)
        ' Offsets 22 to 24 are the offset minutes. "***" there means no offset is given, and
        ' the value is returned as written, with no conversion.
        tempString = dmtf.Substring(22, 3)
        If (tempString <> "***") Then
            ' Offset 21 is the sign, so Int32.Parse reads "+060" as 60 and "-300" as -300.
            tempString = dmtf.Substring(21, 4)
            Try 
                UTCOffset = Int32.Parse(tempString)
            Catch e As System.Exception
                e = e
                ' A non-numeric offset such as "+0x0" ends here as ArgumentOutOfRangeException.
                Throw New System.ArgumentOutOfRangeException()
            End Try
            ' Shifts from the string's offset to local time. A string offset of +000 with a
            ' local offset of +60 adds 60 minutes. A string offset of +060 with a local offset
            ' of -300 subtracts 360 minutes.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            datetime = datetime.AddMinutes(CType(OffsetToBeAdjusted,Double))
        End If
        ' The result has DateTimeKind.Unspecified, because it is built from components with no
        ' kind argument and the Add calls keep the kind. This holds even though the value now
        ' stands for local time.
        Return datetime
    End Function
    
    '''<summary>
    '''Converts a System.DateTime value to string object
    '''</summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As System.DateTime) As String
        Dim utcString As String = String.Empty
        Dim tempString As String = String.Empty
        ' The offset is looked up for the given date, so a summer date in a daylight-saving
        ' zone gets its summer offset.
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CType((tickOffset.Ticks / System.TimeSpan.TicksPerMinute),Long)
        ' The suffix holds only three digits, so an offset beyond 999 minutes cannot be
        ' written. The value is shifted to UTC and tagged +000 instead.
        If (Math.Abs(OffsetMins) > 999) Then
            ' ToUniversalTime treats a date of Kind Unspecified as local time, so the shift uses
            ' this machine's zone here too.
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                ' Example: +60 minutes becomes "+060" and +330 becomes "+330".
                utcString = String.Concat("+", (tickOffset.Ticks / System.TimeSpan.TicksPerMinute).ToString.PadLeft(3, Global.Microsoft.VisualBasic.ChrW(48)))
            Else
                tempString = OffsetMins.ToString
                ' The minus sign is dropped from the number text and written once in front. So
                ' -300 becomes "-300" and -60 becomes "-060".
                utcString = String.Concat("-", tempString.Substring(1, (tempString.Length - 1)).PadLeft(3, Global.Microsoft.VisualBasic.ChrW(48)))
            End If
        End If
        ' Every field is zero-padded to its fixed width so the positions match ToDateTime's
        ' offsets. Year 800 becomes "0800".
        Dim dmtfDateTime As String = ([date].Year.ToString.PadLeft(4, Global.Microsoft.VisualBasic.ChrW(48)) + [date].Month.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        ' ChrW(48) is the character "0". Month, day, hour, minute and second each take two
        ' characters, so month 5 and minute 7 are written "05" and "07".
        dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        ' ChrW(46) is the period, written at offset 14, where ToDateTime expects it and skips over
        ' it.
        dmtfDateTime = (dmtfDateTime + Global.Microsoft.VisualBasic.ChrW(46))
        ' Ticks past the whole second, times 1000 and divided by 10000 (that is, divided by
        ' 10), give microseconds. 2300 leftover ticks become 230, written as "000230".
        Dim microsec As Long = (((([date].Ticks - (New System.DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)).Ticks)  _
                        * 1000)  _
                        \ System.TimeSpan.TicksPerMillisecond))
        ' The leftover ticks are below 10,000,000 (one second), so microsec is at most 999999, or
        ' six digits.
        tempString = microsec.ToString
        ' Keeps the microsecond field at six characters so the whole string stays 25
        ' characters long.
        If (tempString.Length > 6) Then
            tempString = tempString.Substring(0, 6)
        End If
        dmtfDateTime = (dmtfDateTime + tempString.PadLeft(6, Global.Microsoft.VisualBasic.ChrW(48)))
        ' The offset closes the string, giving 25 characters in the layout ToDateTime reads. Read
        ' back in the same zone, the written offset equals the local one, so ToDateTime shifts by
        ' 0 minutes and returns the same clock time. In the +000 case, ToDateTime adds the local
        ' offset back.
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function
    
    ''' <summary>
    ''' The component model finds these methods through the ShouldSerialize&lt;Property&gt; name
    ''' pattern. A false result makes WMIValueTypeConverter show an empty string instead of the
    ''' default 0 or DateTime.MinValue.
    ''' </summary>
    Private Function ShouldSerializeAccountExpires() As Boolean
        ' Returns true exactly when AccountExpires holds a value. The component model calls it
        ' through PropertyDescriptor.ShouldSerializeValue, and that result is how
        ' WMIValueTypeConverter decides to show an empty string.
        If (Me.IsAccountExpiresNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' The remaining ShouldSerialize methods repeat this pattern, one for each value-type property
    ''' that has an Is...Null companion. A new property of that kind needs both members for the
    ''' converter to blank its null value.
    ''' </summary>
    Private Function ShouldSerializeAuthorizationFlags() As Boolean
        If (Me.IsAuthorizationFlagsNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeBadPasswordCount() As Boolean
        If (Me.IsBadPasswordCountNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeCodePage() As Boolean
        If (Me.IsCodePageNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeCountryCode() As Boolean
        If (Me.IsCountryCodeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeFlags() As Boolean
        If (Me.IsFlagsNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeLastLogoff() As Boolean
        If (Me.IsLastLogoffNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeLastLogon() As Boolean
        If (Me.IsLastLogonNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeMaximumStorage() As Boolean
        If (Me.IsMaximumStorageNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeNumberOfLogons() As Boolean
        If (Me.IsNumberOfLogonsNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializePasswordAge() As Boolean
        If (Me.IsPasswordAgeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializePasswordExpires() As Boolean
        If (Me.IsPasswordExpiresNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializePrimaryGroupId() As Boolean
        If (Me.IsPrimaryGroupIdNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializePrivileges() As Boolean
        If (Me.IsPrivilegesNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeUnitsPerWeek() As Boolean
        If (Me.IsUnitsPerWeekNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    Private Function ShouldSerializeUserId() As Boolean
        If (Me.IsUserIdNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        If (Me.isEmbedded = false) Then
            ' Put writes the object's current values to WMI. For an object from CreateInstance,
            ' this creates the instance. Every data property here is read-only, so values to be
            ' written are set through LateBoundObject first. In embedded mode nothing is sent.
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Builds the object path for the instance whose Name key is keyName. It is called only by the
    ''' two key-name constructors.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyName As String) As String
        Dim strPath As String = "root\CimV2:Win32_NetworkLoginProfile"
        ' Example: keyName "abc" gives root\CimV2:Win32_NetworkLoginProfile.Name="abc". The
        ' key text is placed between the double quotes with backslashes and quotes escaped.
        strPath = String.Concat(strPath, ".Name="& Global.Microsoft.VisualBasic.ChrW(34), keyName.Replace("\", "\\").Replace("""", "\"""), """")
        Return strPath
    End Function
    
    '''<summary>
    '''Returns a collection of all instances of the WMI class
    '''</summary>
    Public Shared Function GetInstances() As NetworkLoginProfileCollection
        ' With both arguments Nothing, the scope comes from StaticScope or a new root\CimV2 scope,
        ' and options with EnsureLocatable are created.
        Return NetworkLoginProfile.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    ''' <summary>
    ''' condition is the text of a WQL WHERE clause without the WHERE keyword. Nothing means no
    ''' filter.
    ''' </summary>
    Public Shared Function GetInstances(ByVal condition As String) As NetworkLoginProfileCollection
        ' Scope and property list are Nothing, so this goes through the query overload.
        Return NetworkLoginProfile.GetInstances(Nothing, condition, Nothing)
    End Function
    
    ''' <summary>
    ''' Only the named properties are fetched. The others read as null, so their getters return
    ''' 0, DateTime.MinValue or Nothing.
    ''' </summary>
    Public Shared Function GetInstances(ByVal selectedProperties As String()) As NetworkLoginProfileCollection
        ' With condition Nothing, the query has no WHERE clause.
        Return NetworkLoginProfile.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As NetworkLoginProfileCollection
        ' Filters rows with condition and limits columns with selectedProperties in one query.
        Return NetworkLoginProfile.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As NetworkLoginProfileCollection
        ' Scope order is the argument first, then StaticScope, then a new scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                ' Only the namespace is set. The server part keeps ManagementScope's default, the
                ' local machine.
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                ' A StaticScope is used as is, with its own server and namespace.
                mgmtScope = statMgmtScope
            End If
        End If
        Dim mgmtPath As New ManagementPath
        mgmtPath.ClassName = "Win32_NetworkLoginProfile"
        mgmtPath.NamespacePath = "root\CimV2"
        ' Enumerates the class directly with no query, so this overload does no filtering.
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' A caller-supplied enumOptions is used as is, including its EnsureLocatable setting.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            ' EnsureLocatable keeps system properties such as __PATH, __RELPATH and __SERVER
            ' filled in on each returned object.
            enumOptions.EnsureLocatable = true
        End If
        ' clsObject.GetInstances returns a ManagementObjectCollection. The wrapper keeps it and
        ' wraps each item on access.
        Return New NetworkLoginProfileCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As NetworkLoginProfileCollection
        Return NetworkLoginProfile.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties As String()) As NetworkLoginProfileCollection
        Return NetworkLoginProfile.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As NetworkLoginProfileCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds the WQL text from the class name, the condition and the property
        ' list. With both Nothing, it selects every property of every instance.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_NetworkLoginProfile", condition, selectedProperties))
        ' Here the options are always created fresh; callers of the query overloads cannot
        ' pass their own.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ' Get then runs the query against the chosen scope with these options.
        ObjectSearcher.Options = enumOptions
        ' Items are wrapped one by one, as they are enumerated or copied, not here.
        Return New NetworkLoginProfileCollection(ObjectSearcher.Get)
    End Function
    
    ''' <summary>
    ''' Creates a new instance in memory from the class definition. It is stored in WMI only when
    ''' CommitObject calls Put.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As NetworkLoginProfile
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            ' With StaticScope unset, each call builds its own scope, so no connection is shared
            ' between calls.
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' The path holds only the class name. The namespace comes from the scope.
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        ' Nothing for options means default options.
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the non-embedded
        ' constructor is chosen and CommitObject can Put the new instance.
        Return New NetworkLoginProfile(tmpMgmtClass.CreateInstance)
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' Deletes the WMI instance at the wrapped object's path.
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Wraps a ManagementObjectCollection and hands out a NetworkLoginProfile for each item.
    ''' </summary>
    Public Class NetworkLoginProfileCollection
        Implements System.Collections.ICollection
        
        ''' <summary>
        ''' The raw results. Count and IsSynchronized pass straight through to it.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New
            ' Stored by reference. The wrapper adds no copying or filtering.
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
                ' Locks taken on SyncRoot guard this wrapper, not the inner collection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Raw ManagementObjects are copied first, then each slot is replaced with a
            ' wrapper. The array's element type must hold both, for example Object().
            Me.ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            ' Only the slots CopyTo just filled are visited, index through index + Count - 1.
            ' Slots before index keep their old contents.
            For nCtr = index To (index + Me.ObjectCollection.Count - 1)
                ' Each item passes through the ManagementObject constructor and its class check.
                array.SetValue(New NetworkLoginProfile(CType(array.GetValue(nCtr),ManagementObject)), nCtr)
            Next
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Each call wraps a new enumerator of the inner collection, so separate enumerations
            ' do not share a position.
            Return New NetworkLoginProfileEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        ''' <summary>
        ''' Every item goes through the ManagementObject constructor, so an item of another
        ''' class throws ArgumentException when read.
        ''' </summary>
        Public Class NetworkLoginProfileEnumerator
            Implements System.Collections.IEnumerator
            
            ''' <summary>
            ''' The inner enumerator. MoveNext and Reset are passed to it directly, and only Current
            ''' adds wrapping.
            ''' </summary>
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Builds a new wrapper on every read. Two reads of Current return
                    ' different objects over the same ManagementObject.
                    Return New NetworkLoginProfile(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '''<summary>
    '''TypeConverter to handle null values for ValueType properites
    '''</summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        ''' <summary>
        ''' The converter for the property's own type, set once in the constructor.
        ''' </summary>
        Private baseConverter As TypeConverter
        
        ''' <summary>
        ''' The component model passes the property's own type, so the calls below reach that
        ''' type's standard converter. Only ConvertTo changes the behavior.
        ''' </summary>
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            ' TypeDescriptor.GetConverter returns, for example, an EnumConverter for FlagsValues,
            ' a DateTimeConverter for DateTime and a UInt32Converter for UInteger.
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            ' Conversion from text is left entirely to the base converter.
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar As Attribute()) As PropertyDescriptorCollection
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
        
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When the property reports no value (its ShouldSerialize method returns false),
            ' an empty string is shown rather than 0 or DateTime.MinValue. Without a context,
            ' the base converter runs.
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                ' The empty string comes back whatever destinationType was requested.
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' Exposes the double-underscore system properties of the object. ExpandableObjectConverter
    ''' lets a property grid open it as a nested node. It holds the object passed in, not a
    ''' copy, so it reflects changes to that object.
    ''' </summary>
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            ' Stores the object by reference, so each property reads the current value from it
            ' when accessed.
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' __GENUS is 1 for a WMI class and 2 for an instance, so a wrapped instance reads
                ' 2.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                ' Name of the immediate parent class.
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                ' Name of the topmost class in the inheritance chain.
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                ' The path without server and namespace, for example
                ' Win32_NetworkLoginProfile.Name="abc".
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' Number of non-system properties of the object's class.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The same ancestor list the class check searches.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                ' Name of the computer the object came from.
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' The full path, combining SERVER, NAMESPACE and RELPATH.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Each member is one bit, so several can be combined with Or and tested with And. The enum
    ''' has no Flags attribute, so ToString on a combination prints a number.
    ''' </summary>
    Public Enum AuthorizationFlagsValues
        
        ''' <summary>
        ''' Printer 1, Communication 2, Server 4 and Accounts 8 are separate bits, so every
        ''' combination lies between 0 and 15.
        ''' </summary>
        Printer = 1
        
        Communication = 2
        
        Server = 4
        
        Accounts = 8
    End Enum
    
    ''' <summary>
    ''' Each member is one bit. Test a profile's Flags value with And against a member.
    ''' </summary>
    Public Enum FlagsValues
        
        ''' <summary>
        ''' The numbers in the Flags description are bit positions, and each member is 2 raised to
        ''' that position. Position 4, Lockout, is 16, and position 9, Normal_Account, is 512.
        ''' </summary>
        Script = 1
        
        Account_Disabled = 2
        
        ''' <summary>
        ''' Value 4 (bit 2) has no member, matching position 2's absence from the description. Bits
        ''' 10, 14 and 15 are likewise unnamed.
        ''' </summary>
        Home_Dir_Required = 8
        
        Lockout = 16
        
        Password_Not_Required = 32
        
        Paswword_Can_t_Change = 64
        
        Encrypted_Test_Password_Allowed = 128
        
        Temp_Duplicate_Account = 256
        
        Normal_Account = 512
        
        InterDomain_Trust_Account = 2048
        
        WorkStation_Trust_Account = 4096
        
        Server_Trust_Account = 8192
        
        Don_t_Expire_Password = 65536
        
        MNS_Logon_Account = 131072
        
        Smartcard_Required = 262144
        
        Trusted_For_Delegation = 524288
        
        Not_Delegated = 1048576
        
        Use_DES_Key_Only = 2097152
        
        Don_t_Require_Preauthorization = 4194304
        
        ''' <summary>
        ''' The highest member is 2 to the 23rd. Every combination stays below 2 to the 24th and
        ''' fits in Int32 for the Convert.ToInt32 call in Flags.
        ''' </summary>
        Password_Expired = 8388608
    End Enum
    
    ''' <summary>
    ''' These are levels, not bits. 0 is also what a missing value reads as.
    ''' </summary>
    Public Enum PrivilegesValues
        
        Guest = 0
        
        User = 1
        
        ''' <summary>
        ''' The highest defined level.
        ''' </summary>
        Administrator = 2
    End Enum
End Class
