' Wraps instances of the WMI class Win32_DisplayConfiguration in the root\CimV2 namespace as a
' designer-friendly Component with typed, read-only value properties. An instance is bound either
' to a ManagementObject, built from a path, from a DeviceName key or from an existing object, or
' to an embedded ManagementBaseObject. The field curObj points at whichever of these is active,
' and every typed value getter reads through it. The shared GetInstances overloads enumerate or
' query the class and return a DisplayConfigurationCollection that wraps each result only when it
' is enumerated or copied; CreateInstance makes a new unsaved instance that CommitObject later
' writes back with Put. Getters turn WMI nulls into 0 or INVALID_ENUM_VALUE, while the IsXNull
' properties, the ShouldSerializeX methods and WMIValueTypeConverter work together so a property
' grid shows those nulls as blank.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections

''' <summary>
''' Deriving from Component lets the wrapper sit on a designer surface. Most properties carry
''' DesignerSerializationVisibility.Hidden so live WMI values are not written into
''' designer-generated code.
''' </summary>
Public Class DisplayConfiguration
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Passes Nothing for the scope, path and options. With no path, the class check in the
    ''' three-argument constructor is skipped, so the object names no specific instance until Path
    ''' is set.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' Builds a keyed path from the device name through ConstructPath. For example, "ABC" yields a
    ''' path selecting the instance whose DeviceName is ABC, read through the default local scope.
    ''' </summary>
    Public Sub New(ByVal keyDeviceName As String)
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(DisplayConfiguration.ConstructPath(keyDeviceName)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' Same as the key-only overload, but with the caller's scope. The built path already names
    ''' root\CimV2.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyDeviceName As String)
        Me.New(mgmtScope, New System.Management.ManagementPath(DisplayConfiguration.ConstructPath(keyDeviceName)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' This overload and the two after it only fill in Nothing for the arguments they lack and
    ''' defer to the three-argument constructor, which does all the checking.
    ''' </summary>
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
    ''' Main constructor for path-based binding. It validates the class first, then creates the
    ''' ManagementObject and the system-property view that share that one object.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        ' At this point curObj is still Nothing, so ManagementClassName falls back to
        ' CreatedClassName and the path must name Win32_DisplayConfiguration or a class derived
        ' from it. The comparison ignores case: a path naming "win32_displayconfiguration" passes
        ' on the fast path.
        If ((Not (path) Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) = False)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' StaticScope is not consulted here. A Nothing scope goes to ManagementObject unchanged,
        ' unlike in the shared factory methods.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' Aliasing curObj to the bound object lets the typed getters use one code path for bound
        ' and embedded instances alike.
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Keeps the given reference after checking that its __CLASS, or one of its ancestors in
    ''' __DERIVATION, is the expected class. Otherwise it throws ArgumentException and leaves no
    ''' half-built state.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        If CheckIfProperClass(theObject) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Embedded mode: PrivateLateBoundObject stays Nothing and isEmbedded becomes True. As a result
    ''' Scope and Path return Nothing, their setters do nothing and CommitObject does nothing.
    ''' Because VB picks the most specific overload, this runs only when the argument's static type
    ''' is ManagementBaseObject rather than ManagementObject.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New()
        If CheckIfProperClass(theObject) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Fixed namespace string, the same value as CreatedWmiNamespace.
            Return "root\CimV2"
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Prefers the live object's __CLASS so a derived instance reports its own class. It
            ' falls back to CreatedClassName when there is no object yet, no ClassPath, or a
            ' missing or empty __CLASS. For example, during construction this returns
            ' "Win32_DisplayConfiguration".
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj("__CLASS"), String)
                    If ((strRet Is Nothing) Or (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' Built once in the constructor over the same object as curObj, so it reflects that
            ' object's system properties.
            Return PrivateSystemProperties
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Exposes the underlying object, embedded or bound, so callers can read or set WMI
            ' properties that have no typed wrapper here.
            Return curObj
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Only a bound object has a scope: embedded instances report Nothing, and the setter
            ' ignores assignments for them.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            ' Holds the flag set by the caller; it starts as True from the field initializer.
            Return AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' Embedded instances have no path of their own, so Nothing is returned for them.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementPath)
            If (isEmbedded = False) Then
                ' Applies the same class check as the constructor, accepting derived classes,
                ' before rebinding. A path to another class throws, and the old path is left in
                ' place.
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared by every instance in the process. Setting it changes the default scope of
            ' later GetInstances and CreateInstance calls, but not of objects already created or
            ' of the instance constructors.
            Return statMgmtScope
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            statMgmtScope = value
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsBitsPerPelNull() As Boolean
        Get
            ' The typed getter returns 0 for both a WMI null and a real 0, so this is the only way
            ' to tell them apart. The other IsXNull properties follow the same pattern for their
            ' own property.
            If (curObj("BitsPerPel") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.DescriptionAttribute("The BitsPerPel property indicates the number of bits used to represent the color in this configuration (the bits per pixel)." & vbLf & "Example: 8.  " & vbLf & "This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution"), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property BitsPerPel() As System.UInt32
        Get
            ' A null value maps to 0. Otherwise the boxed WMI value is converted to UInt32, so a
            ' stored 32 returns 32.
            If (curObj("BitsPerPel") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(curObj("BitsPerPel"), System.UInt32)
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.DescriptionAttribute("A short textual description (one-line string) of the CIM_Setting object.")> _
    Public ReadOnly Property Caption() As String
        Get
            ' String properties get no default substitution: a WMI null comes back as Nothing,
            ' unlike the numeric getters, which return 0.
            Return CType(curObj("Caption"), String)
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.DescriptionAttribute("A textual description of the CIM_Setting object.")> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.DescriptionAttribute("The DeviceName property indicates the name of the display device.  " & vbLf & "This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property DeviceName() As String
        Get
            Return CType(curObj("DeviceName"), String)
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDisplayFlagsNull() As Boolean
        Get
            If (curObj("DisplayFlags") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.DescriptionAttribute("The DisplayFlags property indicates whether the display device is color (versus monochrome), and non-interlaced (versus interlaced). By masking its value with the DM_GRAYSCALE and DM_INTERLACED masks respectively, DisplayFlags indicates whether the display device is color (versus monochrome), and non-interlaced (versus interlaced). The DisplayFlags property contains two bits of information about the display.  " & vbLf & "This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution"), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property DisplayFlags() As System.UInt32
        Get
            ' Returns the raw flag word unchanged; testing its individual bits is left to the
            ' caller.
            If (curObj("DisplayFlags") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(curObj("DisplayFlags"), System.UInt32)
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDisplayFrequencyNull() As Boolean
        Get
            If (curObj("DisplayFrequency") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.DescriptionAttribute("The DisplayFrequency property indicates the display's vertical refresh rate. The refresh rate for a monitor is the number of times the screen is redrawn per second (frequency).  " & vbLf & "This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution"), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property DisplayFrequency() As System.UInt32
        Get
            If (curObj("DisplayFrequency") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(curObj("DisplayFrequency"), System.UInt32)
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDitherTypeNull() As Boolean
        Get
            If (curObj("DitherType") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.DescriptionAttribute("The DitherType property indicates the dither type of the display. This property can assume predefined values of 1 to 5, or driver-defined values from 6 to 256. Line art dithering is a special dithering method that produces well-defined borders between black, white, and gray scalings. It is not suitable for images that include continuous graduations in intensity and hue (such as scanned photographs).  " & vbLf & "This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution"), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property DitherType() As DitherTypeValues
        Get
            ' Goes through Int64 to match the Long-based enum. A null gives INVALID_ENUM_VALUE
            ' (0), and a driver-defined value such as 7 has no named member but still arrives as
            ' 7.
            If (curObj("DitherType") Is Nothing) Then
                Return CType(System.Convert.ToInt64(0), DitherTypeValues)
            End If
            Return CType(System.Convert.ToInt64(curObj("DitherType")), DitherTypeValues)
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.DescriptionAttribute("The DriverVersion property indicates the release version of the display driver.  " & vbLf & "This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property DriverVersion() As String
        Get
            Return CType(curObj("DriverVersion"), String)
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsICMIntentNull() As Boolean
        Get
            If (curObj("ICMIntent") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.DescriptionAttribute("The ICMIntent (Image Color Matching Intent) property indicates the value of one of the three possible color matching methods (intents) that should be used by default. This property is used primarily for non-ICM applications. ICM applications establish intents by using the ICM functions. This property can assume predefined values of 1 to 3, or driver-defined values from 4 to 256.  " & vbLf & "This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution"), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property ICMIntent() As ICMIntentValues
        Get
            ' Same conversion as DitherType: null becomes INVALID_ENUM_VALUE, and values outside
            ' the named members keep their number.
            If (curObj("ICMIntent") Is Nothing) Then
                Return CType(System.Convert.ToInt64(0), ICMIntentValues)
            End If
            Return CType(System.Convert.ToInt64(curObj("ICMIntent")), ICMIntentValues)
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsICMMethodNull() As Boolean
        Get
            If (curObj("ICMMethod") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.DescriptionAttribute("The ICMMethod (Image Color Matching Method) property indicates how ICM is handled. For a non-ICM application, this property indicates if ICM is enabled or disabled. For ICM applications, the system examines this member to determine which part of the computer system handles ICM support.  " & vbLf & "This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution"), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property ICMMethod() As ICMMethodValues
        Get
            ' Same null-to-INVALID_ENUM_VALUE rule; values outside the named members pass through
            ' as plain numbers.
            If (curObj("ICMMethod") Is Nothing) Then
                Return CType(System.Convert.ToInt64(0), ICMMethodValues)
            End If
            Return CType(System.Convert.ToInt64(curObj("ICMMethod")), ICMMethodValues)
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsLogPixelsNull() As Boolean
        Get
            If (curObj("LogPixels") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.DescriptionAttribute("The LogPixels property contains the number of pixels per logical inch. This property is valid only with devices that work with pixels (this excludes devices such as printers).  " & vbLf & "This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution"), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property LogPixels() As System.UInt32
        Get
            If (curObj("LogPixels") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(curObj("LogPixels"), System.UInt32)
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPelsHeightNull() As Boolean
        Get
            If (curObj("PelsHeight") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.DescriptionAttribute("The PelsHeight property indicates the height of the displayable surface.  " & vbLf & "This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution"), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property PelsHeight() As System.UInt32
        Get
            ' For a 1920 by 1080 configuration this returns 1080, and PelsWidth returns 1920. A
            ' null also reads as 0 here, so check IsPelsHeightNull before treating 0 as a size.
            If (curObj("PelsHeight") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(curObj("PelsHeight"), System.UInt32)
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPelsWidthNull() As Boolean
        Get
            If (curObj("PelsWidth") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.DescriptionAttribute("The PelsWidth property indicates the width of the displayable surface.  " & vbLf & "This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution"), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property PelsWidth() As System.UInt32
        Get
            If (curObj("PelsWidth") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(curObj("PelsWidth"), System.UInt32)
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.DescriptionAttribute("The identifier by which the CIM_Setting object is known.")> _
    Public ReadOnly Property SettingID() As String
        Get
            ' Returns Nothing when the WMI value is null.
            Return CType(curObj("SettingID"), String)
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSpecificationVersionNull() As Boolean
        Get
            If (curObj("SpecificationVersion") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.DescriptionAttribute("The SpecificationVersion property indicates the version number of the initialization data for the Win32 display device.  " & vbLf & "This property has been deprecated in favor of a corresponding property(s) contained in the Win32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControllerResolution"), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property SpecificationVersion() As System.UInt32
        Get
            ' Null maps to 0, the same as the other UInt32 getters.
            If (curObj("SpecificationVersion") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(curObj("SpecificationVersion"), System.UInt32)
        End Get
    End Property

    ''' <summary>
    ''' Path-based class check. A matching class name in the path is accepted without contacting
    ''' WMI; otherwise the object is bound and its own class data is inspected.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' Binding a ManagementObject here and reading its __CLASS fetches the instance. A path
            ' naming a subclass therefore still passes through the __DERIVATION check.
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ''' <summary>
    ''' Accepts the object when __CLASS equals ManagementClassName ignoring case, or when any entry
    ''' of __DERIVATION does. __DERIVATION lists ancestor class names, so instances of subclasses
    ''' are accepted too.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing) AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' Example: an object whose __CLASS is a subclass of Win32_DisplayConfiguration fails
            ' the first test, but its __DERIVATION contains Win32_DisplayConfiguration, so the
            ' loop returns True.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                For count = 0 To (parentClasses.Length - 1)
                    If (String.Compare(CType(parentClasses.GetValue(count), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                Next
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' ComponentModel finds private methods named ShouldSerialize plus the property name through
    ''' reflection. This one returns False when the WMI value is null, and WMIValueTypeConverter
    ''' then shows the property blank. Renaming a method or its property breaks that link, and the
    ''' same holds for the methods below.
    ''' </summary>
    Private Function ShouldSerializeBitsPerPel() As Boolean
        If (Me.IsBitsPerPelNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeDisplayFlags() As Boolean
        If (Me.IsDisplayFlagsNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeDisplayFrequency() As Boolean
        If (Me.IsDisplayFrequencyNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeDitherType() As Boolean
        If (Me.IsDitherTypeNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeICMIntent() As Boolean
        If (Me.IsICMIntentNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeICMMethod() As Boolean
        If (Me.IsICMMethodNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeLogPixels() As Boolean
        If (Me.IsLogPixelsNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializePelsHeight() As Boolean
        If (Me.IsPelsHeightNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializePelsWidth() As Boolean
        If (Me.IsPelsWidthNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeSpecificationVersion() As Boolean
        If (Me.IsSpecificationVersionNull = False) Then
            Return True
        End If
        Return False
    End Function

    <Browsable(True)> _
    Public Sub CommitObject()
        ' Put writes the bound object's current local values back to WMI. That includes a new
        ' instance from CreateInstance and any values changed through LateBoundObject. Embedded
        ' instances are skipped without error.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' Builds a keyed object path. For example, keyDeviceName "ABC" gives
    ''' root\CimV2:Win32_DisplayConfiguration.DeviceName="ABC". The key is inserted between the
    ''' quotes, with backslashes and quotes escaped.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyDeviceName As String) As String
        Dim strPath As String = "root\CimV2:Win32_DisplayConfiguration"
        ' Backslashes are doubled before quotes are escaped, so the backslash added in front of a
        ' quote is not doubled again. For example, a"b becomes a\"b rather than a\\"b.
        strPath = strPath & ".DeviceName=" & """" & keyDeviceName.Replace("\", "\\").Replace("""", "\""") & """"
        Return strPath
    End Function

    ''' <summary>
    ''' With no arguments this enumerates every instance of the class through the default scope
    ''' chain described below.
    ''' </summary>
    Public Overloads Shared Function GetInstances() As DisplayConfigurationCollection
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    ''' <summary>
    ''' This overload and the other condition or property overloads route to the query-based
    ''' version, passing Nothing for whatever they lack.
    ''' </summary>
    Public Overloads Shared Function GetInstances(ByVal condition As String) As DisplayConfigurationCollection
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), condition, CType(Nothing, String()))
    End Function

    Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As DisplayConfigurationCollection
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, String), selectedProperties)
    End Function

    Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As DisplayConfigurationCollection
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), condition, selectedProperties)
    End Function

    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As DisplayConfigurationCollection
        ' Scope fallback order: the caller's scope, then StaticScope, then a new local scope
        ' pointed at root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim clsObject As System.Management.ManagementClass
        Dim pathObj As New System.Management.ManagementPath()
        pathObj.ClassName = "Win32_DisplayConfiguration"
        pathObj.NamespacePath = "root\CimV2"
        ' Binds the class itself rather than an instance; its GetInstances enumerates the
        ' instances with the given options.
        clsObject = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' Default options set EnsureLocatable so returned objects carry locatable path
        ' information. Options passed by the caller are used exactly as given.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions()
            enumOptions.EnsureLocatable = True
        End If
        Return New DisplayConfigurationCollection(clsObject.GetInstances(enumOptions))
    End Function

    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As DisplayConfigurationCollection
        Return GetInstances(mgmtScope, condition, CType(Nothing, String()))
    End Function

    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As DisplayConfigurationCollection
        Return GetInstances(mgmtScope, CType(Nothing, String), selectedProperties)
    End Function

    ''' <summary>
    ''' Query-based enumeration. The scope fallback matches the overload above, but the search
    ''' options are always replaced.
    ''' </summary>
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As DisplayConfigurationCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim enumOptions As System.Management.EnumerationOptions
        ' For example, condition "BitsPerPel = 32" with no selected properties asks for all
        ' properties of matching instances. When a property list is given, only those properties
        ' are requested, and getters for the others may report null.
        Dim ObjectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_DisplayConfiguration", condition, selectedProperties))
        enumOptions = New System.Management.EnumerationOptions()
        ' New options are always built here, so this path has no way to take caller-supplied
        ' enumeration options.
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New DisplayConfigurationCollection(ObjectSearcher.Get())
    End Function

    <Browsable(True)> _
    Public Shared Function CreateInstance() As DisplayConfiguration
        Dim tmpPath As System.Management.ManagementPath
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        tmpPath = New System.Management.ManagementPath(CreatedClassName)
        Return New DisplayConfiguration(New System.Management.ManagementClass(mgmtScope, tmpPath, Nothing).CreateInstance())
    End Function

    <Browsable(True)> _
    Public Sub Delete()
        ' Asks WMI to delete the bound instance through PrivateLateBoundObject.
        PrivateLateBoundObject.Delete()
    End Sub

    ''' <summary>
    ''' Holds the raw WMI result set and turns items into DisplayConfiguration wrappers only when
    ''' they are enumerated or copied out.
    ''' </summary>
    Public Class DisplayConfigurationCollection
        Implements System.Collections.ICollection

        Private ObjectCollection As System.Management.ManagementObjectCollection

        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New()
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
                ' Returns this wrapper, not the inner collection, so locks on SyncRoot do not
                ' coordinate with code that locks the inner collection's SyncRoot.
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' The raw objects are first copied into the array, then each slot is replaced with a
        ''' wrapper. With index 2 and three items, slots 2, 3 and 4 end up holding
        ''' DisplayConfiguration objects. The array's element type must accept both ManagementObject
        ''' and DisplayConfiguration, such as Object.
        ''' </summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To (index + ObjectCollection.Count - 1)
                array.SetValue(New DisplayConfiguration(CType(array.GetValue(nCtr), System.Management.ManagementObject)), nCtr)
            Next
        End Sub

        ''' <summary>
        ''' Wraps the inner enumerator so that For Each loops yield DisplayConfiguration objects
        ''' instead of raw ManagementObjects.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New DisplayConfigurationEnumerator(ObjectCollection.GetEnumerator())
        End Function

        Public Class DisplayConfigurationEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New()
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current. Two reads at the same
                    ' position give distinct DisplayConfiguration objects over the same
                    ' ManagementObject.
                    Return New DisplayConfiguration(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Moving and resetting are forwarded unchanged, so the wrapper follows the inner
                ' enumerator's position and rules.
                Return ObjectEnumerator.MoveNext()
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' Forwards every TypeConverter call to the standard converter for the property's declared
    ''' type. Only ConvertTo adds behaviour, blanking values whose ShouldSerialize method reports
    ''' null.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter

        Private baseConverter As System.ComponentModel.TypeConverter

        Public Sub New(ByVal baseType As System.Type)
            MyBase.New()
            ' TypeDescriptor supplies the default converter for baseType, for example a UInt32
            ' converter for BitsPerPel or an enum converter for DitherType.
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
            ' Example: when BitsPerPel is null, the getter returns 0, but
            ' ShouldSerializeBitsPerPel returns False, so a property grid shows an empty string
            ' instead of 0. Without a descriptor context, as in a plain code call, normal
            ' conversion applies.
            If ((Not (context) Is Nothing) AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ''' <summary>
    ''' Read-only view over the WMI system properties, whose names start with a double underscore.
    ''' The ExpandableObjectConverter lets a property grid expand it under SystemProperties.
    ''' </summary>
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Each getter reads one system property from the object passed in and converts it
                ' to the declared type. No defaults are supplied for nulls.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION holds the ancestor class names that CheckIfProperClass also
                ' searches when it validates subclasses.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <Browsable(True)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The enums use Long as their underlying type because the getters convert through Int64. In
    ''' each enum, INVALID_ENUM_VALUE (0) is what a getter returns for a WMI null.
    ''' </summary>
    Public Enum DitherTypeValues As Long
        No_Dithering = 1
        Coarse_Brush = 2
        Fine_Brush = 3
        Line_Art = 4
        Greyscale = 5
        INVALID_ENUM_VALUE = 0
    End Enum

    Public Enum ICMIntentValues As Long
        Saturation = 1
        Contrast = 2
        Exact_Color = 3
        INVALID_ENUM_VALUE = 0
    End Enum

    Public Enum ICMMethodValues As Long
        Disabled = 1
        Windows = 2
        Device_Driver = 3
        Device = 4
        INVALID_ENUM_VALUE = 0
    End Enum

    ''' <summary>
    ''' Built in every constructor over the same object that curObj refers to.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    ''' <summary>
    ''' Set only in the non-embedded constructors. Scope, Path, CommitObject and Delete act on this
    ''' field directly.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    Private AutoCommitProp As Boolean = True
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' Points at the active object, bound or embedded, and is read by every typed value getter and
    ''' by ManagementClassName.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    ''' <summary>
    ''' Chooses between the bound and embedded behaviour of Scope, Path and CommitObject.
    ''' </summary>
    Private isEmbedded As Boolean = False
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    Private Shared CreatedClassName As String = "Win32_DisplayConfiguration"
    ''' <summary>
    ''' Backing store for StaticScope; it is shared across all instances and stays Nothing until a
    ''' caller assigns it.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

End Class
