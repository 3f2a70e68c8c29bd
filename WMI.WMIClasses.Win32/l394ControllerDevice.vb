' Wraps one instance of the WMI class Win32_1394ControllerDevice in root\CimV2 as a typed
' component that links a 1394 controller to a device it serves. An object is bound to either a
' live ManagementObject, found by path or passed in, or an embedded ManagementBaseObject; curObj
' is the one every property getter reads. The shared GetInstances methods run an enumeration or a
' WQL query under a scope chosen from the argument, then StaticScope, then a fresh root\CimV2
' scope, and return a collection whose enumerator wraps each result on demand. Getters map null
' WMI values to 0 or Nothing and have IsXNull companions. The ShouldSerialize methods and
' WMIValueTypeConverter use those companions so that a property grid shows null values as blanks.
Option Strict Off
Option Explicit On 

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom


''' <summary>
''' Deriving from Component lets the class sit in a designer; the Browsable and
''' DesignerSerializationVisibility attributes below choose which members a property grid lists and
''' keep all of them out of generated designer code.
''' </summary>
Public Class l394ControllerDevice
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Typed view of the double-underscore system properties of whichever object this instance
    ''' wraps; every non-delegating constructor sets it.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' The live, path-addressable object; only the path-based and ManagementObject constructors set
    ''' it, so it stays Nothing for an embedded wrapper.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    
    ''' <summary>
    ''' Backing field for AutoCommit; every non-delegating constructor sets it to true.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor, for an object used without a path of its
    ''' own.
    ''' </summary>
    Private embeddedObj As ManagementBaseObject
    
    ''' <summary>
    ''' The object that all property getters and ManagementClassName read; it refers to either
    ''' PrivateLateBoundObject or embeddedObj.
    ''' </summary>
    Private curObj As ManagementBaseObject
    
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor; Scope, Path and CommitObject then do
    ''' nothing or return Nothing.
    ''' </summary>
    Private isEmbedded As Boolean
    
    ''' <summary>
    ''' Namespace that CreateInstance gives a new scope when StaticScope is unset.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Expected class name; ManagementClassName falls back to it whenever no bound object supplies
    ''' __CLASS.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_1394ControllerDevice"
    
    ''' <summary>
    ''' Shared by every instance in the process; GetInstances and CreateInstance use it when no
    ''' scope is given, and while it is Nothing they build a new scope on root\CimV2.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    ''' <summary>
    ''' All arguments are Nothing, so the class check is skipped and the ManagementObject has no
    ''' path.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Nothing,ManagementScope), CType(Nothing,ManagementPath), CType(Nothing,ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Builds the key path from the two references with ConstructPath, so both must be non-Nothing,
    ''' and uses the default scope and options.
    ''' </summary>
    Public Sub New(ByVal keyAntecedent As ManagementPath, ByVal keyDependent As ManagementPath)
        Me.New(CType(Nothing,ManagementScope), New ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing,ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyAntecedent As ManagementPath, ByVal keyDependent As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing,ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing,ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing,ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing,ManagementScope), path, CType(Nothing,ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Every path-based constructor funnels here; the class check runs first, so a mismatched path
    ''' throws before any field except the two flags is set.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' curObj is still Nothing here, so ManagementClassName yields
        ' "Win32_1394ControllerDevice"; a path naming another class makes CheckIfProperClass fetch
        ' the object and inspect __CLASS and __DERIVATION, so a subclass path passes, but this
        ' needs WMI access.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) = false)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' A Nothing path skips the check above, giving an object with no path.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Wraps an existing ManagementObject as is; it passes if its __CLASS or any entry of its
    ''' __DERIVATION equals the expected name, ignoring case.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If (CheckIfProperClass(theObject) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' An argument whose static type is ManagementObject binds to the previous overload, so only
    ''' values typed as ManagementBaseObject become embedded; such a wrapper is read-only in
    ''' practice, since Scope and Path return Nothing and CommitObject does nothing.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If (CheckIfProperClass(theObject) = true) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Always the constant namespace, whatever namespace the bound object actually came from.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property
    
    ''' <summary>
    ''' Reads __CLASS from the bound object, so a subclass instance reports its own name; it falls
    ''' back to CreatedClassName when curObj is Nothing, has no ClassPath, or __CLASS is missing or
    ''' empty. Both CheckIfProperClass overloads compare against this value.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet Is CType(String.Empty,Object))) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    ''' <summary>
    ''' Gives direct access to the wrapped object, for properties this class does not expose or for
    ''' writing values before CommitObject.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property
    
    ''' <summary>
    ''' Delegates to the live object; an embedded wrapper has no scope, so the getter returns
    ''' Nothing and the setter ignores the value.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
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
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    ''' <summary>
    ''' The setter validates the new path's class before assigning it, so a rejected path leaves the
    ''' old one in place; an embedded wrapper ignores the set.
    ''' </summary>
    <Browsable(true)>  _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' Passes Nothing for scope and options, so a fetch triggered by a class-name
                ' mismatch uses the default scope, not this object's Scope.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Setting this changes the scope of every later GetInstances or CreateInstance call made
    ''' without a scope, across all callers in the process.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    ''' <summary>
    ''' AccessState returns Unknown both for a null value and for a stored 0; this property tells
    ''' the two apart.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsAccessStateNull() As Boolean
        Get
            If (curObj("AccessState") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The AccessState property indicates whether the controller is actively comm"& _ 
        "anding or accessing the device (value=1) or not (value=2).  Also, the value, """&"Unknown"" (0), can be defined. This information is necessary when a logical device "& _ 
        "can be commanded by, or accessed through, multiple controllers.")>  _
    Public ReadOnly Property AccessState() As AccessStateValues
        Get
            ' Null maps to Unknown (0) rather than Nothing, because the return type is a value
            ' type.
            If (curObj("AccessState") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),AccessStateValues)
            Else
                ' Convert.ToInt32 accepts any boxed numeric type, so the cast does not depend on
                ' the CIM integer type; a stored 1 yields Active, 2 yields Inactive, and a number
                ' outside the enum passes through as an undefined member without an error.
                Return CType(System.Convert.ToInt32(curObj("AccessState")),AccessStateValues)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The reference is stored as an object-path string; each call parses it into a new
    ''' ManagementPath, so changing the returned path does not affect the wrapped object.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The Win32_1394Controller antecedent reference represents the 1394 controll"& _ 
        "er associated with this device.")>  _
    Public ReadOnly Property Antecedent() As ManagementPath
        Get
            If (Not (curObj("Antecedent")) Is Nothing) Then
                Return New ManagementPath(curObj("Antecedent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Same pattern as Antecedent: a fresh ManagementPath is parsed from the stored reference text
    ''' on every read, or Nothing if the reference is null.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The CIM_LogicalDevice dependent reference represents the CIM_LogicalDevice"& _ 
        " connected to the 1394 controller.")>  _
    Public ReadOnly Property Dependent() As ManagementPath
        Get
            If (Not (curObj("Dependent")) Is Nothing) Then
                Return New ManagementPath(curObj("Dependent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' NegotiatedDataWidth reports a null value as 0, the same as a real 0, so callers that care
    ''' must check this first.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNegotiatedDataWidthNull() As Boolean
        Get
            If (curObj("NegotiatedDataWidth") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("When several bus and/or connection data widths are possible, the Negotiate"& _ 
        "dDataWidth property defines the one in use between the devices.  Data width i"& _ 
        "s specified in bits.  If data width is not negotiated, or if this informatio"& _ 
        "n is not available/important to device management, the property should be se"& _ 
        "t to 0.")>  _
    Public ReadOnly Property NegotiatedDataWidth() As UInt32
        Get
            If (curObj("NegotiatedDataWidth") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' DirectCast unboxes only a value whose boxed type is exactly UInt32, unlike the
                ' Convert call used for AccessState.
                Return DirectCast(curObj("NegotiatedDataWidth"),UInt32)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNegotiatedSpeedNull() As Boolean
        Get
            If (curObj("NegotiatedSpeed") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' In bits per second per its description; unsigned 64 bits, so values beyond Int64 range are
    ''' still represented.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("When several bus and/or connection speeds are possible, the NegotiatedSpeed"& _ 
        " property defines the one in use between the devices.  Speed is specified in "& _ 
        "bits per second.  If connection or bus speeds are not negotiated, or if this i"& _ 
        "nformation is not available/important to device management, the property shou"& _ 
        "ld be set to 0.")>  _
    Public ReadOnly Property NegotiatedSpeed() As UInt64
        Get
            If (curObj("NegotiatedSpeed") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                ' Unboxes only an exact UInt64; null was already mapped to 0 above.
                Return DirectCast(curObj("NegotiatedSpeed"),UInt64)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNumberOfHardResetsNull() As Boolean
        Get
            If (curObj("NumberOfHardResets") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Read-only count; null reads as 0, and IsNumberOfHardResetsNull distinguishes the two cases.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Number of hard resets issued by the controller. A hard reset returns the de"& _ 
        "vice to its initialization or 'boot-up' state. All internal device state info"& _ 
        "rmation and data are lost.")>  _
    Public ReadOnly Property NumberOfHardResets() As UInt32
        Get
            If (curObj("NumberOfHardResets") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return DirectCast(curObj("NumberOfHardResets"),UInt32)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNumberOfSoftResetsNull() As Boolean
        Get
            If (curObj("NumberOfSoftResets") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Same null handling and exact UInt32 unboxing as NumberOfHardResets.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Number of soft resets issued by the controller. A soft reset does not compl"& _ 
        "etely clear current device state and/or data. Exact semantics are dependent o"& _ 
        "n the device, and on the protocols and mechanisms used to communicate to it.")>  _
    Public ReadOnly Property NumberOfSoftResets() As UInt32
        Get
            If (curObj("NumberOfSoftResets") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return DirectCast(curObj("NumberOfSoftResets"),UInt32)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Fast path: if the path's own class name matches, ignoring case and with invariant culture,
    ''' it returns true without contacting WMI; e.g. "Win32_1394ControllerDevice.Antecedent=..."
    ''' passes at once. Otherwise it builds a ManagementObject, and reading its __CLASS fetches the
    ''' instance, so a missing instance surfaces as a ManagementException.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' Accepts the exact class first, then walks __DERIVATION, the ancestor class names, so an
    ''' instance of a class derived from Win32_1394ControllerDevice is accepted. If __DERIVATION is
    ''' null or contains no match, the object is rejected.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim mgmtAncestors As Array
            mgmtAncestors = CType(theObj("__DERIVATION"),Array)
            If (Not (mgmtAncestors) Is Nothing) Then
                Dim ancIdx As Integer
                For ancIdx = 0 To mgmtAncestors.Length - 1
                    If (String.Compare(CType(mgmtAncestors.GetValue(ancIdx),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next
            End If
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' The component model finds ShouldSerializeX methods by name through reflection, even private
    ''' ones; returning false for a null value makes WMIValueTypeConverter.ConvertTo print an empty
    ''' string instead of the 0 or Unknown the getter returns.
    ''' </summary>
    Private Function ShouldSerializeAccessState() As Boolean
        If (Me.IsAccessStateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same rule as ShouldSerializeAccessState: true only when NegotiatedDataWidth holds a real
    ''' value.
    ''' </summary>
    Private Function ShouldSerializeNegotiatedDataWidth() As Boolean
        If (Me.IsNegotiatedDataWidthNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' True only when NegotiatedSpeed is not null.
    ''' </summary>
    Private Function ShouldSerializeNegotiatedSpeed() As Boolean
        If (Me.IsNegotiatedSpeedNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' True only when NumberOfHardResets is not null.
    ''' </summary>
    Private Function ShouldSerializeNumberOfHardResets() As Boolean
        If (Me.IsNumberOfHardResetsNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' True only when NumberOfSoftResets is not null, which makes the last numeric property blank
    ''' in a grid when WMI has no value.
    ''' </summary>
    Private Function ShouldSerializeNumberOfSoftResets() As Boolean
        If (Me.IsNumberOfSoftResetsNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Put writes the wrapped object's current values back to WMI; the typed properties here are
    ''' read-only, so changes reach it through LateBoundObject. For an embedded wrapper nothing is
    ''' written.
    ''' </summary>
    <Browsable(true)>  _
    Public Sub CommitObject()
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Builds the key path from both references, for example
    ''' root\CimV2:Win32_1394ControllerDevice.Antecedent="&lt;antecedent
    ''' path&gt;",Dependent="&lt;dependent path&gt;". Both keys are required, and a Nothing
    ''' argument throws NullReferenceException from ToString. Each path text is enclosed in
    ''' double quotes, with its backslashes and quotes escaped.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyAntecedent As ManagementPath, ByVal keyDependent As ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_1394ControllerDevice"
        ' Backslashes are doubled before quotes are escaped; the other order would double the
        ' backslash just inserted before each quote, giving \\" where \" is meant, and the key
        ' would no longer parse.
        strPath = (strPath + (".Antecedent=""" + (keyAntecedent.ToString.Replace("\", "\\").Replace("""", "\""") + """")))
        strPath = (strPath + (",Dependent=""" + (keyDependent.ToString.Replace("\", "\\").Replace("""", "\""") + """")))
        Return strPath
    End Function
    
    ''' <summary>
    ''' All GetInstances overloads end in one of two workers: (scope, options) enumerates the class,
    ''' and (scope, condition, properties) runs a WQL select.
    ''' </summary>
    Public Shared Function GetInstances() As l394ControllerDeviceCollection
        Return GetInstances(CType(Nothing,ManagementScope), CType(Nothing,EnumerationOptions))
    End Function
    
    ''' <summary>
    ''' The condition is the text after WHERE, without the keyword; e.g. "NumberOfHardResets &gt; 0"
    ''' selects only devices whose controller has issued a hard reset.
    ''' </summary>
    Public Shared Function GetInstances(ByVal condition As String) As l394ControllerDeviceCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    ''' <summary>
    ''' Limits the query to the named properties and applies no condition.
    ''' </summary>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As l394ControllerDeviceCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As l394ControllerDeviceCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Scope resolution: the argument if given, else StaticScope, else a new scope on root\CimV2;
    ''' the class path always names root\CimV2 explicitly.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As l394ControllerDeviceCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim mgmtPath As ManagementPath
        mgmtPath = New ManagementPath
        mgmtPath.ClassName = "Win32_1394ControllerDevice"
        mgmtPath.NamespacePath = "root\CimV2"
        Dim objectClass As Management.ManagementClass
        objectClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' Options passed by the caller are used unchanged, so EnsureLocatable is set only when the
        ' defaults are built here.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            ' EnsureLocatable asks WMI to return objects carrying enough path information to be
            ' located again, so each wrapped result has a usable Path for CommitObject and Delete.
            enumOptions.EnsureLocatable = true
        End If
        Return New l394ControllerDeviceCollection(objectClass.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As l394ControllerDeviceCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As l394ControllerDeviceCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Same scope resolution as the enumeration worker; a Nothing condition and Nothing property
    ''' list select every instance with all properties.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As l394ControllerDeviceCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectSearcher As System.Management.ManagementObjectSearcher
        ' SelectQuery composes "select ... from Win32_1394ControllerDevice" plus a WHERE clause
        ' when a condition is given.
        ObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_1394ControllerDevice", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions
        enumOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ' No overload lets the caller pass options to a query; they are always these defaults.
        ObjectSearcher.Options = enumOptions
        Return New l394ControllerDeviceCollection(ObjectSearcher.Get)
    End Function
    
    ''' <summary>
    ''' Spawns a new, unsaved instance from the class definition under StaticScope or a new
    ''' root\CimV2 scope; it does not exist in WMI until CommitObject calls Put.
    ''' </summary>
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As l394ControllerDevice
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As Management.ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the ManagementObject
        ' constructor runs and the result is not embedded.
        Return New l394ControllerDevice(tmpMgmtClass.CreateInstance)
    End Function
    
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the instance from WMI through the live object.
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' A thin view over a ManagementObjectCollection that caches no wrappers; each enumeration or
    ''' CopyTo builds new l394ControllerDevice objects around the raw results.
    ''' </summary>
    Public Class l394ControllerDeviceCollection
        Implements ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New
            ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        
        ''' <summary>
        ''' Returns this wrapper, not the inner collection, so locking on it does not lock the
        ''' ManagementObjectCollection.
        ''' </summary>
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property
        
        ''' <summary>
        ''' Copies the raw ManagementObjects first, then replaces each slot in place with a wrapper,
        ''' so the target array's element type must accept both, such as Object(); with index 2 and
        ''' three results, slots 2, 3 and 4 are rewritten.
        ''' </summary>
        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To index + ObjectCollection.Count - 1
                array.SetValue(New l394ControllerDevice(CType(array.GetValue(nCtr),ManagementObject)),nCtr)
            Next
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements ICollection.GetEnumerator
            Return New l394ControllerDeviceEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        ''' <summary>
        ''' Each read of Current wraps the underlying object again, so two reads at one position
        ''' give distinct wrappers over the same ManagementObject; MoveNext and Reset behave exactly
        ''' like the underlying ManagementObjectEnumerator.
        ''' </summary>
        Public Class l394ControllerDeviceEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    Return New l394ControllerDevice(CType(ObjectEnumerator.Current,ManagementObject))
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
    
    ''' <summary>
    ''' The component model creates this converter with the property's type, and every member
    ''' delegates to that type's standard converter; only ConvertTo adds behavior.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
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
        
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' When the property's ShouldSerialize method reports a null WMI value, the display
            ' text is empty rather than the default 0 or Unknown from the getter; without a
            ' context it always delegates.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand SystemProperties into these read-only
    ''' fields, each read directly from the wrapped object on every access.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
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
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        ''' <summary>
        ''' The ancestor class names, the same list that CheckIfProperClass walks to accept
        ''' subclasses.
        ''' </summary>
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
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
    ''' Numeric values of the AccessState property, matching its description: 1 means the controller
    ''' is actively commanding or accessing the device, 2 means it is not, and 0 is unknown and is
    ''' also what a null value maps to.
    ''' </summary>
    Public Enum AccessStateValues
        
        Unknown = 0
        
        Active = 1
        
        Inactive = 2
    End Enum
End Class
