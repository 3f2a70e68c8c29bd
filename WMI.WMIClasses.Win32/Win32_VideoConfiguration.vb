Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

'''<summary>
''' Early bound wrapper for the WMI class Win32_VideoConfiguration.
''' The namespace path used can be changed by setting the StaticScope property.
''' To create a new WMI instance, use the CreateInstance method.
'''</summary>
Public Class VideoConfiguration
    Inherits System.ComponentModel.Component

    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' Stays Nothing when the wrapper was built from a plain ManagementBaseObject.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    ''' <summary>
    ''' When True, each property setter saves the whole instance immediately; CommitObject is
    ''' the alternative for batching.
    ''' </summary>
    Private AutoCommitProp As Boolean = True
    Private embeddedObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' Every property getter and setter goes through this object, which is either
    ''' PrivateLateBoundObject or embeddedObj depending on the constructor.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' Set to True only by the ManagementBaseObject constructor. It switches off Scope, Path,
    ''' saving in setters and CommitObject.
    ''' </summary>
    Private isEmbedded As Boolean = False
    ''' <summary>
    ''' Shared and writable, so a change here applies to every later CreateInstance call.
    ''' GetInstances and ConstructPath use their own literal namespace.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    Private Shared CreatedClassName As String = "Win32_VideoConfiguration"
    ''' <summary>
    ''' Default scope for the Shared GetInstances and CreateInstance methods when none is
    ''' passed. Nothing means root\CimV2 on the local machine.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing


    ''' <summary>
    ''' Creates a wrapper around an object with no path. The class check is skipped because
    ''' there is no path to check.
    ''' </summary>
    Public Sub New()

        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))

    End Sub


    ''' <summary>
    ''' Addresses one instance by its two key properties, AdapterCompatibility and Name. The
    ''' path built by ConstructPath carries the root\CimV2 namespace; StaticScope is not
    ''' consulted by any constructor.
    ''' </summary>
    Public Sub New(ByVal keyAdapterCompatibility As String, ByVal keyName As String)

        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(VideoConfiguration.ConstructPath(keyAdapterCompatibility, keyName)), CType(Nothing, System.Management.ObjectGetOptions))

    End Sub


    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyAdapterCompatibility As String, ByVal keyName As String)

        Me.New(mgmtScope, New System.Management.ManagementPath(VideoConfiguration.ConstructPath(keyAdapterCompatibility, keyName)), CType(Nothing, System.Management.ObjectGetOptions))

    End Sub


    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)

        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)

    End Sub


    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)

        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))

    End Sub


    Public Sub New(ByVal path As System.Management.ManagementPath)

        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))

    End Sub


    ''' <summary>
    ''' All path-based constructors end here. A non-null path must name this class or a derived
    ''' one, otherwise an ArgumentException is thrown. A null path creates an unbound object
    ''' with no check at all.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)

        MyBase.New()
        If (path Is Nothing) = False Then
            If Me.CheckIfProperClass(mgmtScope, path, getOptions) <> True Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        ' For every non-embedded wrapper, curObj and PrivateLateBoundObject are the same
        ' object. Setters write through curObj and save through PrivateLateBoundObject, which
        ' relies on this.
        Me.curObj = Me.PrivateLateBoundObject

    End Sub


    ''' <summary>
    ''' Wraps an existing ManagementObject, such as one returned by an enumeration. The
    ''' reference is kept as passed, so changes made through this wrapper are visible on the
    ''' caller's object.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)

        MyBase.New()
        If Me.CheckIfProperClass(theObject) = True Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If

    End Sub


    ''' <summary>
    ''' A ManagementBaseObject that is not a ManagementObject is wrapped in memory only. Scope
    ''' and Path return Nothing, their setters and CommitObject do nothing, and property setters
    ''' never call Put. A ManagementObject argument binds to the overload above instead, because
    ''' that is the more specific type.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)

        MyBase.New()
        If Me.CheckIfProperClass(theObject) = True Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If

    End Sub


    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Always returns this constant, even when Scope or StaticScope points at another
            ' namespace.
            Return "root\CimV2"
        End Get
    End Property


    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' During construction, curObj is still Nothing when the class check runs, so the
            ' check compares against the constant name. Once an object is wrapped, that
            ' object's own __CLASS is used, which can be the name of a derived class.
            Dim strRet As String = CreatedClassName
            If curObj Is Nothing = False Then
                If curObj.ClassPath Is Nothing = False Then
                    strRet = CStr(curObj("__CLASS"))
                    If (strRet Is Nothing) OrElse (strRet = String.Empty) Then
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
            Return PrivateSystemProperties
        End Get
    End Property


    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Gives direct access to the wrapped object. Writes made through it bypass
            ' AutoCommit and stay unsaved until CommitObject.
            Return Me.curObj
        End Get
    End Property


    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            If isEmbedded = False Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            ' Silently ignored for embedded objects, which have no scope.
            If isEmbedded = False Then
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
            ' Affects only setters called after the change. Switching back to True does not
            ' save changes already made in memory.
            AutoCommitProp = Value
        End Set
    End Property


    <Browsable(True)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            If isEmbedded = False Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.Management.ManagementPath)
            ' The new path must name this class, or a class that lists it in __DERIVATION.
            ' Once an object is wrapped, the comparison uses that object's own __CLASS.
            If isEmbedded = False Then
                If Me.CheckIfProperClass(Nothing, Value, Nothing) <> True Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = Value
            End If
        End Set
    End Property


    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            ' Shared by all instances and threads. A change affects later GetInstances and
            ' CreateInstance calls, but not constructors or wrappers already created.
            statMgmtScope = Value
        End Set
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.ActualColorResolution 
    '///  The ActualColorResolution property indicates the current color depth of the video display.  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsActualColorResolutionNull() As Boolean
        Get
            If Me.curObj("ActualColorResolution") Is Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The ActualColorResolution property indicates the current color depth of the video display.  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property ActualColorResolution() As UInt32
        Get
            ' A null value reads as 0, which cannot be told apart from a real 0; check
            ' IsActualColorResolutionNull when the difference matters.
            If Me.curObj("ActualColorResolution") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(Me.curObj("ActualColorResolution"), System.UInt32)
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.AdapterChipType 
    '///  The AdapterChipType property contains the name of the adapter chip.
    '///  Example: s3  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The AdapterChipType property contains the name of the adapter chip." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: s3  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in favor of a corresponding property(s) cont" & _
    "ained in the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoC" & _
    "ontrollerResolution")> _
    Public ReadOnly Property AdapterChipType() As String
        Get
            ' String getters return Nothing when the WMI value is null.
            Return CStr(Me.curObj("AdapterChipType"))
        End Get
    End Property

    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.AdapterCompatibility 
    '///  The AdapterCompatibility property specifies the name of the manufacturer of the adapter.  This name can be used to compare the compatibility of this device with the needs of the computer system.  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The AdapterCompatibility property specifies the name of the manufacturer of the" & _
        " adapter.  This name can be used to compare the compatibility of this device w" & _
        "ith the needs of the computer system.  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in favor of a corresponding property(s) contained i" & _
        "n the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution")> _
    Public Property AdapterCompatibility() As String
        Get
            Return CStr(Me.curObj("AdapterCompatibility"))
        End Get
        Set(ByVal Value As String)
            ' The value is stored on curObj first and saved only for a bound object with
            ' AutoCommit on. Put writes the whole instance, not just this property.
            ' AdapterCompatibility and Name are the two key properties that ConstructPath uses
            ' to address an instance.
            Me.curObj("AdapterCompatibility") = Value
            If isEmbedded = False Then
                If AutoCommitProp = True Then
                    Me.PrivateLateBoundObject.Put()
                End If
            End If
        End Set
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.AdapterDACType 
    '///  The AdapterDACType property indicates the name of the digital-to-analog chip (DAC) used in the adapter.  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The AdapterDACType property indicates the name of the digital-to-analog chip (DA" & _
        "C) used in the adapter.  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in favor of a corresponding property(s) contained i" & _
        "n the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property AdapterDACType() As String
        Get
            Return CStr(Me.curObj("AdapterDACType"))
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.AdapterDescription 
    '///  The AdapterDescription property contains a description or descriptive name of the video adapter.  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The AdapterDescription property contains a description or descriptive name of" & _
        " the video adapter.  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in favor of a corresponding property(s) contained i" & _
        "n the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property AdapterDescription() As String
        Get
            Return CStr(Me.curObj("AdapterDescription"))
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.AdapterRAM 
    '///  The AdapterRAM property indicates the memory size of the video adapter.
    '///  Example: 16777216  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsAdapterRAMNull() As Boolean
        Get
            If Me.curObj("AdapterRAM") Is Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The AdapterRAM property indicates the memory size of the video adapter." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: 16777216  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in favor" & _
        " of a corresponding property(s) contained in the Win32_VideoController, Win32_" & _
        "DesktopMonitor and//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property AdapterRAM() As UInt32
        Get
            If Me.curObj("AdapterRAM") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(Me.curObj("AdapterRAM"), System.UInt32)
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.AdapterType 
    '///  The AdapterType property indicates the type of video adapter.
    '///  Character Set: Alphanumeric  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The AdapterType property indicates the type of video adapter." & Global.Microsoft.VisualBasic.ChrW(10) & "Charac" & _
        "ter Set: Alphanumeric  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in favor of a corresponding property(s) contained in t" & _
        "he Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerReso" & _
        "lution")> _
    Public ReadOnly Property AdapterType() As String
        Get
            Return CStr(Me.curObj("AdapterType"))
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.BitsPerPixel 
    '///  The BitsPerPixel property indicates the actual number of bits per pixel representing the display.  This may be scaled to the current video setting (represented by the ActualColorResolution property) of the user.
    '///  Example: 8  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsBitsPerPixelNull() As Boolean
        Get
            If Me.curObj("BitsPerPixel") Is Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The BitsPerPixel property indicates the actual number of bits per pixel representin" & _
        "g the display.  This may be scaled to the current video setting (represented by" & _
        " the ActualColorResolution property) of the user." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: 8  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated " & _
        "in favor of a corresponding property(s) contained in the Win32_VideoController" & _
        ", Win32_DesktopMonitor and//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property BitsPerPixel() As UInt32
        Get
            If Me.curObj("BitsPerPixel") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(Me.curObj("BitsPerPixel"), System.UInt32)
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.Caption 
    '///  A short textual description (one-line string) of the CIM_Setting object.
    '///////////////////////////////////////////////////////////////////////

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("A short textual description (one-line string) of the CIM_Setting object.")> _
    Public ReadOnly Property Caption() As String
        Get
            Return CStr(Me.curObj("Caption"))
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.ColorPlanes 
    '///  The ColorPlanes property indicates the current number of color planes used in the video display.  A color plane is another way to represent pixel colors; instead of assigning a single RGB value to each a pixel, color planes separate the graphic into each of the primary color components (red green blue), and store them in their own planes.  This allows for greater color depths on 8 and 16 bit video systems.   Present graphics systems have the bitwidth large enough to store color depth information, making only one color plane necessary.
    '///  Example: 1  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsColorPlanesNull() As Boolean
        Get
            If Me.curObj("ColorPlanes") Is Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The ColorPlanes property indicates the current number of color planes used in the v" & _
        "ideo display.  A color plane is another way to represent pixel colors; instead " & _
        "of assigning a single RGB value to each a pixel, color planes separate the graph" & _
        "ic into each of the primary color components (red green blue), and store them i" & _
        "n their own planes.  This allows for greater color depths on 8 and 16 bit video" & _
        " systems.   Present graphics systems have the bitwidth large enough to store col" & _
        "or depth information, making only one color plane necessary." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: 1  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated i" & _
        "n favor of a corresponding property(s) contained in the Win32_VideoController," & _
        " Win32_DesktopMonitor and//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property ColorPlanes() As UInt32
        Get
            If Me.curObj("ColorPlanes") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(Me.curObj("ColorPlanes"), System.UInt32)
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.ColorTableEntries 
    '///  The ColorTableEntries property indicates the number of color indexes in a color table for a video display. This property is used if the device has a color depth of no more than 8 bits per pixel. For devices with greater color depths, -1 is returned.
    '///  Example: 256  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsColorTableEntriesNull() As Boolean
        Get
            If Me.curObj("ColorTableEntries") Is Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The ColorTableEntries property indicates the number of color indexes in a color table" & _
        " for a video display. This property is used if the device has a color depth of n" & _
        "o more than 8 bits per pixel. For devices with greater color depths, -1 is retur" & _
        "ned." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: 256  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in favor o" & _
        "f a corresponding property(s) contained in the Win32_VideoController, Win32_Des" & _
        "ktopMonitor and//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property ColorTableEntries() As UInt32
        Get
            If Me.curObj("ColorTableEntries") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(Me.curObj("ColorTableEntries"), System.UInt32)
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.Description 
    '///  A textual description of the CIM_Setting object.
    '///////////////////////////////////////////////////////////////////////

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("A textual description of the CIM_Setting object.")> _
    Public ReadOnly Property Description() As String
        Get
            Return CStr(Me.curObj("Description"))
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.DeviceSpecificPens 
    '///  The DeviceSpecificPens property indicates the current number of device-specific pens.  A value of 0xFFFFFFFF means the device does not support pens.  Pens are used to draw lines and theborders of polygonal objects.
    '///  Example: 3  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDeviceSpecificPensNull() As Boolean
        Get
            If Me.curObj("DeviceSpecificPens") Is Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The DeviceSpecificPens property indicates the current number of device-specific pen" & _
        "s.  A value of 0xFFFFFFFF means the device does not support pens.  Pens are used" & _
        " to draw lines and theborders of polygonal objects." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: 3  " & Global.Microsoft.VisualBasic.ChrW(10) & "This " & _
        "property has been deprecated in favor of a corresponding property(s) contained " & _
        "in the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerR" & _
        "esolution")> _
    Public ReadOnly Property DeviceSpecificPens() As UInt32
        Get
            ' UInt32.MaxValue (0xFFFFFFFF) means no pen support according to the description,
            ' while null still reads as 0.
            If Me.curObj("DeviceSpecificPens") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(Me.curObj("DeviceSpecificPens"), System.UInt32)
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.DriverDate 
    '///  The DriverDate property indicates the date and time the current video driver was installed.  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDriverDateNull() As Boolean
        Get
            If Me.curObj("DriverDate") Is Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The DriverDate property indicates the date and time the current video driver was inst" & _
        "alled.  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in favor of a corresponding property(s) contained in the " & _
        "Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property DriverDate() As System.DateTime
        Get
            ' A null date reads as DateTime.MinValue. A non-null value that is not a
            ' 25-character DMTF string throws ArgumentOutOfRangeException from ToDateTime.
            If Me.curObj("DriverDate") Is Nothing = False Then
                Return ToDateTime(CStr(Me.curObj("DriverDate")))
            End If
            Return System.DateTime.MinValue
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.HorizontalResolution 
    '///  The HorizontalResolution property indicates the current number of pixels in the horizontal direction (X axis) of the display.
    '///  Example: 1024  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsHorizontalResolutionNull() As Boolean
        Get
            If Me.curObj("HorizontalResolution") Is Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The HorizontalResolution property indicates the current number of pixels in the hor" & _
        "izontal direction (X axis) of the display." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: 1024  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been" & _
        " deprecated in favor of a corresponding property(s) contained in the Win32_Vide" & _
        "oController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property HorizontalResolution() As UInt32
        Get
            If Me.curObj("HorizontalResolution") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(Me.curObj("HorizontalResolution"), System.UInt32)
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.InfFilename 
    '///  The InfFilename property specifies the path to the .inf file of the video driver.
    '///  Example: C:\WINNT\SYSTEM32\DRIVERS  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The InfFilename property specifies the path to the .inf file of the video driv" & _
        "er." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: C:\WINNT\SYSTEM32\DRIVERS  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated " & _
        "in favor of a corresponding property(s) contained in the Win32_VideoController," & _
        " Win32_DesktopMonitor and//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property InfFilename() As String
        Get
            Return CStr(Me.curObj("InfFilename"))
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.InfSection 
    '///  The InfSection property indicates the section of the .inf file where the Win32 video information resides.  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The InfSection property indicates the section of the .inf file where the Win" & _
        "32 video information resides.  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in favor of a corresponding property(s) contained" & _
        " in the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControlle" & _
        "rResolution")> _
    Public ReadOnly Property InfSection() As String
        Get
            Return CStr(Me.curObj("InfSection"))
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.InstalledDisplayDrivers 
    '///  The InstalledDisplayDrivers property indicates the name of the installed video driver.  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The InstalledDisplayDrivers property indicates the name of the installed vide" & _
        "o driver.  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in favor of a corresponding property(s) contained in the Win" & _
        "32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property InstalledDisplayDrivers() As String
        Get
            Return CStr(Me.curObj("InstalledDisplayDrivers"))
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.MonitorManufacturer 
    '///  The MonitorManufacturer property indicates the name of the manufacturer of the display device.
    '///  Example: NEC  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The MonitorManufacturer property indicates the name of the manufacturer of th" & _
        "e display device." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: NEC  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in favo" & _
        "r of a corresponding property(s) contained in the Win32_VideoController, Win32_" & _
        "DesktopMonitor and//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property MonitorManufacturer() As String
        Get
            Return CStr(Me.curObj("MonitorManufacturer"))
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.MonitorType 
    '///  The MonitorType property indicates the model name of the display device.
    '///  Example: NEC 5FGp  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The MonitorType property indicates the model name of the display device." & Global.Microsoft.VisualBasic.ChrW(10) & "Exam" & _
        "ple: NEC 5FGp  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in favor of a corresponding property(s) contained in t" & _
        "he Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerReso" & _
        "lution")> _
    Public ReadOnly Property MonitorType() As String
        Get
            Return CStr(Me.curObj("MonitorType"))
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.Name 
    '///  The Name property contains an identifying name for the video configuration class.  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The Name property contains an identifying name for the video configuration clas" & _
        "s.  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in favor of a corresponding property(s) contained in the Win" & _
        "32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution")> _
    Public Property Name() As String
        Get
            Return CStr(Me.curObj("Name"))
        End Get
        Set(ByVal Value As String)
            ' Follows the same save rule as AdapterCompatibility. With AutoCommit on,
            ' whichever of the two key setters is called first on a fresh object from
            ' CreateInstance saves it while the other key is still unset.
            Me.curObj("Name") = Value
            If isEmbedded = False Then
                If AutoCommitProp = True Then
                    Me.PrivateLateBoundObject.Put()
                End If
            End If
        End Set
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.PixelsPerXLogicalInch 
    '///  The PixelsPerXLogicalInch property indicates the number of pixels per logical inch along the X axis (horizontal direction) of the display.  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPixelsPerXLogicalInchNull() As Boolean
        Get
            If Me.curObj("PixelsPerXLogicalInch") Is Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The PixelsPerXLogicalInch property indicates the number of pixels per logical inch al" & _
        "ong the X axis (horizontal direction) of the display.  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in favor of a correspond" & _
        "ing property(s) contained in the Win32_VideoController, Win32_DesktopMonitor and" & _
        "//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property PixelsPerXLogicalInch() As UInt32
        Get
            If Me.curObj("PixelsPerXLogicalInch") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(Me.curObj("PixelsPerXLogicalInch"), System.UInt32)
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.PixelsPerYLogicalInch 
    '///  The PixelsPerYLogicalInch property indicates the number of pixels per logical inch along the Y axis (vertical direction) of the display.  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPixelsPerYLogicalInchNull() As Boolean
        Get
            If Me.curObj("PixelsPerYLogicalInch") Is Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The PixelsPerYLogicalInch property indicates the number of pixels per logical inch al" & _
        "ong the Y axis (vertical direction) of the display.  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in favor of a correspond" & _
        "ing property(s) contained in the Win32_VideoController, Win32_DesktopMonitor and" & _
        "//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property PixelsPerYLogicalInch() As UInt32
        Get
            If Me.curObj("PixelsPerYLogicalInch") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(Me.curObj("PixelsPerYLogicalInch"), System.UInt32)
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.RefreshRate 
    '///  The RefreshRate property indicates the refresh rate of the video configuration.  A value of 0 or 1 indicates a default rate is being used.
    '///  Example: 72  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsRefreshRateNull() As Boolean
        Get
            If Me.curObj("RefreshRate") Is Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The RefreshRate property indicates the refresh rate of the video configuration.  A v" & _
        "alue of 0 or 1 indicates a default rate is being used." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: 72  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been d" & _
        "eprecated in favor of a corresponding property(s) contained in the Win32_VideoC" & _
        "ontroller, Win32_DesktopMonitor and//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property RefreshRate() As UInt32
        Get
            ' Null reads as 0 here, and the description defines 0 as a default rate.
            ' IsRefreshRateNull is the only way to tell a missing value from the default.
            If Me.curObj("RefreshRate") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(Me.curObj("RefreshRate"), System.UInt32)
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.ScanMode 
    '///  The ScanMode property determines whether the display device is interlaced.  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The ScanMode property determines whether the display device is interlaced.  " & _
        Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in favor of a corresponding property(s) contained in the Wi" & _
        "n32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolutio" & _
        "n")> _
    Public ReadOnly Property ScanMode() As String
        Get
            Return CStr(Me.curObj("ScanMode"))
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.ScreenHeight 
    '///  The ScreenHeight property specifies the height of the physical screen.  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsScreenHeightNull() As Boolean
        Get
            If Me.curObj("ScreenHeight") Is Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The ScreenHeight property specifies the height of the physical screen.  " & Global.Microsoft.VisualBasic.ChrW(10) & "T" & _
        "his property has been deprecated in favor of a corresponding property(s) contain" & _
        "ed in the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControll" & _
        "erResolution")> _
    Public ReadOnly Property ScreenHeight() As UInt32
        Get
            If Me.curObj("ScreenHeight") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(Me.curObj("ScreenHeight"), System.UInt32)
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.ScreenWidth 
    '///  The ScreenWidth property specifies the width of the physical screen.   
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsScreenWidthNull() As Boolean
        Get
            If Me.curObj("ScreenWidth") Is Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The ScreenWidth property specifies the width of the physical screen.   " & _
        Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in favor of a corresponding property(s) contained in" & _
        " the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerRes" & _
        "olution")> _
    Public ReadOnly Property ScreenWidth() As UInt32
        Get
            If Me.curObj("ScreenWidth") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(Me.curObj("ScreenWidth"), System.UInt32)
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.SettingID 
    '///  The identifier by which the CIM_Setting object is known.
    '///////////////////////////////////////////////////////////////////////

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The identifier by which the CIM_Setting object is known.")> _
    Public ReadOnly Property SettingID() As String
        Get
            Return CStr(Me.curObj("SettingID"))
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.SystemPaletteEntries 
    '///  The SystemPaletteEntries property indicates the current number of color index entries reserved for system use. This value is only valid for display settings that use an indexed palette . Indexed palettes are not used for color depths greater than 8 bits per pixel. If the color depth is more than 8 bits per pixel, this value is set to NULL.
    '///  Example: 20  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSystemPaletteEntriesNull() As Boolean
        Get
            If Me.curObj("SystemPaletteEntries") Is Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The SystemPaletteEntries property indicates the current number of color index entries" & _
        " reserved for system use. This value is only valid for display settings that use" & _
        " an indexed palette . Indexed palettes are not used for color depths greater tha" & _
        "n 8 bits per pixel. If the color depth is more than 8 bits per pixel, this value" & _
        " is set to NULL." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: 20  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been deprecated in fav" & _
        "or of a corresponding property(s) contained in the Win32_VideoController, Win32" & _
        "_DesktopMonitor and//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property SystemPaletteEntries() As UInt32
        Get
            ' The description says this value is null above 8 bits per pixel, and this getter
            ' turns that null into 0; use IsSystemPaletteEntriesNull to tell them apart.
            If Me.curObj("SystemPaletteEntries") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(Me.curObj("SystemPaletteEntries"), System.UInt32)
        End Get
    End Property


    '///////////////////////////////////////////////////////////////////////
    '///  Win32_VideoConfiguration.VerticalResolution 
    '///  The VerticalResolution property indicates the current number of pixels in the vertical direction (Y axis) of the display.
    '///  Example: 768  
    '///  This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, 
    '///  Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    '///////////////////////////////////////////////////////////////////////

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsVerticalResolutionNull() As Boolean
        Get
            If Me.curObj("VerticalResolution") Is Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The VerticalResolution property indicates the current number of pixels in the ver" & _
        "tical direction (Y axis) of the display." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: 768  " & Global.Microsoft.VisualBasic.ChrW(10) & "This property has been " & _
        "deprecated in favor of a corresponding property(s) contained in the Win32_Video" & _
        "Controller, Win32_DesktopMonitor and//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property VerticalResolution() As UInt32
        Get
            If Me.curObj("VerticalResolution") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(Me.curObj("VerticalResolution"), System.UInt32)
        End Get
    End Property


    '''<SUMMARY>
    '''Verify if theObj is of the proper class, i.e. if the WMI __class property is equal to the
    '''managed class name
    '''</SUMMARY>
    Private Overloads Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean

        ' The class named in the path is compared first, case-insensitively and independent of
        ' culture. A path naming "win32_videoconfiguration" is therefore accepted without
        ' contacting WMI.
        If (path Is Nothing) = False Then
            If String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0 Then
                Return True
            End If
        End If
        ' Otherwise the object is bound so that its __CLASS and __DERIVATION can be read.
        ' Reading them goes to WMI, so a path that WMI cannot resolve can fail here with a WMI
        ' error rather than the "Class name does not match" message.
        Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))

    End Function


    '''<SUMMARY>
    '''Verify if theObj is of the proper class, i.e. if the WMI __class property is equal to the
    '''managed class name, or if it is one of its derived classes.
    '''</SUMMARY>
    Private Overloads Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean

        ' Accepts an exact match on __CLASS or a match anywhere in __DERIVATION, so instances
        ' of classes derived from this one also pass.
        If (theObj Is Nothing) = False Then
            If String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0 Then
                Return True
            End If
        End If

        ' __DERIVATION lists the superclasses of the object's class, and a match in it means
        ' the object is an instance of a subclass.
        Dim DerivationArr As System.Array = CType(theObj("__DERIVATION"), System.Array)
        If (DerivationArr Is Nothing) = False Then
            Dim Looper As Integer = 0
            For Looper = 0 To DerivationArr.Length - 1
                If String.Compare(CStr(DerivationArr.GetValue(Looper)), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0 Then
                    Return True
                End If
            Next Looper
        End If
        Return False
    End Function


    '''<SUMMARY>
    '''Dtermine whether the property ActualColorResolution value should be serialized.
    '''</SUMMARY>
    Private Function ShouldSerializeActualColorResolution() As Boolean

        ' Found by name through the ShouldSerialize<Property> convention of
        ' System.ComponentModel. A null WMI value is reported as not serializable, so
        ' WMIValueTypeConverter shows it blank instead of 0.
        If Me.IsActualColorResolutionNull = False Then
            Return True
        End If
        Return False

    End Function

    '''<SUMMARY>
    '''Dtermine whether the property AdapterRAM value should be serialized.
    '''</SUMMARY>
    Private Function ShouldSerializeAdapterRAM() As Boolean

        If Me.IsAdapterRAMNull = False Then
            Return True
        End If
        Return False

    End Function

    '''<SUMMARY>
    '''Dtermine whether the property BitsPerPixel value should be serialized.
    '''</SUMMARY>
    Private Function ShouldSerializeBitsPerPixel() As Boolean

        If Me.IsBitsPerPixelNull = False Then
            Return True
        End If
        Return False

    End Function

    '''<SUMMARY>
    '''Dtermine whether the property ColorPlanes value should be serialized.
    '''</SUMMARY>
    Private Function ShouldSerializeColorPlanes() As Boolean

        If Me.IsColorPlanesNull = False Then
            Return True
        End If
        Return False

    End Function

    '''<SUMMARY>
    '''Dtermine whether the property ColorTableEntries value should be serialized.
    '''</SUMMARY>
    Private Function ShouldSerializeColorTableEntries() As Boolean

        If Me.IsColorTableEntriesNull = False Then
            Return True
        End If
        Return False

    End Function

    '''<SUMMARY>
    '''Dtermine whether the property DeviceSpecificPens value should be serialized.
    '''</SUMMARY>
    Private Function ShouldSerializeDeviceSpecificPens() As Boolean

        If Me.IsDeviceSpecificPensNull = False Then
            Return True
        End If
        Return False

    End Function

    '''<SUMMARY>
    '''Converts a DMTF datetime to a System.DateTime object
    '''</SUMMARY>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime

        ' Parses the 25-character DMTF layout yyyymmddHHMMSS.mmmmmmsUUU. It holds a four-digit
        ' year, then month, day, hour, minute and second as two digits each. A dot, six digits
        ' of microseconds, a sign and three digits of UTC offset in minutes follow. Every
        ' field starts from DateTime.MinValue, so a field written entirely as asterisks means
        ' "unspecified" and keeps that value. An all-asterisk date part therefore yields year
        ' 1, month 1, day 1, midnight.
        Dim initializer As DateTime = DateTime.MinValue
        Dim year As Integer = initializer.Year
        Dim month As Integer = initializer.Month
        Dim day As Integer = initializer.Day
        Dim hour As Integer = initializer.Hour
        Dim minute As Integer = initializer.Minute
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim resultDate As DateTime = DateTime.MinValue
        Dim tempString As String = String.Empty
        ' Null, empty and any length other than 25 are all rejected with the same
        ' ArgumentOutOfRangeException, so callers cannot tell these cases apart by exception
        ' type.
        If ((dmtf Is Nothing) = True) Then
            Throw New ArgumentOutOfRangeException
        End If
        If (dmtf.Length = 0) = True Then
            Throw New ArgumentOutOfRangeException
        End If
        If (dmtf.Length <> 25) = True Then
            Throw New ArgumentOutOfRangeException
        End If
        ' Every failure inside this block is replaced by a bare ArgumentOutOfRangeException,
        ' including a FormatException for non-digit characters. The original exception is not
        ' kept as an inner exception.
        Try
            tempString = dmtf.Substring(0, 4)
            If ("****" <> tempString) = True Then
                year = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(4, 2)
            If ("**" <> tempString) = True Then
                month = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(6, 2)
            If ("**" <> tempString) = True Then
                day = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(8, 2)
            If ("**" <> tempString) = True Then
                hour = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(10, 2)
            If ("**" <> tempString) = True Then
                minute = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(12, 2)
            If ("**" <> tempString) = True Then
                second = Integer.Parse(tempString)
            End If
            ' Position 14 holds the dot and is never checked. Microseconds become ticks by
            ' multiplying by 10, since one tick is 100 nanoseconds: "000250" gives 2500 ticks,
            ' a quarter of a millisecond.
            tempString = dmtf.Substring(15, 6)
            If ("******" <> tempString) = True Then
                ticks = (Long.Parse(tempString) * CType(10, Long))
            End If
            ' Integer.Parse accepts a leading minus sign, so a field such as "-1" parses
            ' without error and has to be rejected here instead.
            If (year < 0) OrElse (month < 0) OrElse (day < 0) OrElse (hour < 0) OrElse (minute < 0) OrElse (minute < 0) OrElse (second < 0) OrElse (ticks < 0) Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch ex As Exception
            Throw New ArgumentOutOfRangeException
        End Try
        ' This runs outside the Try block. Out-of-range fields such as month 13, or day 31 in
        ' a 30-day month, raise the DateTime constructor's own ArgumentOutOfRangeException.
        ' Milliseconds are passed as 0 because the whole sub-second part is added as ticks on
        ' the next line.
        resultDate = New DateTime(year, month, day, hour, minute, second, 0)
        resultDate = resultDate.AddTicks(ticks)
        ' The local offset is taken for the parsed date itself, so a date inside
        ' daylight-saving time gets the summer offset rather than the offset in force today.
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(resultDate)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' 600,000,000 ticks make one minute (60 seconds × 10,000,000 ticks), so this is the
        ' local offset in whole minutes; UTC+05:30 gives 330.
        Dim OffsetMins As Long = (tickOffset.Ticks \ TimeSpan.TicksPerMinute)
        ' Only the three digits after the sign are tested for asterisks. When they are "***",
        ' no shift is applied and the result is the wall-clock time exactly as written in the
        ' string.
        tempString = dmtf.Substring(22, 3)
        If (tempString <> "***") = True Then
            ' The sign is parsed together with the digits, so "+060" gives 60 and "-300" gives
            ' -300.
            tempString = dmtf.Substring(21, 4)
            Try
                UTCOffset = Integer.Parse(tempString)
            Catch ex As Exception
                Throw New ArgumentOutOfRangeException
            End Try
            ' Shifts the time from the string's zone into the local zone. With a local offset
            ' of 120 minutes and "+060" in the string, 60 minutes are added, so 10:00 in the
            ' source zone becomes 11:00 local.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            resultDate = resultDate.AddMinutes(CType(OffsetToBeAdjusted, Double))
        End If
        Return resultDate

    End Function
    '''<SUMMARY>
    '''Converts a System.DateTime object to a DMTF datetime.
    '''</SUMMARY>
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String

        ' Produces the same 25-character layout that ToDateTime reads, using the local time
        ' zone's offset for the given date. Every field is padded to a fixed width, so the
        ' result has exactly the length ToDateTime requires.
        Dim utcString As String = String.Empty
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = (tickOffset.Ticks \ TimeSpan.TicksPerMinute)
        ' The offset field has room for only three digits, so an offset beyond 999 minutes
        ' either way cannot be written. The date is then converted to UTC and labelled "+000"
        ' instead.
        If (Math.Abs(OffsetMins) > 999) = True Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (tickOffset.Ticks >= 0) = True Then
                ' Positive offsets are written as "+" followed by zero-padded minutes: one
                ' hour ahead of UTC gives "+060", and a zero offset gives "+000".
                utcString = String.Concat("+", (tickOffset.Ticks \ TimeSpan.TicksPerMinute).ToString.PadLeft(3, CType("0", Char)))
            Else
                ' The string form of a negative offset carries its own minus sign, which
                ' Substring(1) strips before padding. For example, -60 becomes "-60", then
                ' "60", then "060", written as "-060".
                Dim strTemp As String = OffsetMins.ToString
                utcString = String.Concat("-", strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, CType("0", Char)))
            End If
        End If
        Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, CType("0", Char))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Month.ToString.PadLeft(2, CType("0", Char)))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Day.ToString.PadLeft(2, CType("0", Char)))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Hour.ToString.PadLeft(2, CType("0", Char)))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Minute.ToString.PadLeft(2, CType("0", Char)))
        dmtfDateTime = String.Concat(dmtfDateTime, [date].Second.ToString.PadLeft(2, CType("0", Char)))
        dmtfDateTime = String.Concat(dmtfDateTime, ".")
        ' This is the same date truncated to whole seconds. The tick difference below is
        ' therefore only the sub-second part, from 0 to 9,999,999 ticks.
        Dim dtTemp As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Ticks × 1000 ÷ 10000 equals ticks ÷ 10, which is microseconds. For example,
        ' 1,234,567 ticks give 123456, and integer division drops the sub-microsecond digit.
        Dim microsec As Long = ((([date].Ticks - dtTemp.Ticks) * CType(1000, Long)) \ TimeSpan.TicksPerMillisecond)
        Dim strMicrosec As String = microsec.ToString
        ' Keeps the microsecond field to at most six characters so the total length stays at
        ' 25.
        If (strMicrosec.Length > 6) = True Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        dmtfDateTime = String.Concat(dmtfDateTime, strMicrosec.PadLeft(6, CType("0", Char)))
        dmtfDateTime = String.Concat(dmtfDateTime, utcString)
        Return dmtfDateTime

    End Function
    '''<SUMMARY>
    '''Dtermine whether the property DriverDate value should be serialized.
    '''</SUMMARY>
    Private Function ShouldSerializeDriverDate() As Boolean

        ' A null driver date shows blank through the same rule, instead of DateTime.MinValue.
        If Me.IsDriverDateNull = False Then
            Return True
        End If
        Return False

    End Function

    '''<SUMMARY>
    '''Dtermine whether the property HorizontalResolution value should be serialized.
    '''</SUMMARY>
    Private Function ShouldSerializeHorizontalResolution() As Boolean

        If Me.IsHorizontalResolutionNull = False Then
            Return True
        End If
        Return False

    End Function

    '''<SUMMARY>
    '''Dtermine whether the property PixelsPerXLogicalInch value should be serialized.
    '''</SUMMARY>
    Private Function ShouldSerializePixelsPerXLogicalInch() As Boolean

        If Me.IsPixelsPerXLogicalInchNull = False Then
            Return True
        End If
        Return False

    End Function

    '''<SUMMARY>
    '''Dtermine whether the property PixelsPerYLogicalInch value should be serialized.
    '''</SUMMARY>
    Private Function ShouldSerializePixelsPerYLogicalInch() As Boolean

        If Me.IsPixelsPerYLogicalInchNull = False Then
            Return True
        End If
        Return False

    End Function

    '''<SUMMARY>
    '''Dtermine whether the property RefreshRate value should be serialized.
    '''</SUMMARY>
    Private Function ShouldSerializeRefreshRate() As Boolean

        If Me.IsRefreshRateNull = False Then
            Return True
        End If
        Return False

    End Function

    '''<SUMMARY>
    '''Dtermine whether the property ScreenHeight value should be serialized.
    '''</SUMMARY>
    Private Function ShouldSerializeScreenHeight() As Boolean

        If Me.IsScreenHeightNull = False Then
            Return True
        End If
        Return False

    End Function

    '''<SUMMARY>
    '''Dtermine whether the property ScreenWidth value should be serialized.
    '''</SUMMARY>
    Private Function ShouldSerializeScreenWidth() As Boolean

        If Me.IsScreenWidthNull = False Then
            Return True
        End If
        Return False

    End Function

    '''<SUMMARY>
    '''Dtermine whether the property SystemPaletteEntries value should be serialized.
    '''</SUMMARY>
    Private Function ShouldSerializeSystemPaletteEntries() As Boolean

        If Me.IsSystemPaletteEntriesNull = False Then
            Return True
        End If
        Return False

    End Function

    '''<SUMMARY>
    '''Dtermine whether the property VerticalResolution value should be serialized.
    '''</SUMMARY>
    Private Function ShouldSerializeVerticalResolution() As Boolean

        If Me.IsVerticalResolutionNull = False Then
            Return True
        End If
        Return False

    End Function


    <Browsable(True)> _
    Public Sub CommitObject()

        ' Saves all properties of the bound instance in one Put. Use it after setting
        ' AutoCommit to False and changing several properties; it does nothing for an embedded
        ' object.
        If (isEmbedded = False) Then
            Me.PrivateLateBoundObject.Put()
        End If

    End Sub


    Private Shared Function ConstructPath(ByVal keyAdapterCompatibility As String, ByVal keyName As String) As String

        ' For example, keys "A" and "B" give
        ' root\CimV2:Win32_VideoConfiguration.AdapterCompatibility="A",Name="B". Both key
        ' values are inserted between double quotes, with backslashes and quotes escaped.
        Dim strPath As String = "root\CimV2:Win32_VideoConfiguration"
        strPath = String.Concat(strPath, ".AdapterCompatibility=", """", keyAdapterCompatibility.Replace("\", "\\").Replace("""", "\"""), """")
        strPath = String.Concat(strPath, ",Name=", """", keyName.Replace("\", "\\").Replace("""", "\"""), """")
        Return strPath

    End Function


    '''<SUMMARY>
    '''Returns a collection of VideoConfigurations
    '''</SUMMARY>
    Public Shared Function GetInstances() As VideoConfigurationCollection

        ' Enumerates every instance with no filter, through the overload that takes
        ' EnumerationOptions.
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))

    End Function

    '''<SUMMARY>
    '''Returns a collection of VideoConfigurations
    '''</SUMMARY>
    Public Shared Function GetInstances(ByVal condition As String) As VideoConfigurationCollection

        Return GetInstances(Nothing, condition, Nothing)

    End Function

    '''<SUMMARY>
    '''Returns a collection of VideoConfigurations
    '''</SUMMARY>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As VideoConfigurationCollection

        Return GetInstances(Nothing, Nothing, selectedProperties)

    End Function

    '''<SUMMARY>
    '''Returns a collection of VideoConfigurations
    '''</SUMMARY>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As VideoConfigurationCollection

        Return GetInstances(Nothing, condition, selectedProperties)

    End Function

    '''<SUMMARY>
    '''Returns a collection of VideoConfigurations
    '''</SUMMARY>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As VideoConfigurationCollection

        ' Scope precedence is the argument first, then StaticScope, then a new scope on
        ' root\CimV2 of the local machine.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New System.Management.ManagementPath
        pathObj.ClassName = "Win32_VideoConfiguration"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' EnsureLocatable is set only when the caller passes no options.
        If (enumOptions Is Nothing) = True Then
            enumOptions = New System.Management.EnumerationOptions
            ' Makes each returned object carry its full path, so Put and Delete on an
            ' enumerated instance can address it.
            enumOptions.EnsureLocatable = True
        End If
        Return New VideoConfigurationCollection(clsObject.GetInstances(enumOptions))

    End Function

    '''<SUMMARY>
    '''Returns a collection of VideoConfigurations
    '''</SUMMARY>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As VideoConfigurationCollection

        Return GetInstances(mgmtScope, condition, Nothing)

    End Function

    '''<SUMMARY>
    '''Returns a collection of VideoConfigurations
    '''</SUMMARY>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As VideoConfigurationCollection

        Return GetInstances(mgmtScope, Nothing, selectedProperties)

    End Function

    '''<SUMMARY>
    '''Returns a collection of VideoConfigurations
    '''</SUMMARY>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As VideoConfigurationCollection

        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' condition is the WHERE text without the keyword, and selectedProperties limits which
        ' properties are returned. Properties left out read as null, so numeric getters give 0
        ' and string getters Nothing for them. Nothing for either parameter means no filter
        ' and all properties.
        Dim ObjectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_VideoConfiguration", condition, selectedProperties))
        Dim enumOptions As New System.Management.EnumerationOptions
        ' Always forced on here, unlike in the EnumerationOptions overload, where
        ' caller-supplied options are used unchanged.
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New VideoConfigurationCollection(ObjectSearcher.Get)

    End Function

    '''<SUMMARY>
    '''Creates a new instance of the WMI class and wraps it.
    '''</SUMMARY>
    <Browsable(True)> _
    Public Overloads Shared Function CreateInstance() As VideoConfiguration

        ' Returns a new instance that is not yet saved. It exists in WMI only after a Put,
        ' from CommitObject or from a property setter while AutoCommit is on. StaticScope is
        ' used when set, otherwise the namespace in CreatedWmiNamespace on the local machine.
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass
        tmpMgmtClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so this produces a bound,
        ' non-embedded wrapper whose setters can save.
        Return New VideoConfiguration(tmpMgmtClass.CreateInstance)

    End Function

    <Browsable(True)> _
    Public Sub Delete()

        ' Removes the instance from WMI through the bound object's path.
        Me.PrivateLateBoundObject.Delete()

    End Sub


    '''<SUMMARY>
    '''Represents a strongly typed collection of VideoConfiguration objects.
    '''</SUMMARY>
    Public Class VideoConfigurationCollection
        Implements System.Collections.ICollection

        ''' <summary>
        ''' Holds the WMI result unwrapped; each item becomes a VideoConfiguration only when
        ''' read through CopyTo or the enumerator.
        ''' </summary>
        Private ObjectCollection As System.Management.ManagementObjectCollection


        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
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
                ' The collection itself is the lock object, not the inner
                ' ManagementObjectCollection.
                Return Me
            End Get
        End Property


        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo

            ' The raw ManagementObjects are copied first and then replaced in the same array
            ' by wrappers. The array's element type must therefore accept both, which in
            ' practice means Object().
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            For i = index To index + Me.ObjectCollection.Count - 1
                array.SetValue(New VideoConfiguration(CType(array.GetValue(i), System.Management.ManagementObject)), i)
            Next i

        End Sub


        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator

            Return New VideoConfigurationEnumerator(Me.ObjectCollection.GetEnumerator)

        End Function


        '''<SUMMARY>
        '''An enumerator implementation to enable <c>foreach</c> loop semantic
        '''</SUMMARY>
        Public Class VideoConfigurationEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator


            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                Me.ObjectEnumerator = objEnum
            End Sub


            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Every read of Current creates a new wrapper and repeats the class check.
                    ' Two reads at the same position give different objects, so cache the
                    ' value when identity matters.
                    Return New VideoConfiguration(CType(Me.ObjectEnumerator.Current, System.Management.ManagementObject))
                End Get
            End Property


            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function


            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset()
            End Sub

        End Class

    End Class

    ''' <summary>
    ''' Delegates everything to the standard converter for the property's type, except
    ''' ConvertTo. ConvertTo returns an empty string when the property's ShouldSerialize method
    ''' returns False, which here means a null WMI value.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter

        Private baseConverter As TypeConverter

        ''' <summary>
        ''' TypeDescriptor passes the property's type to this constructor when it builds the
        ''' converter named in the TypeConverter attribute.
        ''' </summary>
        Public Sub New(ByVal baseType As Type)
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub 'New

        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function 'CanConvertFrom

        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function 'CanConvertTo

        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function 'ConvertFrom

        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function 'CreateInstance

        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function 'GetCreateInstanceSupported

        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function 'GetProperties

        Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function 'GetPropertiesSupported

        Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function 'GetStandardValues

        Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function 'GetStandardValuesExclusive

        Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function 'GetStandardValuesSupported

        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' Without a context there is no property to ask, so the value is converted
            ' normally.
            If ((Not (context) Is Nothing) _
                AndAlso Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance))) Then
                Return ""
            End If

            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function 'ConvertTo 
    End Class

    '''<SUMMARY>
    '''Provides type data for the WMI system properties...
    '''</SUMMARY>
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        ''' <summary>
        ''' Reads the double-underscore system properties from the wrapped object on every
        ''' access and caches nothing. ExpandableObjectConverter lets a property grid expand the
        ''' group.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject


        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            Me.PrivateLateBoundObject = ManagedObject
        End Sub


        <Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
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
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property


        <Browsable(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property


        <Browsable(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property


        <Browsable(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property


        <Browsable(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' This is the same superclass list that CheckIfProperClass searches.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property


        <Browsable(True)> _
        Public ReadOnly Property SERVER() As String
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
        Public ReadOnly Property PATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class
End Class
