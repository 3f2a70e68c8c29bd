' Wraps one WMI Win32_PrinterController association instance from the root\CimV2 namespace as a
' designer-visible component with typed, read-only properties. An instance is bound to one of two
' things: a live ManagementObject, which can be found by path, built from the two key references
' or passed in; or an embedded ManagementBaseObject. curObj points at whichever of these is
' active, and every property getter reads through it. The shared GetInstances and CreateInstance
' functions pick a scope in this order: the argument, then StaticScope, then a default root\CimV2
' scope. They wrap the results in the nested collection and enumerator types. The nested type
' converter works with the ShouldSerialize functions so that absent WMI values appear blank in a
' property grid.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections


Public Class PrinterController
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Exposes the double-underscore WMI system properties of whichever object this wrapper was
    ''' built from, embedded or not.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' The bound WMI instance used for Scope, Path, CommitObject and Delete. It stays Nothing when
    ''' the wrapper was built from an embedded ManagementBaseObject.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ''' <summary>
    ''' Holds the value of the AutoCommit property.
    ''' </summary>
    Private AutoCommitProp As Boolean = true
    
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor, together with isEmbedded.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' The object every property getter reads from. It points at PrivateLateBoundObject or at
    ''' embeddedObj, depending on which constructor ran.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor runs. When true, Scope and Path return
    ''' Nothing, their setters do nothing, and CommitObject does not write.
    ''' </summary>
    Private isEmbedded As Boolean = false
    
    ''' <summary>
    ''' Namespace used by CreateInstance to build a default scope when StaticScope is not set.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Fallback class name. ManagementClassName returns it when curObj is unset or reports no
    ''' __CLASS value, and CreateInstance spawns from it.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_PrinterController"
    
    ''' <summary>
    ''' Shared across all instances and threads. When set, it replaces the default scope for every
    ''' GetInstances and CreateInstance call that is given no scope.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    Public Sub New()
        ' Produces a wrapper with no path, because the main constructor skips the class check when
        ' the path is Nothing. A path can be assigned later through the Path property.
        Me.New(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.ManagementPath), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
        ' Builds the keyed object path from the two references with ConstructPath, so both must be
        ' non-null.
        Me.New(CType(Nothing,System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing,System.Management.ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing,System.Management.ManagementScope), path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' The class check runs before any field is set, so curObj is still Nothing and
        ' ManagementClassName compares against "Win32_PrinterController".
        MyBase.New
        ' A Nothing path skips the check and leaves an unbound ManagementObject. Any other path
        ' must name this class or a class derived from it.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Chosen over the ManagementBaseObject overload whenever the argument is statically a
    ''' ManagementObject, as in CreateInstance and the collection types. The result is a
    ''' non-embedded wrapper that can be committed.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        ' Accepts the object if its __CLASS matches, or if any entry in its __DERIVATION does. A
        ' subclass instance is therefore accepted as well.
        If (CheckIfProperClass(theObject) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Handles objects with no independent WMI path of their own, such as embedded property values.
    ''' The wrapper can read them but never writes them back.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        If (CheckIfProperClass(theObject) = true) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            ' Falls back to the constant when there is no current object or the object has no
            ' class path.
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    ' For an instance of a derived class, __CLASS holds the derived name, so later
                    ' checks through CheckIfProperClass compare against that name rather than the
                    ' constant.
                    strRet = CType(curObj("__CLASS"),String)
                    ' An empty or missing __CLASS value falls back to the constant rather than
                    ' returning an empty name.
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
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
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns the embedded object when one was supplied, otherwise the bound
            ' ManagementObject.
            Return curObj
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            If (isEmbedded = false) Then
                ' Assigning a scope to a ManagementObject changes where later reads and Put calls
                ' go.
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Setting a scope on an embedded wrapper is silently ignored.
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
            ' Validation runs only for non-embedded wrappers. It passes Nothing for scope and
            ' options, so a fallback lookup by CheckIfProperClass uses the default scope, not this
            ' object's Scope.
            If ((isEmbedded = false)  _
                        AndAlso (CheckIfProperClass(Nothing, value, Nothing) <> true)) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
            If (isEmbedded = false) Then
                ' Rebinds the same ManagementObject to the new path instead of creating a fresh
                ' wrapper.
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsAccessStateNull() As Boolean
        Get
            ' Lets callers tell a WMI null apart from a real value of Unknown, since AccessState
            ' returns 0 in both cases.
            If (curObj("AccessState") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DescriptionAttribute("The AccessState property indicates whether the controller is actively commandin"& _ 
        "g or accessing the device (value=1) or not (value=2).  Also, the value,"& _ 
        " ""Unknown"" (0), can be defined. This information is necessary when a logical dev"& _ 
        "ice can be commanded by, or accessed through, multiple controllers."),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property AccessState() As AccessStateValues
        Get
            ' A missing value maps to 0, which is AccessStateValues.Unknown.
            If (curObj("AccessState") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),AccessStateValues)
            Else
                ' Convert.ToInt32 accepts whatever numeric type WMI boxes the value as, so the
                ' enum cast does not depend on the exact integer width.
                Return CType(System.Convert.ToInt32(curObj("AccessState")),AccessStateValues)
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DescriptionAttribute("The CIM_Controller antecedent reference represents the local device associated "& _ 
        "with this printer."),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Antecedent() As System.Management.ManagementPath
        Get
            If (Not (curObj("Antecedent")) Is Nothing) Then
                ' The stored value is a reference path string. Each read parses it into a new
                ' ManagementPath, so changing the returned object does not affect the instance.
                Return New System.Management.ManagementPath(curObj("Antecedent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("The Win32_Printer dependent reference represents the Win32_Printer")>  _
    Public ReadOnly Property Dependent() As System.Management.ManagementPath
        Get
            If (Not (curObj("Dependent")) Is Nothing) Then
                ' Parsed in the same way as Antecedent, giving a new ManagementPath per read, or
                ' Nothing when the value is absent.
                Return New System.Management.ManagementPath(curObj("Dependent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public ReadOnly Property IsNegotiatedDataWidthNull() As Boolean
        Get
            ' The companion check for NegotiatedDataWidth, which returns 0 both when the value is
            ' absent and when it really is 0.
            If (curObj("NegotiatedDataWidth") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Browsable(true),  _
     DescriptionAttribute("When several bus and/or connection data widths are possible, the NegotiatedDataW"& _ 
        "idth property defines the one in use between the devices.  Data widt"& _ 
        "h is specified in bits.  If data width is not negotiated, or if this information"& _ 
        " is not available/important to device management, the property should be set to"& _ 
        " 0.")>  _
    Public ReadOnly Property NegotiatedDataWidth() As UInteger
        Get
            If (curObj("NegotiatedDataWidth") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' DirectCast requires the boxed value to be exactly UInt32, which is how
                ' System.Management boxes a WMI uint32 property.
                Return DirectCast(curObj("NegotiatedDataWidth"),UInteger)
            End If
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public ReadOnly Property IsNegotiatedSpeedNull() As Boolean
        Get
            If (curObj("NegotiatedSpeed") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     Browsable(true),  _
     DescriptionAttribute("When several bus and/or connection speeds are possible, the NegotiatedSpeed prop"& _ 
        "erty defines the one in use between the devices.  Speed is specified"& _ 
        " in bits per second.  If connection or bus speeds are not nego"& _ 
        "tiated, or if this information is not available/important to de"& _ 
        "vice management, the property should be set to 0."),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property NegotiatedSpeed() As ULong
        Get
            ' True when no negotiated speed is present. NegotiatedSpeed returns 0 in that case
            ' too.
            If (curObj("NegotiatedSpeed") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                ' The boxed value must be exactly UInt64, which matches the WMI uint64 mapping.
                ' Any other boxed type throws InvalidCastException.
                Return DirectCast(curObj("NegotiatedSpeed"),ULong)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNumberOfHardResetsNull() As Boolean
        Get
            ' Used by ShouldSerializeNumberOfHardResets to keep a missing count from appearing as
            ' 0 in a property grid.
            If (curObj("NumberOfHardResets") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("Number of hard resets issued by the controller. A hard reset returns the device t"& _ 
        "o its initialization or 'boot-up' state. All internal device state information "& _ 
        "and data are lost."),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property NumberOfHardResets() As UInteger
        Get
            If (curObj("NumberOfHardResets") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' Same exact UInt32 unboxing rule as NegotiatedDataWidth.
                Return DirectCast(curObj("NumberOfHardResets"),UInteger)
            End If
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNumberOfSoftResetsNull() As Boolean
        Get
            ' Used by ShouldSerializeNumberOfSoftResets to decide whether the value shows in the
            ' designer.
            If (curObj("NumberOfSoftResets") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("Number of soft resets issued by the controller. A soft reset does not completely "& _ 
        "clear current device state and/or data. Exact semantics are dependent on the de"& _ 
        "vice, and on the protocols and mechanisms used to communicate to it.")>  _
    Public ReadOnly Property NumberOfSoftResets() As UInteger
        Get
            If (curObj("NumberOfSoftResets") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' Same exact UInt32 unboxing rule as NumberOfHardResets.
                Return DirectCast(curObj("NumberOfSoftResets"),UInteger)
            End If
        End Get
    End Property
    
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' The quick case is a class-name match, compared case-insensitively with the invariant
        ' culture. For example, "win32_printercontroller" passes without contacting WMI.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Otherwise binds a temporary ManagementObject at the path and checks its __CLASS and
            ' __DERIVATION. This is how a path naming a derived class is accepted.
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists the ancestor classes of the object. A match anywhere in that
            ' chain counts as the proper class.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                ' Walks the ancestors in order and stops at the first case-insensitive match. If
                ' the array is empty or missing, the function returns false.
                Do While (count < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(count),String), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Found by the component model through the ShouldSerialize naming convention. When it returns
    ''' false, WMIValueTypeConverter.ConvertTo shows the AccessState value as an empty string.
    ''' </summary>
    Private Function ShouldSerializeAccessState() As Boolean
        If (IsAccessStateNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' Drives both designer serialization and the blank display of NegotiatedDataWidth through the
    ''' nested converter.
    ''' </summary>
    Private Function ShouldSerializeNegotiatedDataWidth() As Boolean
        If (IsNegotiatedDataWidthNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' Lets a missing NegotiatedSpeed appear blank instead of 0.
    ''' </summary>
    Private Function ShouldSerializeNegotiatedSpeed() As Boolean
        If (IsNegotiatedSpeedNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' Lets a missing NumberOfHardResets appear blank instead of 0.
    ''' </summary>
    Private Function ShouldSerializeNumberOfHardResets() As Boolean
        If (IsNumberOfHardResetsNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    ''' <summary>
    ''' Lets a missing NumberOfSoftResets appear blank instead of 0.
    ''' </summary>
    Private Function ShouldSerializeNumberOfSoftResets() As Boolean
        If (IsNumberOfSoftResetsNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' Put writes the bound ManagementObject back to WMI. Embedded wrappers have no bound
        ' object, so nothing is written for them.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Shared Function ConstructPath(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_PrinterController"
        ' Builds the key path from the two references, each quoted with its backslashes and
        ' quotes escaped. For example, keys A and D give
        ' root\CimV2:Win32_PrinterController.Antecedent="A",Dependent="D". Both
        ' keys must be non-null, or ToString throws.
        strPath = (strPath + (".Antecedent=""" + keyAntecedent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        strPath = (strPath + (",Dependent=""" + keyDependent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As PrinterControllerCollection
        ' Enumerates every instance of the class through the scope-and-options overload, with
        ' default options.
        Return GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As PrinterControllerCollection
        ' The condition is a WQL WHERE clause without the WHERE keyword. It is passed through
        ' SelectQuery, and all properties are selected.
        Return GetInstances(CType(Nothing,System.Management.ManagementScope), condition, CType(Nothing,String()))
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As PrinterControllerCollection
        Return GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,String), selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As PrinterControllerCollection
        Return GetInstances(CType(Nothing,System.Management.ManagementScope), condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As PrinterControllerCollection
        ' Scope resolution order is the argument, then StaticScope, then a new scope on
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        pathObj.ClassName = "Win32_PrinterController"
        pathObj.NamespacePath = "root\CimV2"
        ' Binds the class itself and asks it for instances, so no query text is built on this
        ' path.
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            ' Default options set EnsureLocatable so each returned object carries its path.
            ' Caller-supplied options are used unchanged.
            enumOptions.EnsureLocatable = true
        End If
        Return New PrinterControllerCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As PrinterControllerCollection
        Return GetInstances(mgmtScope, condition, CType(Nothing,String()))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As PrinterControllerCollection
        Return GetInstances(mgmtScope, CType(Nothing,String), selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As PrinterControllerCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery builds the WQL from the class name, the condition and the property list. A
        ' Nothing condition or list means no filter or all properties.
        Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_PrinterController", condition, selectedProperties))
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        ' Unlike the other overload, the options here are always new, with EnsureLocatable set.
        ' Caller options cannot be passed on this path.
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New PrinterControllerCollection(ObjectSearcher.Get)
    End Function
    
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As PrinterController
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' Uses the same scope fallback as GetInstances, but CreatedWmiNamespace supplies the
        ' namespace.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The spawned instance lives only in memory until CommitObject calls Put. The
        ' ManagementObject returned by the class selects the non-embedded constructor.
        Return New PrinterController(tmpMgmtClass.CreateInstance)
    End Function
    
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the instance identified by the bound object's path from WMI. It acts on
        ' PrivateLateBoundObject, which only the non-embedded constructors set.
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Presents a ManagementObjectCollection as a collection of PrinterController wrappers, each
    ''' created when it is copied or enumerated.
    ''' </summary>
    Public Class PrinterControllerCollection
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
        
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Locking uses the wrapper itself rather than the underlying collection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' First copies the raw ManagementObjects into the array, then replaces each slot in
            ' place with a wrapper. The array must therefore accept both types, such as an Object
            ' array.
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            nCtr = index
            ' Rewrites exactly Count slots starting at index. For example, index 2 with three
            ' results replaces slots 2, 3 and 4.
            Do While (nCtr < (index + ObjectCollection.Count))
                array.SetValue(New PrinterController(CType(array.GetValue(nCtr),System.Management.ManagementObject)), nCtr)
                nCtr = (nCtr + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Each enumeration wraps a fresh enumerator of the underlying collection.
            Return New PrinterControllerEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        Public Class PrinterControllerEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Builds a new wrapper on every read, so two reads of Current at the same
                    ' position give different PrinterController objects around the same
                    ' ManagementObject.
                    Return New PrinterController(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Position is held entirely by the underlying enumerator.
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
            
        End Class
        
    End Class
    
    ''' <summary>
    ''' Named in the TypeConverter attributes on the value properties. It forwards every call to the
    ''' converter for the property's own type, except ConvertTo.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        ''' <summary>
        ''' The component model passes the property type when it creates a converter that has a Type
        ''' constructor. For example, NegotiatedDataWidth gets the UInt32 converter and AccessState
        ''' gets an enum converter.
        ''' </summary>
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When the owning component's ShouldSerialize function reports the WMI value as null,
            ' an empty string is shown instead of the default 0.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            ' Values that are present convert exactly as the base type's converter would.
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        ''' <summary>
        ''' Keeps a reference to the given object, so the values read always reflect its current
        ''' state.
        ''' </summary>
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' With Option Strict Off, CType converts the boxed WMI value at run time. A
                ' missing value converts to 0 for the integer properties and to Nothing for the
                ' string properties.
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
        
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION is a string array ordered from the immediate superclass upward, the
                ' same array CheckIfProperClass walks.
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
                ' This is the full WMI path string, different from the Path property of the outer
                ' class, which returns a ManagementPath.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' The numbers follow the AccessState description: 0 means not known, 1 means the controller is
    ''' accessing or commanding the device, and 2 means it is not.
    ''' </summary>
    Public Enum AccessStateValues
        
        Unknown = 0
        
        Active = 1
        
        Inactive = 2
    End Enum
    
End Class
