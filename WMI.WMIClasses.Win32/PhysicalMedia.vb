' Wraps one WMI Win32_PhysicalMedia instance from the root\CimV2 namespace in a typed component,
' and reads each property from the underlying object when asked. Every constructor that succeeds
' leaves curObj set, and every property getter reads curObj. A ManagementObject constructor keeps
' the bound object, which Scope, Path, CommitObject and Delete use. A ManagementBaseObject
' constructor marks the wrapper as embedded instead, and then Scope and Path return Nothing while
' CommitObject does nothing. The shared GetInstances overloads run a WMI enumeration or query and
' pass the result to PhysicalMediaCollection, which wraps each item as it is read. ToDateTime and
' ToDmtfDateTime convert between 25-character DMTF datetime text and DateTime, and the nested
' converter and ShouldSerialize methods let a designer tell null WMI values from defaults.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom


' The following code sample provides a basic class that encapsulates WMI data
' for the management class "Win32_PhysicalMedia".
'
' You can use this strongly typed class version of WMI class "Win32_PhysicalMedia" as an alternative to the
' late-bound form. This is useful in allowing early binding and static type checking
' to occur for code that manipulates objects of this type.
'

' The Win32_PhysicalMedia WMI class represents any type of physical Media that can be used to store
' information (on-line or off-line), not just Media that are removable.
Public Class PhysicalMedia
    Inherits System.ComponentModel.Component

    ' Member variables to work as a container for both representation of the class.
    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' Bound WMI object for the non-embedded constructors. It stays Nothing when the wrapper was
    ''' built from a plain ManagementBaseObject, which is why Scope, Path and CommitObject test
    ''' isEmbedded before touching it.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    Private AutoCommitProp As Boolean = True
    ''' <summary>
    ''' Holds the object given to the ManagementBaseObject constructor, and is set only in embedded
    ''' mode.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' Every property getter and ManagementClassName read this field. It points at either
    ''' PrivateLateBoundObject or embeddedObj, depending on which constructor ran.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' Becomes True only in the ManagementBaseObject constructor. It makes Scope and Path return
    ''' Nothing, and makes their setters and CommitObject do nothing.
    ''' </summary>
    Private isEmbedded As Boolean = False

    ' The name of the WMI namespace that will be used by the Create static method
    ' when called without any parameters.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    ' The name of the class that will be used by the Create static method
    ' when called without any parameters.
    Private Shared CreatedClassName As String = "Win32_PhysicalMedia"

    ' Member variable to act as a shared container for a custom scope.
    Private Shared statMgmtScope As ManagementScope = Nothing

    ''' <summary>
    ''' With no path, the main constructor skips the class check and creates a ManagementObject with
    ''' no path and no scope.
    ''' </summary>
    Public Sub New()
        Me.New(Nothing, Nothing, Nothing)
    End Sub

    ' Constructor used to initialize a class instance with key value.
    ' The parameter for the constructor represents the key 
    ' for this class.
    Public Sub New(ByVal keyTag As String)
        ' ConstructPath turns the Tag key into a full object path, so this form selects one
        ' instance by Tag with no explicit scope. A Nothing key throws inside ConstructPath before
        ' any WMI object is created.
        Me.New(Nothing, New System.Management.ManagementPath(PhysicalMedia.ConstructPath( _
                    keyTag)), Nothing)
    End Sub

    ' Constructor used to initialize a class instance with key value.
    ' The parameters for the constructor represent the key 
    ' for this class.
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyTag As String)
        ' Same Tag lookup as the one-argument form, but the ManagementObject is created against
        ' the given scope.
        Me.New(mgmtScope, New System.Management.ManagementPath(PhysicalMedia.ConstructPath( _
                    keyTag)), Nothing)
    End Sub

    ' Constructor used to initialize a class instance with WMI path and
    ' options.
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' Passes a Nothing scope, so the check and the object both use the ManagementObject
        ' default.
        Me.New(Nothing, path, getOptions)
    End Sub

    ' Constructor used to initialize a class instance with WMI scope and
    ' path.
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub

    ' Constructor used to initialize a class instance with WMI path.
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub

    ' Constructor used to initialize a class instance with WMI scope, WMI
    ' path, and options.
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' The class check runs only when a path is given. At this point curObj is still Nothing,
        ' so ManagementClassName falls back to CreatedClassName and the path must name
        ' Win32_PhysicalMedia or a class derived from it.
        If (Not (path) Is Nothing) Then
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        ' The object is built from the same scope, path and options that the check just used.
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    ' Constructor used to initialize a class instance a via supplied ManagementObject.
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        ' Only an object whose __CLASS or __DERIVATION names the expected class, ignoring case, is
        ' accepted. The object is used as given, so property reads see the values it already
        ' holds.
        If (CheckIfProperClass(theObject) = True) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ' Constructor used to initialize a class instance with a ManagementBaseObject.
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        ' Overload resolution picks the ManagementObject constructor for arguments typed as
        ' ManagementObject. This one is reached for a value whose static type is
        ' ManagementBaseObject, and it puts the wrapper in embedded mode with no scope or path of
        ' its own.
        If (CheckIfProperClass(theObject) = True) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns the fixed namespace text whatever the wrapper's Scope currently points at.
            Return "root\CimV2"
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the fixed class name. It is replaced by the object's __CLASS only when
            ' an object with a class path exists and __CLASS is not empty. CheckIfProperClass
            ' compares against this value, so after wrapping a subclass instance, later Path
            ' assignments are checked against that subclass name.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CStr(curObj("__CLASS"))
                    If ((strRet Is Nothing) _
                                OrElse (strRet = System.String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' Reads double-underscore system properties from the object captured at construction.
            Return PrivateSystemProperties
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Gives raw access to any property this wrapper does not expose: the embedded object
            ' in embedded mode, otherwise the bound ManagementObject.
            Return curObj
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded object has no scope, so the getter returns Nothing and the setter below
            ' ignores assignments without raising an error.
            If (isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            If (isEmbedded = False) Then
                Me.PrivateLateBoundObject.Scope = Value
            End If
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            AutoCommitProp = Value
        End Set
    End Property

    <Browsable(True)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' Embedded wrappers report no path, and assignments to them are dropped silently.
            If (isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.Management.ManagementPath)
            If (isEmbedded = False) Then
                ' A new path is checked the same way as in the constructor, but with no scope or
                ' options. A path whose class name differs is bound through the default scope so
                ' that its derivation can be read before it is accepted.
                If (CheckIfProperClass(Nothing, Value, Nothing) <> True) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = Value
            End If
        End Set
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared across all instances. GetInstances and CreateInstance use it when they get no
            ' scope argument, while the constructors never read it.
            Return statMgmtScope
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            statMgmtScope = Value
        End Set
    End Property

    ''' <summary>
    ''' Indexing curObj gives Nothing for a property with no value. The Is...Null properties are the
    ''' only way to tell that case apart from the 0, False or MinValue defaults that the typed
    ''' getters substitute.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsCapacityNull() As Boolean
        Get
            ' Return whether the value is null or not
            If curObj("Capacity") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("The number of bytes that can be read from or written to a Media. This property is not applicable to ""Hard Copy"" (documentation) or cleaner Media. Data compression should not be assumed, as it would increase the value in this property. For tapes, it should be assumed that no filemarks or blank space areas are recorded on the Media.")> _
    Public ReadOnly Property Capacity() As System.UInt64
        Get
            ' DirectCast needs the boxed value to be exactly UInt64, the type WMI uses for this
            ' uint64 property. A missing value reads as 0, which only IsCapacityNull can tell
            ' apart from a real zero.
            If curObj("Capacity") Is Nothing Then
                Return CType(0, System.UInt64)
            Else
                Return DirectCast(curObj("Capacity"), System.UInt64)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Caption property is a short textual description (one-line string) of the object.")> _
    Public ReadOnly Property Caption() As String
        Get
            ' String getters apply no default, so a null WMI value comes back as Nothing.
            Return CType(curObj("Caption"), String)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsCleanerMediaNull() As Boolean
        Get
            ' Return whether the value is null or not
            If curObj("CleanerMedia") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("Boolean indicating that the physical media is used for cleaning purposes and not data storage.")> _
    Public ReadOnly Property CleanerMedia() As System.Boolean
        Get
            ' CType(0, Boolean) is False, so a null CleanerMedia reads as False. Use
            ' IsCleanerMediaNull when that difference matters.
            If curObj("CleanerMedia") Is Nothing Then
                Return CType(0, System.Boolean)
            Else
                Return CType(curObj("CleanerMedia"), System.Boolean)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("CreationClassName indicates the name of the class or the subclass used in the creation of an" & _
        " instance. When used with the other key properties of this class, this property allows al" & _
        "l instances of this class and its subclasses to be uniquely identified.")> _
    Public ReadOnly Property CreationClassName() As String
        Get
            Return CType(curObj("CreationClassName"), String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Description property provides a textual description of the object. ")> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsHotSwappableNull() As Boolean
        Get
            ' Return whether the value is null or not
            If curObj("HotSwappable") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), Description("A physical component can be hot swapped if it is possible to replace the element with a" & _
        " physically different but equivalent one while the containing package has power appli" & _
        "ed to it (i.e., is 'on').  For example, a fan component may be designed to be hot sw" & _
        "apped. All components that can be hot swapped are inherently removable and replaceab" & _
        "le ."), Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HotSwappable() As System.Boolean
        Get
            If curObj("HotSwappable") Is Nothing Then
                ' Same False-for-null rule as CleanerMedia; IsHotSwappableNull tells the two
                ' apart.
                Return CType(0, System.Boolean)
            Else
                Return CType(curObj("HotSwappable"), System.Boolean)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            ' Return whether the value is null or not
            If curObj("InstallDate") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), Description("The InstallDate property is datetime value indicating when the object was installed." & _
        " A lack of a value does not indicate that the object is not installed."), Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property InstallDate() As System.DateTime
        Get
            ' The stored value is DMTF text, which ToDateTime shifts into local time. A null value
            ' gives DateTime.MinValue, and malformed text raises ArgumentOutOfRangeException from
            ' ToDateTime.
            If Not curObj("InstallDate") Is Nothing Then
                Return ToDateTime(CStr(curObj("InstallDate")))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The name of the organization responsible for producing the physical element. This may be t" & _
        "he entity from whom the element is purchased, but this is not necessarily true. The " & _
        "latter information is contained in the Vendor property of CIM_Product.")> _
    Public ReadOnly Property Manufacturer() As String
        Get
            Return CType(curObj("Manufacturer"), String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("Additional detail related to the MediaType enumeration. For example, if value 3 (""QIC Ca" & _
        "rtridge"") is specified, this property could indicate whether the tape is wide or 1/" & _
        "4 inch, whether it is pre-formatted, whether it is Travan compatible, etc.")> _
    Public ReadOnly Property MediaDescription() As String
        Get
            Return CType(curObj("MediaDescription"), String)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMediaTypeNull() As Boolean
        Get
            ' Return whether the value is null or not
            If curObj("MediaType") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), Description("Specifies the type of the physical media, as an enumerated integer. The MediaDescrip" & _
        "tion property is used to provide more explicit definition of the media type, whethe" & _
        "r it is pre-formatted, compatibility features, etc."), Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property MediaType() As MediaTypeValues
        Get
            If curObj("MediaType") Is Nothing Then
                ' A null MediaType maps to 0, which is Unknown, the same as a real 0.
                Return CType(System.Convert.ToInt32(0), MediaTypeValues)
            Else
                ' Convert.ToInt32 accepts whichever boxed integer type WMI supplies. The cast to
                ' MediaTypeValues keeps numbers with no named member instead of failing.
                Return CType(System.Convert.ToInt32(curObj("MediaType")), MediaTypeValues)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The name by which the physical element is generally known.")> _
    Public ReadOnly Property Model() As String
        Get
            Return CType(curObj("Model"), String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Name property defines the label by which the object is known. When subclassed, the Nam" & _
        "e property can be overridden to be a Key property.")> _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"), String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("OtherIdentifyingInfo captures additional data, beyond asset tag information, that coul" & _
        "d be used to identify a physical element. One example is bar code data associated " & _
        "with an element that also has an asset tag. Note that if only bar code data is avai" & _
        "lable and is unique/able to be used as an element key, this property would be NULL " & _
        "and the bar code data used as the class key, in the tag property.")> _
    Public ReadOnly Property OtherIdentifyingInfo() As String
        Get
            Return CType(curObj("OtherIdentifyingInfo"), String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The part number assigned by the organization responsible for producing or manufacturing " & _
        "the physical element.")> _
    Public ReadOnly Property PartNumber() As String
        Get
            Return CType(curObj("PartNumber"), String)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPoweredOnNull() As Boolean
        Get
            ' Return whether the value is null or not
            If curObj("PoweredOn") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), Description("Boolean indicating that the physical element is powered on (TRUE), or is currently " & _
        "off (FALSE)."), Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PoweredOn() As System.Boolean
        Get
            If curObj("PoweredOn") Is Nothing Then
                ' A null PoweredOn reads as False; IsPoweredOnNull tells that apart from a real
                ' False.
                Return CType(0, System.Boolean)
            Else
                Return CType(curObj("PoweredOn"), System.Boolean)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsRemovableNull() As Boolean
        Get
            ' Return whether the value is null or not
            If curObj("Removable") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), Description("A physical component is removable if it is designed to be taken in and out of the p" & _
        "hysical container in which it is normally found, without impairing the function of " & _
        "the overall packaging. A component can still be removable if power must be 'off' in" & _
        " order to perform the removal. If power can be 'on' and the component removed, then" & _
        " the element is removable and can be hot swapped. For example, an upgradeable proce" & _
        "ssor chip is removable."), Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Removable() As System.Boolean
        Get
            If curObj("Removable") Is Nothing Then
                ' A null Removable reads as False; check IsRemovableNull to tell the cases apart.
                Return CType(0, System.Boolean)
            Else
                Return CType(curObj("Removable"), System.Boolean)
            End If
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsReplaceableNull() As Boolean
        Get
            ' Return whether the value is null or not
            If curObj("Replaceable") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <TypeConverter(GetType(WMIValueTypeConverter)), Description("A physical component is replaceable  if it is possible to replace (FRU or upgrade)" & _
        " the element with a physically different one.  For example, some computer systems a" & _
        "llow the main processor chip to be upgraded to one of a higher clock rating. In thi" & _
        "s case, the processor is said to be replaceable . All removable components are inhe" & _
        "rently replaceable ."), Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Replaceable() As System.Boolean
        Get
            If curObj("Replaceable") Is Nothing Then
                ' A null Replaceable reads as False; check IsReplaceableNull to tell the cases
                ' apart.
                Return CType(0, System.Boolean)
            Else
                Return CType(curObj("Replaceable"), System.Boolean)
            End If
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Serial number property is a manufacturer-allocated number used to identify the physic" & _
        "almedia.  " & vbLf & _
        "Example: WD-WM3493798728 for a disk serial number.")> _
    Public ReadOnly Property SerialNumber() As String
        Get
            Return CType(curObj("SerialNumber"), String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The stock keeping unit number for this physical element.")> _
    Public ReadOnly Property SKU() As String
        Get
            Return CType(curObj("SKU"), String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Status property is a string indicating the current status of the object. Various ope" & _
        "rational and non-operational statuses can be defined. Operational statuses are ""OK" & _
        """, ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functi" & _
        "oning properly but predicting a failure in the near future. An example is a SMART-e" & _
        "nabled hard drive. Non-operational statuses can also be specified. These are ""Erro" & _
        "r"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply durin" & _
        "g mirror-resilvering of a disk, reload of a user permissions list, or other adminis" & _
        "trative work. Not all such work is on-line, yet the managed element is neither ""OK""" & _
        " nor in one of the other states.")> _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"), String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Tag property uniquely identifies the physical media in the system." & vbLf & _
        "Example: \\PHYSICALDRIVE0")> _
    Public ReadOnly Property Tag() As String
        Get
            ' Tag is the key that ConstructPath places in object paths for the key constructors.
            Return CType(curObj("Tag"), String)
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("A string indicating the version of the physical element.")> _
    Public ReadOnly Property Version() As String
        Get
            Return CType(curObj("Version"), String)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsWriteProtectOnNull() As Boolean
        Get
            ' Return whether the value is null or not
            If curObj("WriteProtectOn") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Description("Boolean specifying whether the media is currently write protected by some kind of physical " & _
        "mechanism, such as a protect tab on a floppy diskette."), Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property WriteProtectOn() As System.Boolean
        Get
            If (curObj("WriteProtectOn") Is Nothing) Then
                ' A null WriteProtectOn reads as False, which is not proof that the medium is
                ' writable; IsWriteProtectOnNull tells the cases apart.
                Return CType(0, System.Boolean)
            Else
                Return CType(curObj("WriteProtectOn"), System.Boolean)
            End If
        End Get
    End Property

    ' Private method to validate scope or path.
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' The quick path compares only the class name in the path text. If that fails, for example
        ' for a path naming a subclass, a ManagementObject is built from the same scope, path and
        ' options. The object overload then checks its __CLASS and __DERIVATION values.
        If ((Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ' Private method to validate an input object.
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' Accepts when __CLASS matches, ignoring case under the invariant culture. Otherwise it
        ' walks __DERIVATION, the list of ancestor class names, and accepts on the first match.
        ' Example: an instance of a class derived from Win32_PhysicalMedia has a different __CLASS
        ' but lists Win32_PhysicalMedia among its ancestors, so it passes.
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Dim parents As System.Array
            Dim Ctr As System.Int32
            parents = CType(theObj("__DERIVATION"), System.Array)
            ' With no __DERIVATION value the loop is skipped and the method returns False.
            If (Not (parents) Is Nothing) Then
                Ctr = 0
                Ctr = 0
                Do While (Ctr < parents.Length)
                    If (String.Compare(CStr(parents.GetValue(Ctr)), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                    Ctr = (Ctr + 1)
                Loop
            End If
        End If
        Return False
    End Function

    ' This member is used to implement ShouldSerialize<PropertyName> for
    ' all properties of type Value Types, including enumerations.
    ' Such methods are called by the VS designer at runtime to
    ' determine if a property should be serialized onto the .Designer file.
    ' Properties are serialized only if they are assinged non-default values.
    Private Function ShouldSerializeCapacity() As Boolean
        ' Procedure to determine if property Capacity should
        ' be persisted
        If (Not (Me.IsCapacityNull) = True) Then
            ' The designer calls this through the property descriptor, and so does
            ' WMIValueTypeConverter.ConvertTo. A False here makes the converter show an empty
            ' string, so a null Capacity is never displayed as 0.
            Return True
        End If
        Return False
    End Function

    ' This member is used to implement ShouldSerialize<PropertyName> for
    ' all properties of type Value Types, including enumerations.
    ' Such methods are called by the VS designer at runtime to
    ' determine if a property should be serialized onto the .Designer file.
    ' Properties are serialized only if they are assinged non-default values.
    Private Function ShouldSerializeCleanerMedia() As Boolean
        ' Procedure to determine if property CleanerMedia should
        ' be persisted
        If (Not (Me.IsCleanerMediaNull) = True) Then
            ' Same presence test as for Capacity; a null CleanerMedia then shows blank rather than
            ' False.
            Return True
        End If
        Return False
    End Function

    ' This member is used to implement ShouldSerialize<PropertyName> for
    ' all properties of type Value Types, including enumerations.
    ' Such methods are called by the VS designer at runtime to
    ' determine if a property should be serialized onto the .Designer file.
    ' Properties are serialized only if they are assinged non-default values.
    Private Function ShouldSerializeHotSwappable() As Boolean
        ' Procedure to determine if property HotSwappable should
        ' be persisted
        If (Not (Me.IsHotSwappableNull) = True) Then
            ' Same presence test; a null HotSwappable then shows blank rather than False.
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Parses DMTF text of exactly 25 characters: yyyymmddHHMMSS, a dot, six digits of
    ''' microseconds, a sign, and three digits of UTC offset in minutes. A field made entirely of
    ''' asterisks is treated as unspecified and keeps the matching part of DateTime.MinValue, so
    ''' "****" for the year gives year 1. Nothing, empty or other-length input and any parse failure
    ''' all surface as ArgumentOutOfRangeException. The result is shifted from the string's offset
    ''' into the local time zone.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' Each field is seeded from DateTime.MinValue (year 1, month 1, day 1, midnight) so that
        ' wildcard fields fall back to those values.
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
        Dim parsedDate As DateTime = DateTime.MinValue
        Dim tempString As String = String.Empty
        If (dmtf Is Nothing) Then
            Throw New ArgumentOutOfRangeException()
        End If
        If (dmtf.Length = 0) Then
            Throw New ArgumentOutOfRangeException()
        End If
        If (Not dmtf.Length = 25) Then
            Throw New ArgumentOutOfRangeException()
        End If
        Try
            ' Fields sit at fixed positions: year at 0, month at 4, day at 6, hour at 8, minute at
            ' 10 and second at 12. The dot at position 14 is not checked.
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
            ' Microseconds occupy positions 15 to 20. TicksPerMillisecond / 1000 is 10 ticks per
            ' microsecond, so "000500" becomes 5000 ticks. The "/" yields a Double, and CLng turns
            ' the product back into a Long.
            tempString = dmtf.Substring(15, 6)
            If ("******" <> tempString) Then
                ticks = CLng(Int64.Parse(tempString) * (System.TimeSpan.TicksPerMillisecond / 1000))
            End If
            ' Int32.Parse accepts a leading minus, so a field such as "-1" would parse. Negative
            ' values are rejected here.
            If ((((year < 0) _
                        OrElse (month < 0)) _
                        OrElse ((day < 0) _
                        OrElse (hour < 0))) _
                        OrElse ((minute < 0) _
                        OrElse ((minute < 0) _
                        OrElse ((second < 0) _
                        OrElse (ticks < 0))))) Then
                Throw New ArgumentOutOfRangeException()
            End If
        Catch ex As Exception
            ex = ex
            Throw New ArgumentOutOfRangeException()
        End Try
        ' The DateTime constructor receives 0 milliseconds and the microseconds are added
        ' afterwards as ticks, which keeps precision below a millisecond. Out-of-range values such
        ' as month 13 throw ArgumentOutOfRangeException from the constructor itself, outside the
        ' Try.
        parsedDate = New DateTime(year, month, day, hour, minute, second, 0)
        parsedDate = parsedDate.AddTicks(ticks)
        ' The local offset is taken for the parsed date itself, so daylight saving in effect on
        ' that date is applied.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(parsedDate)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        Dim OffsetMins As Long = CType(tickOffset.Ticks / System.TimeSpan.TicksPerMinute, Long)
        ' Only the three offset digits at positions 22 to 24 are tested for "***". The parse then
        ' starts at position 21 to include the sign, so "+060" gives 60 and "-300" gives -300.
        tempString = dmtf.Substring(22, 3)
        If (tempString <> "***") Then
            tempString = dmtf.Substring(21, 4)
            Try
                UTCOffset = Int32.Parse(tempString)
            Catch ex As Exception
                ex = ex
                Throw New ArgumentOutOfRangeException()
            End Try
            ' Adding the local offset minus the string's offset moves the clock reading into local
            ' time. Example: text at +060 read on a machine at +120 gets 60 minutes added, so
            ' 10:00 becomes 11:00. With "***" no shift is made and the time is taken as already
            ' local.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            parsedDate = parsedDate.AddMinutes(CType(OffsetToBeAdjusted, Double))
        End If
        Return parsedDate
    End Function

    ''' <summary>
    ''' Builds the 25-character DMTF text from a DateTime. The suffix is the local time zone's UTC
    ''' offset for that date, so the result parses back through ToDateTime to the same local time
    ''' when the offset fits in three digits.
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim dmtfDateTime As String = DateTime.MinValue.ToString()
        Dim tempString As String = String.Empty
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
        Dim microsec As Long = 0
        ' The offset is taken for the given date, so daylight saving on that date decides the
        ' suffix.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CType(tickOffset.Ticks / System.TimeSpan.TicksPerMinute, Long)
        ' The suffix holds only three digits of minutes, so an offset beyond 999 minutes cannot be
        ' written. The date is converted to UTC instead and marked +000.
        If (Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime()
            tempString = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                ' Positive offsets are written as whole minutes padded to three digits, so an
                ' offset of one hour gives "+060".
                tempString = String.Concat("+", (tickOffset.Ticks / System.TimeSpan.TicksPerMinute).ToString().PadLeft(3, "0"c))
            Else
                ' For a negative offset, the minus sign in OffsetMins's text is dropped before
                ' padding so that the sign ends up in front of the zeros. -300 minutes gives
                ' "-300", and -60 gives "-060".
                Dim strTemp As String = OffsetMins.ToString()
                tempString = String.Concat("-", strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c))
            End If
        End If
        year = [date].Year
        ' The year is padded to four digits and each later field to two, giving 14 digits before
        ' the dot.
        dmtfDateTime = year.ToString().PadLeft(4, "0"c)
        Dim dateTimeValue As DateTime = DateTime.MinValue
        month = [date].Month
        dmtfDateTime = String.Concat(dmtfDateTime, month.ToString().PadLeft(2, "0"c))
        day = [date].Day
        dmtfDateTime = String.Concat(dmtfDateTime, day.ToString().PadLeft(2, "0"c))
        hour = [date].Hour
        dmtfDateTime = String.Concat(dmtfDateTime, hour.ToString().PadLeft(2, "0"c))
        minute = [date].Minute
        dmtfDateTime = String.Concat(dmtfDateTime, minute.ToString().PadLeft(2, "0"c))
        second = [date].Second
        dmtfDateTime = String.Concat(dmtfDateTime, second.ToString().PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime & ".")
        ' dateTimeValue is the same moment with the part below a second removed, so the
        ' subtraction below leaves only the fraction of a second in ticks.
        dateTimeValue = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' The remainder after whole seconds, in ticks, divided by 10 gives microseconds; 5000
        ' ticks give 500, padded later to "000500". The "\" divides whole numbers and drops any
        ' remainder below one microsecond.
        microsec = ([date].Ticks - dateTimeValue.Ticks) * 1000 \ System.TimeSpan.TicksPerMillisecond
        Dim microsecString As String = microsec.ToString()
        If (microsecString.Length > 6) Then
            microsecString = microsecString.Substring(0, 6)
        End If
        ' The six padded microsecond digits and the four-character offset bring the total to 25
        ' characters. For 10:00:00 plus 5000 ticks at +060, the text ends in "100000.000500+060".
        dmtfDateTime = (dmtfDateTime & microsecString.PadLeft(6, "0"c))
        dmtfDateTime = (dmtfDateTime & tempString)
        Return dmtfDateTime
    End Function

    ' This member is used to implement ShouldSerialize<PropertyName> for
    ' all properties of type Value Types, including enumerations.
    ' Such methods are called by the VS designer at runtime to
    ' determine if a property should be serialized onto the .Designer file.
    ' Properties are serialized only if they are assinged non-default values.
    Private Function ShouldSerializeInstallDate() As Boolean
        ' Procedure to determine if property InstallDate should
        ' be persisted
        If (Not (Me.IsInstallDateNull) = True) Then
            ' Same presence test; a null InstallDate then shows blank rather than
            ' DateTime.MinValue.
            Return True
        End If
        Return False
    End Function

    ' This member is used to implement ShouldSerialize<PropertyName> for
    ' all properties of type Value Types, including enumerations.
    ' Such methods are called by the VS designer at runtime to
    ' determine if a property should be serialized onto the .Designer file.
    ' Properties are serialized only if they are assinged non-default values.
    Private Function ShouldSerializeMediaType() As Boolean
        ' Procedure to determine if property MediaType should
        ' be persisted
        If (Not (Me.IsMediaTypeNull) = True) Then
            ' Same presence test; a null MediaType then shows blank rather than Unknown.
            Return True
        End If
        Return False
    End Function

    ' This member is used to implement ShouldSerialize<PropertyName> for
    ' all properties of type Value Types, including enumerations.
    ' Such methods are called by the VS designer at runtime to
    ' determine if a property should be serialized onto the .Designer file.
    ' Properties are serialized only if they are assinged non-default values.
    Private Function ShouldSerializePoweredOn() As Boolean
        ' Procedure to determine if property PoweredOn should
        ' be persisted
        If (Not (Me.IsPoweredOnNull) = True) Then
            ' Same presence test, applied to PoweredOn.
            Return True
        End If
        Return False
    End Function

    ' This member is used to implement ShouldSerialize<PropertyName> for
    ' all properties of type Value Types, including enumerations.
    ' Such methods are called by the VS designer at runtime to
    ' determine if a property should be serialized onto the .Designer file.
    ' Properties are serialized only if they are assinged non-default values.
    Private Function ShouldSerializeRemovable() As Boolean
        ' Procedure to determine if property Removable should
        ' be persisted
        If (Not (Me.IsRemovableNull) = True) Then
            ' Same presence test, applied to Removable.
            Return True
        End If
        Return False
    End Function

    ' This member is used to implement ShouldSerialize<PropertyName> for
    ' all properties of type Value Types, including enumerations.
    ' Such methods are called by the VS designer at runtime to
    ' determine if a property should be serialized onto the .Designer file.
    ' Properties are serialized only if they are assinged non-default values.
    Private Function ShouldSerializeReplaceable() As Boolean
        ' Procedure to determine if property Replaceable should
        ' be persisted
        If (Not (Me.IsReplaceableNull) = True) Then
            ' Same presence test, applied to Replaceable.
            Return True
        End If
        Return False
    End Function

    ' This member is used to implement ShouldSerialize<PropertyName> for
    ' all properties of type Value Types, including enumerations.
    ' Such methods are called by the VS designer at runtime to
    ' determine if a property should be serialized onto the .Designer file.
    ' Properties are serialized only if they are assinged non-default values.
    Private Function ShouldSerializeWriteProtectOn() As Boolean
        ' Procedure to determine if property WriteProtectOn should
        ' be persisted
        If (Not (Me.IsWriteProtectOnNull) = True) Then
            ' Same presence test, applied to WriteProtectOn.
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Put writes the bound object's current state back to WMI. For a wrapper from CreateInstance,
    ''' this is the step that stores the new instance. Embedded wrappers have no bound object, so
    ''' nothing is written.
    ''' </summary>
    <Browsable(True)> Public Sub CommitObject()
        If (isEmbedded = False) Then
            Me.PrivateLateBoundObject.Put()
        End If
    End Sub

    Private Shared Function ConstructPath(ByVal keyTag As String) As String
        ' The key is placed inside double quotes, with backslashes and quotes escaped. For
        ' example, "ABC" gives
        ' root\CimV2:Win32_PhysicalMedia.Tag="ABC".
        Dim strPath As String = "root\CimV2:Win32_PhysicalMedia"
        ' Backslashes are doubled before quotes are escaped; the other order would double the
        ' backslash just added in front of each quote. For example, a\b gives Tag="a\\b" and a"b
        ' gives Tag="a\"b". keyTag must not be Nothing, because Replace is called on it.
        strPath = String.Concat(strPath, String.Concat(".Tag=", String.Concat("""", String.Concat(keyTag.Replace("\", "\\").Replace("""", "\"""), """"))))
        Return strPath
    End Function

    ' Enumerator implementation to enable normal collection syntax.
    Public Shared Function GetInstances() As PhysicalMediaCollection
        ' No scope and no options, so the overload below applies its scope fallback and default
        ' enumeration options.
        Return PhysicalMedia.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    ' Enumerator implementation to enable normal collection syntax.
    Public Shared Function GetInstances(ByVal condition As String) As PhysicalMediaCollection
        ' condition is the text of a WHERE clause, handled by the query overload with every
        ' property selected.
        Return PhysicalMedia.GetInstances(Nothing, condition, Nothing)
    End Function

    ' Enumerator implementation to enable normal collection syntax.
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As PhysicalMediaCollection
        ' Runs the query overload with no condition, returning all instances but only the listed
        ' properties.
        Return PhysicalMedia.GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    ' Enumerator implementation to enable normal collection syntax.
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As PhysicalMediaCollection
        Return PhysicalMedia.GetInstances(Nothing, condition, selectedProperties)
    End Function

    ' Enumerator implementation to enable normal collection syntax.
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As PhysicalMediaCollection
        ' Scope precedence is the argument first, then StaticScope, then a new scope on
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New System.Management.ManagementPath
        pathObj.ClassName = "Win32_PhysicalMedia"
        pathObj.NamespacePath = "root\CimV2"
        ' This overload enumerates every instance of the class instead of running a query, so it
        ' has no condition or property selection.
        Dim clsObject As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' EnsureLocatable is set only on options created here. Options supplied by the caller are
        ' used unchanged, so a caller who wants locatable objects must set it.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions()
            enumOptions.EnsureLocatable = True
        End If
        Return New PhysicalMediaCollection(clsObject.GetInstances(enumOptions))
    End Function

    ' Enumerator implementation to enable normal collection syntax.
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As PhysicalMediaCollection
        Return PhysicalMedia.GetInstances(mgmtScope, condition, Nothing)
    End Function

    ' Enumerator implementation to enable normal collection syntax.
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As PhysicalMediaCollection
        Return PhysicalMedia.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    ' Enumerator implementation to enable normal collection syntax.
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As PhysicalMediaCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds the query from the class name, the optional condition and the
        ' optional property list. A Nothing condition adds no WHERE clause, and a Nothing list
        ' selects all properties.
        Dim ObjectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_PhysicalMedia", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        ' Unlike the enumeration overload, this one always requests locatable results and replaces
        ' the searcher's options.
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New PhysicalMediaCollection(ObjectSearcher.Get())
    End Function

    ' Factory method for creating new instances of the class.
    <Browsable(True)> Public Shared Function CreateInstance() As PhysicalMedia
        ' Uses StaticScope when it is set, otherwise a fresh scope on CreatedWmiNamespace.
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMC As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a new ManagementObject that is not yet stored.
        ' The non-embedded constructor wraps it, so CommitObject can later Put it.
        Return New PhysicalMedia(tmpMC.CreateInstance())
    End Function

    ' This method invokes the underlying WMI object's Delete method.
    <Browsable(True)> Public Sub Delete()
        ' Removes the instance from WMI through the bound object.
        PrivateLateBoundObject.Delete()
    End Sub

    ''' <summary>
    ''' Holds the ManagementObjectCollection from a query or enumeration and exposes its items as
    ''' PhysicalMedia. Each wrapper is created when its item is read, not converted up front.
    ''' </summary>
    Public Class PhysicalMediaCollection
        Implements ICollection

        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                ' Count and IsSynchronized pass straight through to the inner collection.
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
                ' Returns this wrapper rather than the inner collection's root, so a lock on it
                ' does not coordinate with code that locks the ManagementObjectCollection.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' The raw ManagementObjects are copied in first, then each slot from index onward is
            ' replaced with a wrapper, so the array's element type must accept both, for example
            ' Object(). With index 2 and three items, slots 2, 3 and 4 end up holding
            ' PhysicalMedia.
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer = index
            Do While (nCtr < (index + ObjectCollection.Count))
                array.SetValue(New PhysicalMedia(CType(array.GetValue(nCtr), ManagementObject)), nCtr)
                nCtr = (nCtr + 1)
            Loop
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements ICollection.GetEnumerator
            ' Each call builds a new PhysicalMediaEnumerator around a new inner enumerator.
            Return New PhysicalMediaEnumerator(ObjectCollection.GetEnumerator())
        End Function

        Public Class PhysicalMediaEnumerator
            Implements IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Every read of Current creates a new PhysicalMedia around the same
                    ' ManagementObject, so two reads give different wrapper instances, and the
                    ' constructor's class check runs each time.
                    Return New PhysicalMedia(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Moving and resetting pass straight through to the inner enumerator.
                Return ObjectEnumerator.MoveNext()
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub

        End Class

    End Class


    ''' <summary>
    ''' Named values for the integer MediaType property. Names that would start with a digit carry a
    ''' Val_ prefix, because identifiers cannot begin with one.
    ''' </summary>
    Public Enum MediaTypeValues
        Unknown = 0
        Other = 1
        Tape_Cartridge = 2
        QIC_Cartridge = 3
        AIT_Cartridge = 4
        DTF_Cartridge = 5
        DAT_Cartridge = 6
        Val_8mm_Tape_Cartridge = 7
        Val_19mm_Tape_Cartridge = 8
        DLT_Cartridge = 9
        Half_Inch_Magnetic_Tape_Cartridge = 10
        Cartridge_Disk = 11
        JAZ_Disk = 12
        ZIP_Disk = 13
        SyQuest_Disk = 14
        Winchester_Removable_Disk = 15
        CD_ROM = 16
        CD_ROM_XA = 17
        CD_I = 18
        CD_Recordable = 19
        WORM = 20
        Magneto_Optical = 21
        DVD = 22
        DVD_RW = 23
        DVD_RAM = 24
        DVD_ROM = 25
        DVD_Video = 26
        Divx = 27
        Floppy_Diskette = 28
        Hard_Disk = 29
        Memory_Card = 30
        Hard_Copy = 31
        Clik_Disk = 32
        CD_RW = 33
        CD_DA = 34
        CD_ = 35
        DVD_Recordable = 36
        DVD_RW0 = 37
        DVD_Audio = 38
        DVD_5 = 39
        DVD_9 = 40
        DVD_10 = 41
        DVD_18 = 42
        Magneto_Optical_Rewriteable = 43
        Magneto_Optical_Write_Once = 44
        Magneto_Optical_Rewriteable_LIMDOW_ = 45
        Phase_Change_Write_Once = 46
        Phase_Change_Rewriteable = 47
        Phase_Change_Dual_Rewriteable = 48
        Ablative_Write_Once = 49
        Near_Field_Recording = 50
        MiniQic = 51
        Travan = 52
        Val_8mm_Metal_Particle = 53
        Val_8mm_Advanced_Metal_Evaporate = 54
        NCTP = 55
        LTO_Ultrium = 56
        LTO_Accelis = 57
        Val_9_Track_Tape = 58
        Val_18_Track_Tape = 59
        Val_36_Track_Tape = 60
        Magstar_3590 = 61
        Magstar_MP = 62
        D2_Tape = 63
        Tape_DST_Small_ = 64
        Tape_DST_Medium = 65
        Tape_DST_Large = 66
    End Enum

    ''' <summary>
    ''' Passes every operation to the standard converter for baseType and changes only ConvertTo, so
    ''' property grids show an empty string instead of 0, False or MinValue for null WMI values.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As System.ComponentModel.TypeConverter

        Public Sub New(ByVal baseType As System.Type)
            MyBase.New()
            ' baseType is the declared type of the property carrying the attribute, and
            ' TypeDescriptor returns the standard converter for it, such as the one for Boolean or
            ' UInt64.
            baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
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
            ' With a context, ShouldSerializeValue reaches the class's ShouldSerialize method for
            ' that property, which returns False when the WMI value is null. The display then
            ' becomes an empty string and the base converter is skipped. Without a context, the
            ' value converts normally.
            If (Not (context) Is Nothing) Then
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False) Then
                    Return ""
                End If
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' Exposes the double-underscore WMI system properties of the object it was built with, shown
    ''' as an expandable node in a property grid.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> Public Class ManagementSystemProperties

        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> Public ReadOnly Property GENUS() As Integer
            Get
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION arrives as an array of strings, and CType needs it to be String()
                ' or Nothing. CheckIfProperClass reads the same value as a plain Array.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <Browsable(True)> Public ReadOnly Property PATH() As String
            Get
                ' __PATH is the full object path including server and namespace, while RELPATH
                ' leaves them out.
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class
End Class
