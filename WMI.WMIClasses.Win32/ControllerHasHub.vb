' Wraps instances of the WMI association class Win32_ControllerHasHub in root\CimV2 as a
' designer-friendly component with typed, read-only properties. Every constructor points curObj at
' one underlying object: a live ManagementObject found by path or key paths, or a detached
' ManagementBaseObject, which makes the wrapper "embedded". All property getters read curObj,
' while Scope, Path, CommitObject and Delete go through the live object only. The shared
' GetInstances and CreateInstance methods resolve a scope from an argument, then the shared
' StaticScope, then a fresh root\CimV2 scope, and return results wrapped one by one through
' ControllerHasHubCollection and its enumerator. The Is*Null properties, ShouldSerialize* methods
' and WMIValueTypeConverter together let a property grid show a blank instead of the 0 that
' getters return for a missing value.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections

Public Class ControllerHasHub
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Wraps the same object that curObj points to. Each constructor builds it, so it reads the
    ''' system properties of a live or an embedded object alike.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' The live WMI object. It stays Nothing for an embedded wrapper, which is why Scope, Path and
    ''' CommitObject test isEmbedded before touching it.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    
    Private AutoCommitProp As Boolean
    
    Private embeddedObj As ManagementBaseObject
    
    ''' <summary>
    ''' The single object every property getter reads. It is set to PrivateLateBoundObject or
    ''' embeddedObj as the last step of a constructor, after the class check has run.
    ''' </summary>
    Private curObj As ManagementBaseObject
    
    ''' <summary>
    ''' Becomes true only in the ManagementBaseObject constructor. When true, Scope and Path read as
    ''' Nothing, their setters do nothing, and CommitObject does nothing.
    ''' </summary>
    Private isEmbedded As Boolean

    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    Private Shared CreatedClassName As String = "Win32_ControllerHasHub"

    ''' <summary>
    ''' Shared by all instances and set through StaticScope. GetInstances and CreateInstance use it
    ''' when no scope is passed in, but the constructors ignore it.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    Public Sub New()
        ' With a Nothing path the class check in the main constructor is skipped, so this yields a
        ' wrapper over an unbound ManagementObject.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
        ' ConstructPath turns the two keys into a full object path whose ClassName is
        ' Win32_ControllerHasHub. The main constructor's class check therefore passes on the name
        ' alone, without loading the object.
        Me.New(CType(Nothing, ManagementScope), New System.Management.ManagementPath(ControllerHasHub.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
        Me.New(mgmtScope, New System.Management.ManagementPath(ControllerHasHub.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, ObjectGetOptions))
    End Sub

    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' All path-based constructors end here. The class check runs before curObj is set, so
    ''' ManagementClassName falls back to the Win32_ControllerHasHub constant during the check.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' The check is skipped for a Nothing path. Otherwise it first compares path.ClassName and
        ' only loads the object when the names differ, for example with a path that gives no class
        ' name.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' curObj must be assigned last: ManagementClassName reads it, and from here on it reports
        ' the bound object's own __CLASS.
        curObj = PrivateLateBoundObject
    End Sub
    
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' The check accepts an object whose __CLASS, or any entry of __DERIVATION, equals the
        ' wrapped class name, ignoring case. An instance of a derived class is therefore accepted
        ' too.
        If (CheckIfProperClass(theObject) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If (CheckIfProperClass(theObject) = true) Then
            ' Only the detached object is kept. PrivateLateBoundObject stays Nothing, so the
            ' live-object members do not apply to this wrapper.
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns the fixed namespace, whatever scope the wrapped object actually came from.
            Return "root\CimV2"
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the constant and replaces it with curObj's __CLASS only when curObj and
            ' its ClassPath exist and __CLASS is non-empty. For example, a bound instance yields
            ' "Win32_ControllerHasHub", but an empty __CLASS falls back to the constant. Both
            ' CheckIfProperClass overloads compare against this value.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Gives callers the raw object, so they can read or set WMI properties that this class
            ' does not wrap.
            Return curObj
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
            ' An embedded object has no scope of its own, so Nothing is returned and the setter
            ' below is ignored.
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
    
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            ' Only stores the flag. Every constructor sets it to true.
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <BrowsableAttribute(true)>  _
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
                ' The new path is checked against ManagementClassName, which now returns the bound
                ' object's class. A path naming another class that also fails the derivation test
                ' throws before the object is rebound.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' Changing this affects every later scope-less GetInstances or CreateInstance call
            ' across the whole program, not just one wrapper.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsAccessStateNull() As Boolean
        Get
            ' True when WMI holds no value. ShouldSerializeAccessState uses this to tell a missing
            ' value from a real 0.
            If (curObj("AccessState") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The AccessState property indicates whether the controller is actively comma"& _ 
        "nding or accessing the device (value=1) or not (value=2).  Also, the value, """&"Unkn"& _ 
        "own"" (0), can be defined. This information is necessary when a logical device ca"& _ 
        "n be commanded by, or accessed through, multiple controllers.")>  _
    Public ReadOnly Property AccessState() As AccessStateValues
        Get
            ' A missing value is reported as 0 (Unknown), so Unknown and absent look the same
            ' here. Convert.ToInt32 widens the WMI number before the enum cast, so a stored 1
            ' becomes Active and a stored 2 becomes Inactive.
            If (curObj("AccessState") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),AccessStateValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("AccessState")),AccessStateValues)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Description("The USBController.")>  _
    Public ReadOnly Property Antecedent() As ManagementPath
        Get
            ' WMI stores the reference as path text. Each read parses it into a new
            ' ManagementPath, and a missing value gives Nothing.
            If (Not (curObj("Antecedent")) Is Nothing) Then
                Return New ManagementPath(curObj("Antecedent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Description("The USBHub that is associated with the Controller.")>  _
    Public ReadOnly Property Dependent() As ManagementPath
        Get
            ' Parsed the same way as Antecedent. A new ManagementPath is built on every read, so
            ' changes to the returned object do not reach curObj.
            If (Not (curObj("Dependent")) Is Nothing) Then
                Return New ManagementPath(curObj("Dependent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNegotiatedDataWidthNull() As Boolean
        Get
            If (curObj("NegotiatedDataWidth") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("When several bus and/or connection data widths are possible, the Negotiated"& _ 
        "DataWidth property defines the one in use between the devices.  Data width is spe"& _ 
        "cified in bits.  If data width is not negotiated, or if this information is not a"& _ 
        "vailable/important to device management, the property should be set to 0.")>  _
    Public ReadOnly Property NegotiatedDataWidth() As UInt32
        Get
            ' A missing value reads as 0, which the description also uses for "not negotiated".
            ' Only IsNegotiatedDataWidthNull tells the two apart.
            If (curObj("NegotiatedDataWidth") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("NegotiatedDataWidth"),UInt32)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNegotiatedSpeedNull() As Boolean
        Get
            If (curObj("NegotiatedSpeed") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("When several bus and/or connection speeds are possible, the NegotiatedSpeed"& _ 
        " property defines the one in use between the devices.  Speed is specified in bits"& _ 
        " per second.  If connection or bus speeds are not negotiated, or if this informat"& _ 
        "ion is not available/important to device management, the property should be set "& _ 
        "to 0.")>  _
    Public ReadOnly Property NegotiatedSpeed() As UInt64
        Get
            ' The value is in bits per second and held as UInt64. A missing value reads as 0.
            If (curObj("NegotiatedSpeed") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return CType(curObj("NegotiatedSpeed"),UInt64)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNumberOfHardResetsNull() As Boolean
        Get
            If (curObj("NumberOfHardResets") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Number of hard resets issued by the controller. A hard reset returns the d"& _ 
        "evice to its initialization or 'boot-up' state. All internal device state inform"& _ 
        "ation and data are lost.")>  _
    Public ReadOnly Property NumberOfHardResets() As UInt32
        Get
            ' A missing count reads as 0, so use IsNumberOfHardResetsNull to tell "no resets" from
            ' "not reported".
            If (curObj("NumberOfHardResets") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("NumberOfHardResets"),UInt32)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNumberOfSoftResetsNull() As Boolean
        Get
            If (curObj("NumberOfSoftResets") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("Number of soft resets issued by the controller. A soft reset does not compl"& _ 
        "etely clear current device state and/or data. Exact semantics are dependent on t"& _ 
        "he device, and on the protocols and mechanisms used to communicate to it.")>  _
    Public ReadOnly Property NumberOfSoftResets() As UInt32
        Get
            ' Same null-to-0 mapping as the hard-reset count. Check IsNumberOfSoftResetsNull to
            ' tell the two apart.
            If (curObj("NumberOfSoftResets") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("NumberOfSoftResets"),UInt32)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The fast path compares the class name parsed from the path text, ignoring case, without
    ''' contacting WMI. Otherwise a temporary ManagementObject is built from the same scope, path
    ''' and options, and the object-based overload inspects its __CLASS and __DERIVATION.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' The comparison uses the invariant culture and ignores case, so "win32_controllerhashub"
        ' matches.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists the object's ancestor classes. With __CLASS "X" and __DERIVATION
            ' {"Win32_ControllerHasHub", ...}, the loop returns true on the first entry; if no
            ' entry matches, the method returns false.
            Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
            If ((Not (parentClasses) Is Nothing)) Then
                Dim iCtr As Integer = 0
                iCtr = 0
                Do While (iCtr < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(iCtr),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    iCtr = (iCtr + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Found by name through the ComponentModel ShouldSerialize convention. When it returns false,
    ''' PropertyDescriptor.ShouldSerializeValue is false and WMIValueTypeConverter.ConvertTo shows
    ''' an empty string instead of 0.
    ''' </summary>
    Private Function ShouldSerializeAccessState() As Boolean
        If (IsAccessStateNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' Same pattern for NegotiatedDataWidth: serialize only when WMI actually holds a value.
    ''' </summary>
    Private Function ShouldSerializeNegotiatedDataWidth() As Boolean
        If (IsNegotiatedDataWidthNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' Same pattern for NegotiatedSpeed, driven by IsNegotiatedSpeedNull.
    ''' </summary>
    Private Function ShouldSerializeNegotiatedSpeed() As Boolean
        If (IsNegotiatedSpeedNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' Same pattern for NumberOfHardResets, driven by IsNumberOfHardResetsNull.
    ''' </summary>
    Private Function ShouldSerializeNumberOfHardResets() As Boolean
        If (IsNumberOfHardResetsNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' Same pattern for NumberOfSoftResets, driven by IsNumberOfSoftResetsNull.
    ''' </summary>
    Private Function ShouldSerializeNumberOfSoftResets() As Boolean
        If (IsNumberOfSoftResetsNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' Put writes the live object back to WMI. All wrapped properties are read-only, so only
        ' values changed through LateBoundObject are written. An embedded wrapper has no target,
        ' so nothing happens.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' The keys are inserted as their ToString text, quoted, with backslashes and quotes escaped.
    ''' Keys "A" and "B" give "root\CimV2:Win32_ControllerHasHub.Antecedent="A",Dependent="B"".
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath) As String
        ' Both keys must be non-Nothing, because ToString is called on each. Backslashes are
        ' doubled before quotes are escaped, so the backslash added before a quote is not doubled
        ' again: the key text a\b"c becomes a\\b\"c.
        Dim strPath As String = "root\CimV2:Win32_ControllerHasHub"
        strPath = String.Concat(strPath, String.Concat(".Antecedent=""", keyAntecedent.ToString.Replace("\", "\\").Replace("""", "\"""), """"))
        strPath = String.Concat(strPath, String.Concat(",Dependent=""", keyDependent.ToString.Replace("\", "\\").Replace("""", "\"""), """"))
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As ControllerHasHubCollection
        ' This and the following short overloads only fill in Nothing for the missing arguments
        ' and delegate to one of the two full overloads.
        Return ControllerHasHub.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As ControllerHasHubCollection
        Return ControllerHasHub.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As ControllerHasHubCollection
        Return ControllerHasHub.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ControllerHasHubCollection
        Return ControllerHasHub.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As ControllerHasHubCollection
        ' The scope is resolved in order: the argument, then the shared StaticScope, then a new
        ' scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath
        pathObj.ClassName = "Win32_ControllerHasHub"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Caller-supplied options are used as given. Only the default options set EnsureLocatable,
        ' which makes returned objects carry enough path information to be located again.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        ' Instances are not wrapped here. The collection wraps each ManagementObject only when it
        ' is enumerated or copied.
        Return New ControllerHasHubCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As ControllerHasHubCollection
        Return ControllerHasHub.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As ControllerHasHubCollection
        Return ControllerHasHub.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ControllerHasHubCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' A Nothing condition or property list means no filter and all properties. For example,
        ' the condition "NegotiatedSpeed > 0" keeps only associations with a nonzero speed.
        ' Properties left out of selectedProperties come back null, so their Is*Null returns true
        ' and their getters return 0.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_ControllerHasHub", condition, selectedProperties))
        ' Unlike the ManagementClass-based overload, this one always uses fresh options with
        ' EnsureLocatable set and never accepts options from the caller.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New ControllerHasHubCollection(ObjectSearcher.Get)
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As ControllerHasHub
        Dim mgmtScope As ManagementScope = Nothing
        ' Uses the same scope fallback as GetInstances, but there is no scope parameter: only
        ' StaticScope or the default namespace can apply.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' CreateInstance returns a ManagementObject, so the live-object constructor is chosen and
        ' the wrapper is not embedded. Nothing exists in WMI until key values are set through
        ' LateBoundObject and CommitObject runs.
        Return New ControllerHasHub(tmpMgmtClass.CreateInstance)
    End Function
    
    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' Removes the WMI instance that the live object's path identifies. An embedded wrapper has
        ' no live object to delete.
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Mirrors the AccessState values the Description attribute lists: 0 Unknown, 1 Active, 2
    ''' Inactive.
    ''' </summary>
    Public Enum AccessStateValues
        
        Unknown = 0
        
        Active = 1
        
        Inactive = 2
    End Enum
    
    Public Class ControllerHasHubCollection
        Implements ICollection
        
        ''' <summary>
        ''' The raw query result. Items are held unwrapped, and a new ControllerHasHub is built for
        ''' each item on every access.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' The wrapper itself serves as the lock object, not the inner collection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Raw ManagementObjects are copied first and then replaced in place with wrappers, so
            ' the array must accept both types, for example Object(). With index 2 and three
            ' items, slots 2 to 4 are filled.
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To (index + ObjectCollection.Count - 1)
                array.SetValue(New ControllerHasHub(CType(array.GetValue(nCtr),ManagementObject)), nCtr)
            Next
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.ICollection.GetEnumerator
            Return New ControllerHasHubEnumerator(ObjectCollection.GetEnumerator())
        End Function
        
        Public Class ControllerHasHubEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Builds a new wrapper on every read, so two reads of Current return distinct
                    ' ControllerHasHub objects over the same ManagementObject.
                    Return New ControllerHasHub(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Advancing and resetting are passed straight to the inner WMI enumerator, so
                ' wrapping changes only what Current returns.
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ''' <summary>
    ''' Delegates everything to the default converter for the property's type, which ComponentModel
    ''' passes to the Type constructor. Only ConvertTo adds behavior of its own.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            ' Looked up once per converter instance. All the overrides below forward to it
            ' unchanged.
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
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
        
        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As PropertyDescriptorCollection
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
        
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When the property's ShouldSerialize method reports a missing WMI value, the grid
            ' shows an empty string instead of the 0 the getter returns. Without a context,
            ' conversion always goes to the base converter.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' Exposes the WMI system properties, whose names start with a double underscore, of the object
    ''' passed in. ExpandableObjectConverter lets it expand in a property grid, and each getter
    ''' reads the object directly with no caching.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CType converts the boxed WMI value to the declared .NET type, as every getter in
                ' this class does for its own system property.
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
                ' The path relative to the namespace, for example the class name followed by the
                ' key values, without the server and namespace parts.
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
                ' The same ancestor list that CheckIfProperClass searches, returned as a String
                ' array.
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
                ' The full object path, including server and namespace, unlike RELPATH.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
