Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom

'''<summary>
'''The Win32_PowerManagementEvent WMI class represents the system power state transitions. These include, but are not limited to going to suspend (levels 1, 2 or 3), resume from suspend, low battery, power status change. There will be no event for transition to a full on state, since the full on or maximum power state is transient and cannot be detected. Windows NT/2000: This class is not supported on Windows NT 4.0 or Windows 2000.Windows Me/98: This class is supported.
'''</summary>
Public Class PowerManagementEvent
    Inherits System.ComponentModel.Component

    '''<summary>
    '''Private property to hold the system properties of the WMI object.
    '''</summary>
    Private PrivateSystemProperties As ManagementSystemProperties

    '''<summary>
    '''Underlying lateBound WMI object.
    '''</summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject

    '''<summary>
    '''Member variable to store the 'automatic commit' behavior for the class.
    '''</summary>
    Private AutoCommitProp As Boolean = True

    '''<summary>
    '''Private variable to hold the embedded property representing the instance.
    '''</summary>
    Private embeddedObj As System.Management.ManagementBaseObject

    '''<summary>
    '''Private variable to hold the current instance.
    '''</summary>
    Private curObj As System.Management.ManagementBaseObject

    '''<summary>
    '''Flag to indicate if the instance is an embedded object.
    '''</summary>
    Private isEmbedded As Boolean = False

    '''<summary>
    '''The name of the WMI namespace in which the WMI object resides. 
    '''</summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    '''<summary>
    '''The name of the WMI class.
    '''</summary>
    Private Shared CreatedClassName As String = "Win32_PowerManagementEvent"

    '''<summary>
    '''The current WMI object scope.
    '''</summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    '''<summary>
    '''A Public constructor that creates a default instance of the WMI class.
    '''</summary>
    Public Sub New()
        ' Passing no path means no class check and no bound object until a Path is assigned.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    '''A Public constructor that creates an instance of the WMI class based on the specified path.
    '''</summary>
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub

    '''<summary>
    '''A Public constructor that creates an instance of the WMI class for the specified management scope.
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    '''A Public constructor that creates an instance of the WMI class based on the specified path.
    '''</summary>
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '''<summary>
    '''A Public constructor that creates an instance of the WMI class based on the specified path and options.
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        ' The class check runs only when a path is given. With no path the object is created
        ' unbound and unchecked, so any class can be attached later through the Path property,
        ' which does check.
        If (Not (path) Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' The ManagementObject keeps the scope, path and options. Fetching happens when a
        ' property is first read, so a bad path may only fail later.
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        ' SystemProperties holds the same object reference, so it reflects any later change to
        ' the object.
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        Me.curObj = Me.PrivateLateBoundObject
    End Sub

    '''<summary>
    '''A Public constructor that creates an instance of the WMI class represent by the specified object.
    '''</summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        If (CheckIfProperClass(theObject) = True) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    '''<summary>
    '''A Public constructor that creates an instance of the WMI class represent by the specified embedded object.
    '''</summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New()
        If (CheckIfProperClass(theObject) = True) Then
            ' An embedded object has no ManagementObject of its own, so PrivateLateBoundObject
            ' stays Nothing. Scope, Path and CommitObject become no-ops or return Nothing for
            ' it.
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    '''<summary>
    '''The name of the WMI namespace in which the WMI object resides. 
    '''</summary>
    <Browsable(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' This is a fixed value. It does not follow a different namespace set through
            ' Scope or StaticScope.
            Return "root\CimV2"
        End Get
    End Property

    '''<summary>
    '''The name of the WMI class.
    '''</summary>
    <Browsable(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            ' During construction curObj is still Nothing, so the class check compares against
            ' the fixed class name rather than the object being tested. curObj must therefore
            ' be assigned only after CheckIfProperClass has run.
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    strRet = CType(Me.curObj("__CLASS"), String)
                    ' An empty or missing __CLASS, as on an unbound object, falls back to the
                    ' fixed class name.
                    If ((strRet Is Nothing) _
                                OrElse (strRet = System.String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    '''<summary>
    '''The system properties.
    '''</summary>
    <Browsable(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property

    '''<summary>
    '''The underlying lateBound WMI object.
    '''</summary>
    <Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return Me.curObj
        End Get
    End Property

    '''<summary>
    '''The management scope (namespace) in which the WMI object resides.
    '''</summary>
    <Browsable(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope of their own. Reading gives Nothing and a value
            ' written to the setter is silently dropped.
            If (isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            If (isEmbedded = False) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    '''<summary>
    '''The 'automatic commit' behavior for the WMI object. 
    '''If true, the WMI object gets automatically saved after each property modification.
    '''</summary>
    <Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            ' This only affects the setters and Reset methods. Methods such as Delete act on
            ' WMI at once regardless of this setting.
            Me.AutoCommitProp = value
        End Set
    End Property

    '''<summary>
    '''The WMI object path to the current
    '''</summary>
    <Browsable(True)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementPath)
            ' On an embedded object a new path is ignored without any check or error.
            If (isEmbedded = False) Then
                ' The new path is validated before assignment, so a mismatched path leaves the
                ' current path unchanged.
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    '''<summary>
    '''The optinal WMI object scope properties.
    '''</summary>
    <Browsable(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' This is one shared value for every instance and thread. It is read only by
            ' GetInstances and CreateInstance when no scope is passed; the constructors do not
            ' use it.
            Return statMgmtScope
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            statMgmtScope = value
        End Set
    End Property

    '''<summary>
    '''Used to indicate if the property has been set in the WMI.
    '''</summary>
    <Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsEventTypeNull() As Boolean
        Get
            If (Me.curObj("EventType") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '''<summary>
    '''The EventType property indicates the type of change in the system power state. 
    '''Windows NT/2000: This property is not supported before Windows XP.
    '''Windows Me/98: This property is not supported.
    '''Valid values:
    '''  "Resume from Suspend"
    '''  "Low Battery"
    '''  "Power Status Change"
    '''  "Resume Automatic"
    '''  "OEM Event"
    '''  "Unknown"
    '''  "Entering Suspend"
    '''</summary>
    '''<value>
    '''EventType values:
    ''' Entering_Suspend = 4
    ''' Resume_from_Suspend = 7
    ''' Power_Status_Change = 10
    ''' OEM_Event = 11
    ''' Resume_Automatic = 18
    '''</value>
    <Browsable(True)> _
    <Description("The EventType property indicates the type of change in the sys" & _
        "tem power state.")> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property EventType() As EventTypeValues
        Get
            If (Me.curObj("EventType") Is Nothing) Then
                ' A null WMI value maps to INVALID_ENUM_VALUE (0). Use IsEventTypeNull to tell
                ' a missing value apart from a real one.
                Return CType(System.Convert.ToInt32(0), EventTypeValues)
            Else
                ' Converting to an enum does not check the value against the members. A code
                ' with no member here comes back as a bare number rather than raising an
                ' error.
                Return CType(System.Convert.ToInt32(Me.curObj("EventType")), EventTypeValues)
            End If
        End Get
    End Property

    '''<summary>
    '''Used to indicate if the property has been set in the WMI.
    '''</summary>
    <Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsOEMEventCodeNull() As Boolean
        Get
            If (Me.curObj("OEMEventCode") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '''<summary>
    '''The OEMEventCode property indicates the system power state defined by the original equipment manufacturer (OEM) when the EventType property of this class is set to "OEM Event", otherwise, this property is set to NULL. OEM events are generated when an APM BIOS signals an APM OEM event. OEM event codes are in the range 0x0200h - 0x02FFh.
    '''Windows NT/2000: This property is not supported.
    '''Windows Me/98: This property is not supported.
    '''</summary>
    <Browsable(True)> _
    <Description("The OEMEventCode property indicates the system power state defin" & _
        "ed by the original equipment manufacturer (OEM) when the EventType property of " & _
        "this class is set to ""OEM Event"", otherwise, this property is set to NULL. OEM even" & _
        "ts are generated when an APM BIOS signals an APM OEM event. OEM event codes are " & _
        "in the range 0x0200h - 0x02FFh.")> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property OEMEventCode() As System.UInt16
        Get
            If (Me.curObj("OEMEventCode") Is Nothing) Then
                ' A null value reads as 0, which lies outside the 0x0200 to 0x02FF range given
                ' above. Check IsOEMEventCodeNull to tell null apart from a real code.
                Return System.Convert.ToUInt16(0)
            Else
                ' DirectCast requires the boxed value to be exactly UInt16. If the stored
                ' value has any other numeric type, this throws instead of converting.
                Return DirectCast(Me.curObj("OEMEventCode"), UInt16)
            End If
        End Get
    End Property

    '''<summary>
    '''The security descriptor of the WMI object.
    '''</summary>
    <Browsable(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property SECURITY_DESCRIPTOR() As Byte()
        Get
            Return CType(Me.curObj("SECURITY_DESCRIPTOR"), Byte())
        End Get
        Set(ByVal value As Byte())
            ' The new value is set in memory first. It is written to WMI only for a
            ' non-embedded object with AutoCommit on. Otherwise it stays local until
            ' CommitObject is called; on an embedded object it is never written.
            Me.curObj("SECURITY_DESCRIPTOR") = value
            If ((Me.isEmbedded = False) _
                        AndAlso (Me.AutoCommitProp = True)) Then
                Me.PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    '''<summary>
    '''Used to indicate if the property has been set in the WMI.
    '''</summary>
    <Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTIME_CREATEDNull() As Boolean
        Get
            If (Me.curObj("TIME_CREATED") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    '''<summary>
    '''The time at which the event was created.
    '''</summary>
    <Browsable(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    Public Property TIME_CREATED() As System.UInt64
        Get
            If (Me.curObj("TIME_CREATED") Is Nothing) Then
                ' A null value reads as 0. Check IsTIME_CREATEDNull to tell a missing time
                ' apart from a real one.
                Return System.Convert.ToUInt64(0)
            Else
                Return DirectCast(Me.curObj("TIME_CREATED"), UInt64)
            End If
        End Get
        Set(ByVal value As System.UInt64)
            ' Same commit rule as SECURITY_DESCRIPTOR: a Put happens on every assignment only
            ' when the object is not embedded and AutoCommit is True.
            Me.curObj("TIME_CREATED") = value
            If ((Me.isEmbedded = False) _
                        AndAlso (Me.AutoCommitProp = True)) Then
                Me.PrivateLateBoundObject.Put()
            End If
        End Set
    End Property

    '''<summary>
    '''This functions do the proper class checking.
    '''</summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' A missing path skips the fast name test and falls through to binding the object and
        ' checking it.
        If ((Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' When the path's class name differs, the object at that path is fetched and its
            ' __CLASS and __DERIVATION are tested. A path naming a class derived from
            ' Win32_PowerManagementEvent therefore passes, at the cost of a WMI round trip.
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    '''<summary>
    '''This functions do the proper class checking.
    '''</summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Dim parents As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (Not (parents) Is Nothing) Then
                Dim count As Integer = 0
                For count = 0 To parents.Length - 1
                    ' A match anywhere in the ancestor list accepts the object, so instances
                    ' of subclasses are wrapped as this class. The match ignores case under
                    ' the invariant culture, so "win32_powermanagementevent" counts as a
                    ' match.
                    If (String.Compare(CType(parents.GetValue(count), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                Next count
            End If
        End If
        Return False
    End Function

    '''<summary>
    '''The EventType property indicates the type of change in the system power state. 
    '''Windows NT/2000: This property is not supported before Windows XP.
    '''Windows Me/98: This property is not supported.
    '''Valid values:
    '''  "Resume from Suspend"
    '''  "Low Battery"
    '''  "Power Status Change"
    '''  "Resume Automatic"
    '''  "OEM Event"
    '''  "Unknown"
    '''  "Entering Suspend"
    '''</summary>
    Public Enum EventTypeValues
        Entering_Suspend = 4
        Resume_from_Suspend = 7
        Power_Status_Change = 10
        OEM_Event = 11
        ''' <summary>
        ''' Codes for types listed in the summary but missing here, such as Low Battery, have no
        ''' member and convert to unnamed values.
        ''' </summary>
        Resume_Automatic = 18
        ''' <summary>
        ''' Added to handle invalid enumeration value for this field.
        ''' </summary>
        INVALID_ENUM_VALUE = 0
    End Enum

    '''<summary>
    '''Used to determine if the EventType should be serialized.
    '''</summary>
    Private Function ShouldSerializeEventType() As Boolean
        ' The designer and property grid find this method by its ShouldSerialize prefix. The
        ' converter's ConvertTo also relies on it to blank out null values.
        If (Me.IsEventTypeNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''<summary>
    '''Used to determine if the OEMEventCode should be serialized.
    '''</summary>
    Private Function ShouldSerializeOEMEventCode() As Boolean
        If (Me.IsOEMEventCodeNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''<summary>
    '''Resets SECURITY_DESCRIPTOR to null.
    '''</summary>
    Private Sub ResetSECURITY_DESCRIPTOR()
        ' Clearing the value follows the same rule as the setter. It is written back
        ' immediately only for a non-embedded object with AutoCommit on.
        Me.curObj("SECURITY_DESCRIPTOR") = Nothing
        If ((Me.isEmbedded = False) _
                    AndAlso (Me.AutoCommitProp = True)) Then
            Me.PrivateLateBoundObject.Put()
        End If
    End Sub

    '''<summary>
    '''Used to determine if the TIME_CREATED should be serialized.
    '''</summary>
    Private Function ShouldSerializeTIME_CREATED() As Boolean
        If (Me.IsTIME_CREATEDNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''<summary>
    '''Resets TIME_CREATED to null.
    '''</summary>
    Private Sub ResetTIME_CREATED()
        ' Clearing the value follows the same rule as the setter. It is written back
        ' immediately only for a non-embedded object with AutoCommit on.
        Me.curObj("TIME_CREATED") = Nothing
        If ((Me.isEmbedded = False) _
                    AndAlso (Me.AutoCommitProp = True)) Then
            Me.PrivateLateBoundObject.Put()
        End If
    End Sub

    '''<summary>
    '''When set to manual commit mode, this function commits all the changes made to the WMI object. 
    '''</summary>
    <Browsable(True)> _
    Public Sub CommitObject()
        ' For an embedded object there is nothing to save, so this does nothing. This is the
        ' only way to save changes made while AutoCommit is False.
        If (isEmbedded = False) Then
            Me.PrivateLateBoundObject.Put()
        End If
    End Sub

    '''<summary>
    '''Constructs a path string to current Instance. 
    '''</summary>
    Private Shared Function ConstructPath() As String
        ' The string names the class only, with no key values, so it identifies no single
        ' instance.
        Return "root\CimV2:Win32_PowerManagementEvent"
    End Function

    '''<summary>
    '''This function will return a collection of instances of the WMI class.
    '''</summary>
    Public Shared Function GetInstances() As PowerManagementEventCollection
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    '''<summary>
    '''This function will return a collection of instances of the WMI class.
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String) As PowerManagementEventCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    '''<summary>
    '''This function will return a collection of instances of the WMI class.
    '''</summary>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As PowerManagementEventCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '''<summary>
    '''This function will return a collection of instances of the WMI class.
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As PowerManagementEventCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    '''<summary>
    '''This function will return a collection of instances of the WMI class.
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As PowerManagementEventCollection
        ' The scope is chosen in order: the argument, then StaticScope, then a new default
        ' scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New System.Management.ManagementPath
        pathObj.ClassName = "Win32_PowerManagementEvent"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' Only default options get EnsureLocatable. Options passed by the caller are used as
        ' they are, so returned objects may lack the path data needed by Put and Delete.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            ' EnsureLocatable makes WMI fill in __PATH and related system properties. Without
            ' it, each returned object could not be saved or deleted later.
            enumOptions.EnsureLocatable = True
        End If
        Return New PowerManagementEventCollection(clsObject.GetInstances(enumOptions))
    End Function

    '''<summary>
    '''This function will return a collection of instances of the WMI class.
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As PowerManagementEventCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    '''<summary>
    '''This function will return a collection of instances of the WMI class.
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As PowerManagementEventCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    '''<summary>
    '''This function will return a collection of instances of the WMI class.
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As PowerManagementEventCollection
        ' The scope is chosen in the same order as in the other overload: the argument, then
        ' StaticScope, then a new default scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_PowerManagementEvent", condition, selectedProperties))
        Dim enumOptions As New System.Management.EnumerationOptions
        ' Unlike the other overload, this one always sets its own options, so EnsureLocatable
        ' is always on.
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New PowerManagementEventCollection(ObjectSearcher.Get())
    End Function

    '''<summary>
    '''Creates the WMI object and returns it as an instance of this class
    '''</summary>
    <Browsable(True)> _
    Public Shared Function CreateInstance() As PowerManagementEvent
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' This uses the same scope fallback as GetInstances, except that no scope argument can
        ' be passed.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a new instance that does not yet exist in
        ' WMI. It is saved only by a later Put, from a setter with AutoCommit on or from
        ' CommitObject.
        Return New PowerManagementEvent(tmpMgmtClass.CreateInstance())
    End Function

    '''<summary>
    '''Deletes the WMI object.
    '''</summary>
    <Browsable(True)> _
    Public Sub Delete()
        Me.PrivateLateBoundObject.Delete()
    End Sub

    '''<summary>
    '''Represents a collection of PowerManagementEvent.
    '''</summary>
    Public Class PowerManagementEventCollection
        Implements System.Collections.ICollection

        '''<summary>
        '''Collection of WMI instances
        '''</summary>
        Private ObjectCollection As System.Management.ManagementObjectCollection

        '''<summary>
        '''The Initialization constructor.
        '''</summary>
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New()
            Me.ObjectCollection = objCollection
        End Sub

        '''<summary>
        '''Collection Number of instances
        '''</summary>
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property

        '''<summary>
        '''Collection Synchronization flag.
        '''</summary>           
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property

        '''<summary>
        '''Collection Synchronization SyncRoot.
        '''</summary>      
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' The wrapper itself is the lock object, not the inner collection, so locking
                ' on the inner collection does not exclude users of this one.
                Return Me
            End Get
        End Property

        '''<summary>
        '''Collection CopyTo Methods.
        '''</summary>   
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' The raw ManagementObject values are copied in first and then each is replaced by
            ' a wrapper. The target array must be able to hold both types, such as an Object
            ' array.
            Me.ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To index + Me.ObjectCollection.Count - 1
                array.SetValue(New PowerManagementEvent(CType(array.GetValue(nCtr), System.Management.ManagementObject)), nCtr)
            Next nCtr
        End Sub

        '''<summary>
        '''Gets an enumerator for the PowerManagementEvent collection.
        '''</summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Items are wrapped lazily as the enumerator is read, so no wrapper exists for
            ' items that are never visited.
            Return New PowerManagementEventEnumerator(Me.ObjectCollection.GetEnumerator())
        End Function

        '''<summary>
        '''Defines an enumerator for the PowerManagementEventCollection.
        '''</summary>
        Public Class PowerManagementEventEnumerator
            Implements System.Collections.IEnumerator

            '''<summary>
            '''The ManagementObjectCollection.ManagementObjectEnumerator.
            '''</summary>
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

            '''<summary>
            '''The initialization constructor.
            '''</summary>
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New()
                Me.ObjectEnumerator = objEnum
            End Sub

            '''<summary>
            '''Gets the current item in the collection.
            '''</summary>
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Every read of Current builds a new wrapper, so two reads of the same
                    ' position give two different PowerManagementEvent objects.
                    Return New PowerManagementEvent(CType(Me.ObjectEnumerator.Current, System.Management.ManagementObject))
                End Get
            End Property

            '''<summary>
            '''Moves to the next item in the collection.
            '''</summary>
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext()
            End Function

            '''<summary>
            '''Resets the enumerator to point before the beginning of the collection.
            '''</summary>
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    '''<summary>
    '''Custom property value handling.
    '''</summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter

        Private baseConverter As System.ComponentModel.TypeConverter

        Public Sub New(ByVal baseType As System.Type)
            MyBase.New()
            ' ComponentModel passes the declared property type to this constructor, so each
            ' property delegates to the stock converter for its own type. For example,
            ' OEMEventCode uses the UInt16 converter and EventType uses the enum converter.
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
            ' Returns an empty string when the property's ShouldSerialize method reports the
            ' WMI value as null. For example, a null OEMEventCode has a getter that returns 0,
            ' but the property grid shows a blank instead of 0.
            If (Not (context) Is Nothing) AndAlso Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
                Return ""
            End If

            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

    ''' <summary>
    ''' This converter lets the property grid expand the system properties into child rows.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        '''<summary>
        '''Private property to hold the underlying WMI object.
        '''</summary>
        Private PrivateLateBoundObject As ManagementBaseObject

        '''<summary>
        '''Initializes a new instance of the ManagementSystemProperties class. 
        '''</summary>
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub

        '''<summary>
        '''Gets the genus of the WMI object.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' If __GENUS is null, converting Nothing to Integer yields 0 rather than an
                ' error.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        '''<summary>
        '''Gets the name of the WMI class to which this object belongs.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        '''<summary>
        '''Gets the name of the parent WMI class to which this object belongs.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        '''<summary>
        '''Gets the name of the top-level class from which this object's class is derived.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        '''<summary>
        '''Gets the relative path to this object from its namespace. This is the "right-hand-side" or key part of the objects path.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        '''<summary>
        '''Gets the total number of properties, including inherited properties, implemented for this object.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' If __PROPERTY_COUNT is null, converting Nothing to Integer yields 0.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        '''<summary>
        '''Gets the derivation of the WMI class to which this object belongs.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        '''<summary>
        '''Gets the server on which the WMI object resides.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        '''<summary>
        '''Gets the namespace in which the WMI object resides.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        '''<summary>
        '''Gets the full path (includes server and namespace) of the WMI object.
        '''</summary>
        <Browsable(True)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class
End Class
