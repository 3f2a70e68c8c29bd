Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections

''' <summary>
''' This class wraps one Win32_DisplayControllerConfiguration object. curObj points either at the
''' bound ManagementObject or at an embedded base object, and every property reads through curObj.
''' </summary>
Public Class DisplayControllerConfiguration
    Inherits System.ComponentModel.Component
    
    'Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    'Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_DisplayControllerConfiguration"

    'Private property to hold the underlying WMI object.
    Private PrivateSystemProperties As ManagementSystemProperties

    'Private property to hold the underlying WMI object.
    Private PrivateLateBoundObject As System.Management.ManagementObject

    'Member variable to store the 'automatic commit' behavior for the class.
    Private AutoCommitProp As Boolean = True

    'Private variable to hold the embedded property representing the instance.
    Private embeddedObj As System.Management.ManagementBaseObject

    'The current WMI object used
    Private curObj As System.Management.ManagementBaseObject

    'Flag to indicate if the instance is an embedded object.
    Private isEmbedded As Boolean = False

    'Static property to hold the WMI namespace in which the class resides.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    ''' <summary>
    ''' The BitsPerPixel property indicates either the number of bits used to 
    ''' represent the color in this configuration, or the bits in each pixel.
    ''' Example: 8  
    ''' This property has been deprecated in favor of a corresponding 
    ''' property(s) contained in the Win32_VideoController, 
    ''' Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    ''' </summary>
    <TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The BitsPerPixel property indicates either the nu" & _
        "mber of bits used to represent the color in this configuration, or " & _
        "the bits in each pixel." & vbLf & "Example: 8  " & vbLf & "This prope" & _
        "rty has been deprecated in favor of a corresponding property(s) con" & _
        "tained in the Win32_VideoController, Win32_DesktopMonitor and//or C" & _
        "IM_VideoControllerResolution"), _
     Browsable(true)> _
    Public ReadOnly Property BitsPerPixel() As UInteger
        Get
            ' A WMI null is reported as 0, which cannot be told apart from a real 0;
            ' IsBitsPerPixelNull makes the distinction. DirectCast requires the boxed value to be
            ' exactly a UInteger.
            If (curObj("BitsPerPixel") Is Nothing) Then
                Return CType(0,UInteger)
            Else
                Return DirectCast(curObj("BitsPerPixel"),UInteger)
            End If
        End Get
    End Property

    ''' <summary>
    ''' A short textual description (one-line string) of the CIM_Setting object.
    ''' </summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("A short textual description (one-line string) of " & _
        "the CIM_Setting object.")> _
    Public ReadOnly Property Caption() As String
        Get
            ' A WMI null comes back as Nothing, not as an empty string.
            Return CType(curObj("Caption"),String)
        End Get
    End Property

    ''' <summary>
    ''' The ColorPlanes property indicates the current number of color planes
    ''' used in the display configuration. A color plane is another way to 
    ''' represent pixel colors. Instead of assigning a single RGB value to each
    ''' pixel, color planes separate the graphic into each of the primary color
    ''' components (red, green, blue), and store them in their own planes. This
    ''' allows for greater color depths on 8- and 16-bit video systems. Present
    ''' graphics systems have the bitwidth large enough to store color depth 
    ''' information; meaningonly one color plane is needed.
    ''' Example: 1  
    ''' This property has been deprecated in favor of a corresponding 
    ''' property(s) contained in the Win32_VideoController, 
    ''' Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    ''' </summary>
    <TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The ColorPlanes property indicates the current nu" & _
        "mber ofcolor planes used in the display configuration. A color plan" & _
        "e is another way to represent pixel colors. Instead of assigning a " & _
        "single RGB value to each pixel, color planes separate the graphic i" & _
        "nto each of the primary color components (red, green, blue), and st" & _
        "ore them in their own planes. This allows for greater color depths " & _
        "on 8- and 16-bit video systems. Present graphics systems have the b" & _
        "itwidth large enough to store color depth information; meaningonly " & _
        "one color plane is needed." & vbLf & "Example: 1  " & vbLf & _
        "This property has been deprecated in favor of a corresponding proper" & _
        "ty(s) contained in the Win32_VideoController, Win32_DesktopMonitor " & _
        "and//or CIM_VideoControllerResolution"), _
     Browsable(true)> _
    Public ReadOnly Property ColorPlanes() As UInteger
        Get
            If (curObj("ColorPlanes") Is Nothing) Then
                Return CType(0,UInteger)
            Else
                Return DirectCast(curObj("ColorPlanes"),UInteger)
            End If
        End Get
    End Property

    ''' <summary>
    ''' A textual description of the CIM_Setting object.
    ''' </summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("A textual description of the CIM_Setting object.")> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"),String)
        End Get
    End Property

    ''' <summary>
    ''' The DeviceEntriesInAColorTable property indicates the number of color
    ''' indexes in a color table of a display device. If the device has a color
    ''' depth of no more than 8 bits per pixel. For devices with greater color
    ''' depths, -1 is returned.
    ''' Example: 256  
    ''' This property has been deprecated in favor of a corresponding 
    ''' property(s) contained in the Win32_VideoController, 
    ''' Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    ''' </summary>
    <TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The DeviceEntriesInAColorTable property indicates " & _
        "the number of color indexes in a color table of a display device. I" & _
        "f the device has a color depth of no more than 8 bits per pixel. Fo" & _
        "r devices with greater color depths, -1 is returned." & vbLf &
        "Example: 256  " & vbLf &
        "This property has been deprecated in favor of a corresponding " & _
        "property(s) contained in the Win32_VideoController, Win32_DesktopMon" & _
        "itor and//or CIM_VideoControllerResolution"), _
     Browsable(true)> _
    Public ReadOnly Property DeviceEntriesInAColorTable() As UInteger
        Get
            If (curObj("DeviceEntriesInAColorTable") Is Nothing) Then
                Return CType(0,UInteger)
            Else
                Return DirectCast(curObj("DeviceEntriesInAColorTable"),UInteger)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The DeviceSpecificPens property indicates the current number of 
    ''' device-specific pens. A value of 0xFFFFFFFF means the device does not 
    ''' support pens. Pens are logical properties that can be assigned by the 
    ''' display controller to display devices, and are used to draw lines, 
    ''' borders of polygons, and text.
    ''' Example: 3  
    ''' This property has been deprecated in favor of a corresponding 
    ''' property(s) contained in the Win32_VideoController, 
    ''' Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    ''' </summary>
    <TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The DeviceSpecificPens property indicates the cur" & _
        "rent number of device-specific pens. A value of 0xFFFFFFFF means th" & _
        "e device does not support pens. Pens are logical properties that ca" & _
        "n be assigned by the display controller to display devices, and are" & _
        " used to draw lines, borders of polygons, and text." & vbLf & _
        "Example: 3  " & vbLf &
        "This property has been deprecated in favor of a corresponding " & _
        "property(s) contained in the Win32_VideoController, Win32_DesktopMon" & _
        "itor and//or CIM_VideoControllerResolution"), _
     Browsable(true)> _
    Public ReadOnly Property DeviceSpecificPens() As UInteger
        Get
            If (curObj("DeviceSpecificPens") Is Nothing) Then
                Return CType(0,UInteger)
            Else
                Return DirectCast(curObj("DeviceSpecificPens"),UInteger)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The HorizontalResolution property indicates the current number of 
    ''' pixels in the horizontal direction (X axis) of the display.
    ''' Example: 1024  
    ''' This property has been deprecated in favor of a corresponding 
    ''' property(s) contained in the Win32_VideoController, 
    ''' Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    ''' </summary>
    <TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The HorizontalResolution property indicates the cu" & _
        "rrent number of pixels in the horizontal direction (X axis) of the " & _
        "display." & vbLf & "Example: 1024  " & vbLf & _
        "This property has been deprecated in favor of a corresponding " & _
        "property(s) contained in the Win32_VideoController, Win32_DesktopMon" & _
        "itor and//or CIM_VideoControllerResolution"), _
     Browsable(true)> _
    Public ReadOnly Property HorizontalResolution() As UInteger
        Get
            If (curObj("HorizontalResolution") Is Nothing) Then
                Return CType(0,UInteger)
            Else
                Return DirectCast(curObj("HorizontalResolution"),UInteger)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Name property contains the name of the adapter used in this 
    ''' configuration.  
    ''' This property has been deprecated in favor of a corresponding 
    ''' property(s) contained in the Win32_VideoController, 
    ''' Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    ''' </summary>
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The Name property contains the name of the adapter" & _
        " used in this configuration.  " & vbLf & "This property has been dep" & _
        "recated in favor of a corresponding property(s) contained in the W" & _
        "in32_VideoController, Win32_DesktopMonitor and//or CIM_VideoControl" & _
        "lerResolution")> _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"),String)
        End Get
    End Property

    ''' <summary>
    ''' The RefreshRate property indicates the refresh rate of the video 
    ''' adapter. A value of 0 or 1 indicates a default rate is being used. A 
    ''' value of -1 indicates that an optimal rate is being used.
    ''' Example: 72  
    ''' This property has been deprecated in favor of a corresponding 
    ''' property(s) contained in the Win32_VideoController, 
    ''' Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    ''' </summary>
    <TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The RefreshRate property indicates the refresh rat" & _
        "e of the video adapter. A value of 0 or 1 indicates a default rate " & _
        "is being used. A value of -1 indicates that an optimal rate is bein" & _
        "g used." & vbLf & "Example: 72  " & vbLf & _
        "This property has been deprecated in favor of a corresponding " & _
        "property(s) contained in the Win32_VideoController, Win32_DesktopMon" & _
        "itor and//or CIM_VideoControllerResolution"), _
     Browsable(true)> _
    Public ReadOnly Property RefreshRate() As Integer
        Get
            If (curObj("RefreshRate") Is Nothing) Then
                Return 0
            Else
                ' CType converts rather than unboxes, so unlike the UInteger properties a boxed
                ' value of another numeric type is accepted. The description allows -1 as a valid
                ' value.
                Return CType(curObj("RefreshRate"),Integer)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The ReservedSystemPaletteEntries property indicates the current number 
    ''' of color index entries reserved for system use. This value is only 
    ''' valid for display settings that use an indexed palette. Indexed 
    ''' palettes are not used for color depths greater than 8 bits per pixel. 
    ''' If the color depth is more than 8 bits per pixel, this value is set to
    ''' NULL.
    ''' Example: 20  
    ''' This property has been deprecated in favor of a corresponding 
    ''' property(s) contained in the Win32_VideoController, 
    ''' Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    ''' </summary>
    <TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The ReservedSystemPaletteEntries property indicate" & _
        "s the current number of color index entries reserved for system use" & _
        ". This value is only valid for display settings that use an indexed" & _
        " palette. Indexed palettes are not used for color depths greater th" & _
        "an 8 bits per pixel. If the color depth is more than 8 bits per pix" & _
        "el, this value is set to NULL." & vbLf & "Example: 20  " & vbLf & _
        "This property has been deprecated in favor of a corresponding prope" & _
        "rty(s) contained in the Win32_VideoController, Win32_DesktopMonitor" & _
        " and//or CIM_VideoControllerResolution"), _
     Browsable(true)> _
    Public ReadOnly Property ReservedSystemPaletteEntries() As UInteger
        Get
            If (curObj("ReservedSystemPaletteEntries") Is Nothing) Then
                Return CType(0,UInteger)
            Else
                Return DirectCast(curObj("ReservedSystemPaletteEntries"),UInteger)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The identifier by which the CIM_Setting object is known.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Browsable(true), _
     DescriptionAttribute("The identifier by which the CIM_Setting object is " & _
        "known.")> _
    Public ReadOnly Property SettingID() As String
        Get
            Return CType(curObj("SettingID"),String)
        End Get
    End Property

    ''' <summary>
    ''' The SystemPaletteEntries property indicates the current number of 
    ''' color index entries reserved for system use. This value is only valid 
    ''' for display settings that use an indexed palette . Indexed palettes are
    ''' not used for color depths greater than 8 bits per pixel. If the color 
    ''' depth is more than 8 bits per pixel, this value is set to NULL.
    ''' Example: 20  
    ''' This property has been deprecated in favor of a corresponding 
    ''' property(s) contained in the Win32_VideoController, 
    ''' Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    ''' </summary>
    <TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The SystemPaletteEntries property indicates the cu" & _
        "rrent number of color index entries reserved for system use. This v" & _
        "alue is only valid for display settings that use an indexed palette" & _
        " . Indexed palettes are not used for color depths greater than 8 bi" & _
        "ts per pixel. If the color depth is more than 8 bits per pixel, thi" & _
        "s value is set to NULL." & vbLf & "Example: 20  " & vbLf & _
        "This property has been deprecated in favor of a corresponding " & _
        "property(s) contained in the Win32_VideoController, Win32_DesktopMon" & _
        "itor and//or CIM_VideoControllerResolution"), _
     Browsable(true)> _
    Public ReadOnly Property SystemPaletteEntries() As UInteger
        Get
            If (curObj("SystemPaletteEntries") Is Nothing) Then
                Return CType(0,UInteger)
            Else
                Return DirectCast(curObj("SystemPaletteEntries"),UInteger)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The VerticalResolution property indicates the current number of pixels
    ''' in the vertical direction (Y axis) of the display.
    ''' Example: 768  
    ''' This property has been deprecated in favor of a corresponding 
    ''' property(s) contained in the Win32_VideoController, 
    ''' Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    ''' </summary>
    <TypeConverter(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The VerticalResolution property indicates the curr" & _
        "ent number of pixels in the vertical direction (Y axis) of the dis" & _
        "play." & vbLf & "Example: 768  " & vbLf & _
        "This property has been deprecated in favor of a corresponding " & _
        "property(s) contained in the Win32_VideoController, Win32_DesktopMon" & _
        "itor and//or CIM_VideoControllerResolution"), _
     Browsable(true)> _
    Public ReadOnly Property VerticalResolution() As UInteger
        Get
            If (curObj("VerticalResolution") Is Nothing) Then
                Return CType(0,UInteger)
            Else
                Return DirectCast(curObj("VerticalResolution"),UInteger)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The VideoMode property contains a user readable description of the 
    ''' current screen resolution and color setting of the display.
    ''' Example: 1024 X 768 with 256 colors.  
    ''' This property has been deprecated in favor of a corresponding 
    ''' property(s) contained in the Win32_VideoController, 
    ''' Win32_DesktopMonitor and//or CIM_VideoControllerResolution
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Browsable(true), _
     DescriptionAttribute("The VideoMode property contains a user readable de" & _
        "scription of the current screen resolution and color setting of the" & _
        " display." & vbLf & "Example: 1024 X 768 with 256 colors.  " & vbLf &
        "This property has been deprecated in favor of a corresponding " & _
        "property(s) contained in the Win32_VideoController, Win32_DesktopMon" & _
        "itor and//or CIM_VideoControllerResolution")> _
    Public ReadOnly Property VideoMode() As String
        Get
            Return CType(curObj("VideoMode"),String)
        End Get
    End Property

    '''<summary>
    ''' Enumerator implementation for enumerating instances of the class.
    '''</summary>
    Public Class DisplayControllerConfigurationCollection
        Implements ICollection 
    
        Private ObjectCollection As ManagementObjectCollection
 
        Public Sub New(objCollection As ManagementObjectCollection)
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
                ' The wrapper itself is returned as the lock object, not the SyncRoot of the
                ' underlying collection.
                Return Me
            End Get
        End Property
 
        Public Sub CopyTo(array As System.Array, index As Integer) Implements ICollection.CopyTo
            ' The raw ManagementObjects are copied first and then each slot is replaced in place
            ' by a wrapper, so the array's element type must accept both ManagementObject and
            ' DisplayControllerConfiguration, such as Object().
            ObjectCollection.CopyTo(array, index)
            
            Dim nCtr As Integer
            For nCtr = index To  index + ObjectCollection.Count - 1
                array.SetValue(New DisplayControllerConfiguration(CType(array.GetValue(nCtr),System.Management.ManagementObject)),nCtr)
            Next nCtr
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New DisplayControllerConfigurationEnumerator(ObjectCollection.GetEnumerator)
        End Function
  
        Public Class DisplayControllerConfigurationEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
        
            Public Sub New(objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                        ' A new wrapper is built on every read of Current, so two reads of the
                        ' same position give two distinct DisplayControllerConfiguration objects.
                        Return New DisplayControllerConfiguration(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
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
   
    '''<summary>
    ''' TypeConverter to handle null values for ValueType properties
    '''</summary>
    Public Class WMIValueTypeConverter 
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(baseType As Type)
            MyBase.New()
            ' This is the converter for the property's own type. Every member below delegates to
            ' it, and only ConvertTo adds handling for null values.
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, srcType As Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
                        Return baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(context As ITypeDescriptorContext, dictionary As System.Collections.IDictionary) As Object
                        Return baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(context As ITypeDescriptorContext, value As Object, attributeVar() As Attribute) As PropertyDescriptorCollection
                        Return baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As System.Type) As Object
            ' ShouldSerializeValue finds this class's private ShouldSerialize<Name> methods, so a
            ' null WMI value is shown as an empty string rather than the 0 that the property
            ' getter returns.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                        Return ""
            End If
                        Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION lists the ancestor class names, and CheckIfProperClass relies on it
                ' to accept subclasses.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
    '''<summary>
    ''' Returns the name of the WMI namespace in which the class resides.
    '''</summary>
    <browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
                ' This must match CreatedWmiNamespace and the namespace used in ConstructPath and
                ' GetInstances.
                Return "root\CimV2"
        End Get
    End Property

    '''<summary>
    ''' Returns the name of the WMI class which created this class.
    '''</summary>
    <browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            ' The class name is read from the live object when it has a class path. Otherwise, or
            ' when __CLASS is empty, the fixed name is used, which is always the case while a
            ' constructor is running.
            If ((Not (curObj) Is Nothing) AndAlso (Not (curObj.ClassPath) Is Nothing)) Then
                strRet = CStr(curObj("__CLASS"))
                If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
                    strRet = CreatedClassName
                End If
            End If
            Return strRet
        End Get
    End Property

    '''<summary>
    ''' Management system properties for this instance.
    '''</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
                Return PrivateSystemProperties
        End Get
    End Property
    
    '''<summary>
    ''' Get underlying lateBound WMI object
    '''</summary>
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
                Return curObj
        End Get
    End Property

    '''<summary>
    ''' ManagementScope of the object
    '''</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope of their own, so the getter returns Nothing and the
            ' setter does nothing.
            If isEmbedded = false Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If isEmbedded = false Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    '''<summary>
    ''' Access lateBound property value.
    '''</summary>
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
                    Return AutoCommitProp
        End Get
        Set
                    AutoCommitProp = value
        End Set
    End Property

    '''<summary>
    ''' The ManagementPath of the underlying WMI object.
    '''</summary>
    <Browsable(true)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            If isEmbedded = false Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If isEmbedded = false Then
                ' A path that names another class is rejected before it replaces the bound
                ' object's path. On embedded objects the assignment is ignored.
                If CheckIfProperClass(Nothing, value, Nothing) <> true Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    '''<summary>
    ''' Public static scope property which is used by the various methods.
    '''</summary>
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' This is shared by every instance and every thread. GetInstances and CreateInstance
            ' use it whenever no scope is passed to them.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    '''<summary>
    ''' Indicates if the property value is Null
    '''</summary>
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsBitsPerPixelNull() As Boolean
        Get
                    ' This is the only way to tell a WMI null from a stored value of 0 in
                    ' BitsPerPixel.
                    If (curObj("BitsPerPixel") Is Nothing) Then
                        Return true
                    Else
                        Return false
            End If
        End Get
    End Property

    '''<summary>
    ''' Indicates if the property value is Null
    '''</summary>
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsColorPlanesNull() As Boolean
        Get
                    If (curObj("ColorPlanes") Is Nothing) Then
                        Return true
                    Else
                        Return false
            End If
        End Get
    End Property

    '''<summary>
    ''' Indicates if the property value is Null
    '''</summary>
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDeviceEntriesInAColorTableNull() As Boolean
        Get
                    If (curObj("DeviceEntriesInAColorTable") Is Nothing) Then
                        Return true
                    Else
                        Return false
            End If
        End Get
    End Property

    '''<summary>
    ''' Indicates if the property value is Null
    '''</summary>
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDeviceSpecificPensNull() As Boolean
        Get
                    If (curObj("DeviceSpecificPens") Is Nothing) Then
                        Return true
                    Else
                        Return false
            End If
        End Get
    End Property

    '''<summary>
    ''' Indicates if the property value is Null
    '''</summary>
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsHorizontalResolutionNull() As Boolean
        Get
                    If (curObj("HorizontalResolution") Is Nothing) Then
                        Return true
                    Else
                        Return false
            End If
        End Get
    End Property


    '''<summary>
    ''' Indicates if the property value is Null
    '''</summary>
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsRefreshRateNull() As Boolean
        Get
                    If (curObj("RefreshRate") Is Nothing) Then
                        Return true
                    Else
                        Return false
            End If
        End Get
    End Property

    '''<summary>
    ''' Indicates if the property value is Null
    '''</summary>
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsReservedSystemPaletteEntriesNull() As Boolean
        Get
                    If (curObj("ReservedSystemPaletteEntries") Is Nothing) Then
                        Return true
                    Else
                        Return false
            End If
        End Get
    End Property

    '''<summary>
    ''' Indicates if the property value is Null
    '''</summary>
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSystemPaletteEntriesNull() As Boolean
        Get
                    If (curObj("SystemPaletteEntries") Is Nothing) Then
                        Return true
                    Else
                        Return false
            End If
        End Get
    End Property

    '''<summary>
    ''' Indicates if the property value is Null
    '''</summary>
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsVerticalResolutionNull() As Boolean
        Get
            If (curObj("VerticalResolution") is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    '''<summary>
    ''' The default constructor.  Intializes any fields to sdefault values.
    '''</summary>
    Public Sub New() 
        ' With no path the ManagementObject is created unbound and the class check is skipped.
        Me.New(Nothing, Nothing, Nothing)
    End Sub

    '''<summary>
    ''' Construct an object given it's full path
    '''</summary>
    Public Sub New(keyName As String)
                Me.New(Nothing, New ManagementPath(ConstructPath(keyName)), Nothing)
    End Sub

    '''<summary>
    ''' Construct an object given it's full path
    '''</summary>
    Public Sub New(mgmtScope As ManagementScope, keyName As String)
                Me.New(mgmtScope, New ManagementPath(ConstructPath(keyName)), Nothing)
    End Sub


    '''<summary>
    ''' Construct an object given it's full path
    '''</summary>
    Public Sub New(path As ManagementPath, getOptions As ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub

    '''<summary>
    ''' Construct an object given it's full path
    '''</summary>
    Public Sub New(mgmtScope As ManagementScope, path As ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub

    '''<summary>
    ''' Construct an object given it's full path
    '''</summary>
    Public Sub New(path As ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub

    '''<summary>
    ''' Construct an object given it's full path
    '''</summary>
    Public Sub New(mgmtScope As ManagementScope, path As ManagementPath, getOptions As ObjectGetOptions)
            MyBase.New
        ' During construction curObj is still Nothing, so ManagementClassName gives
        ' CreatedClassName and the path is checked against that fixed name. When path is Nothing
        ' the check is skipped and the ManagementObject is left unbound.
        If ((Not (path) Is Nothing) _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = new ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    '''<summary>
    ''' Construct class from an existing object
    '''</summary>
    Public Sub New(theObject As System.Management.ManagementObject)
        MyBase.New
            ' Only objects of the class, or of a subclass, are accepted. Any other object raises
            ' ArgumentException before any field is set.
            If CheckIfProperClass(CType(theObject,System.Management.ManagementBaseObject)) = true Then
                PrivateLateBoundObject = theObject
                PrivateSystemProperties = new ManagementSystemProperties(PrivateLateBoundObject)
                curObj = PrivateLateBoundObject
            Else
                Throw New System.ArgumentException("Class name does not match.")
            End If
    End Sub

    '''<summary>
    ''' Construct class from an existing object
    '''</summary>
    Public Sub New(theObject As System.Management.ManagementBaseObject)
            MyBase.New
            ' An embedded object is held only in embeddedObj and PrivateLateBoundObject stays
            ' Nothing. Scope, Path and CommitObject check isEmbedded before they use it.
            If CheckIfProperClass(theObject) = true Then
                embeddedObj = theObject
                PrivateSystemProperties = new ManagementSystemProperties(theObject)
                curObj = embeddedObj
                isEmbedded = true
            Else
                Throw New System.ArgumentException("Class name does not match.")
            End If
    End Sub
    
    '''<summary>
    ''' Returns if the class or it's base class was constructed from the 
    ''' class="" we want to use
    '''</summary>
    Private Function CheckIfProperClass(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' This is the fast path, with no WMI call, when the path already names the class.
        ' Otherwise a ManagementObject is built from the same scope, path and options, and reading
        ' its properties binds it so that __CLASS and __DERIVATION can be checked.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    '''<summary>
    ''' Returns if the class or it's base class was constructed from the 
    ''' class="" we want to use.
    '''</summary>
    Private Function CheckIfProperClass(theObj As System.Management.ManagementBaseObject) As Boolean
        ' The object is accepted if its class matches exactly, or if the class appears in
        ' __DERIVATION, so subclasses of Win32_DisplayControllerConfiguration also pass. The
        ' comparison ignores case and uses the invariant culture.
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim arrDerivation As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (Not (arrDerivation) Is Nothing) Then
                Dim i As Integer = 0
                
                For i = 0 To arrDerivation.Length - 1
                    
                    If (String.Compare(CType(arrDerivation.GetValue(i),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next i
            End If
        End If
        
        Return false
    End Function

    '''<summary>
    ''' Reflect if the value of BitsPerPixel property is Null
    '''</summary>
    Private Function ShouldSerializeBitsPerPixel() As Boolean
        ' This method is found by name through the PropertyDescriptor ShouldSerialize convention
        ' and is never called directly. Renaming it, or the property it belongs to, stops null
        ' values being shown as blank.
        If Me.IsBitsPerPixelNull = false Then
            Return true
        End If
        
        Return false
    End Function

    '''<summary>
    ''' Reflect if the value of ColorPlanes property is Null
    '''</summary>
    Private Function ShouldSerializeColorPlanes() As Boolean
        If Me.IsColorPlanesNull = false Then
            Return true
        End If
        
        Return false
    End Function

    '''<summary>
    ''' Reflect if the value of DeviceEntriesInAColorTable property is Null
    '''</summary>
    Private Function ShouldSerializeDeviceEntriesInAColorTable() As Boolean
        If Me.IsDeviceEntriesInAColorTableNull = false Then
            Return true
        End If
        
        Return false
    End Function

    '''<summary>
    ''' Reflect if the value of DeviceSpecificPens property is Null
    '''</summary>
    Private Function ShouldSerializeDeviceSpecificPens() As Boolean
        If Me.IsDeviceSpecificPensNull = false Then
            Return true
        End If
        
        Return false
    End Function

    '''<summary>
    ''' Reflect if the value of HorizontalResolution property is Null
    '''</summary>
    Private Function ShouldSerializeHorizontalResolution() As Boolean
        If Me.IsHorizontalResolutionNull = false Then
            Return true
        End If
        
        Return false
    End Function

    '''<summary>
    ''' Reflect if the value of RefreshRate property is Null
    '''</summary>
    Private Function ShouldSerializeRefreshRate() As Boolean
        If Me.IsRefreshRateNull = false Then
            Return true
        End If
        
        Return false
    End Function

    '''<summary>
    ''' Reflect if the value of ReservedSystemPaletteEntries property is Null
    '''</summary>
    Private Function ShouldSerializeReservedSystemPaletteEntries() As Boolean
                If Me.IsReservedSystemPaletteEntriesNull = false Then
                        Return true
        End If

                Return false
    End Function

    '''<summary>
    ''' Reflect if the value of SystemPaletteEntries property is Null
    '''</summary>
    Private Function ShouldSerializeSystemPaletteEntries() As Boolean
                If Me.IsSystemPaletteEntriesNull = false Then
                        Return true
        End If

                Return false
    End Function

    '''<summary>
    ''' Reflect if the value of VerticalResolution property is Null
    '''</summary>
    Private Function ShouldSerializeVerticalResolution() As Boolean
        If Me.IsVerticalResolutionNull = false Then
            Return true
        End If
        
        Return false
    End Function

    '''<summary>
    ''' Commits the object by persisting it to the WMI repository.
    '''</summary>
    <Browsable(true)> _
    Public Sub CommitObject()
        ' Embedded objects are never written; only a top-level bound object can be Put to the
        ' repository.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub


#Region "Static Methods" 
    '''<summary>
    ''' Constructs the path by concatenating the keyName to the WMI path where
    ''' instances of this class are registered.
    '''</summary>
    Private Shared Function ConstructPath(keyName As String) As String
            Dim strPath As String = "root\CimV2:Win32_DisplayControllerConfiguration"
            ' Example: keyName Adapter1 gives
            ' root\CimV2:Win32_DisplayControllerConfiguration.Name="Adapter1". Name is the key
            ' that the instance is looked up by.
            strPath = String.Concat(strPath, String.Concat(".Name=", String.Concat("""", String.Concat(keyName.Replace("\", "\\").Replace("""", "\"""), String.Concat("""", "")))))
            Return strPath
    End Function

    '''<summary>
    ''' Gets a collection of instances of this class.
    '''</summary>
    Public Shared Function GetInstances() As DisplayControllerConfigurationCollection
        ' The casts pick the (scope, options) overload. Two bare Nothing arguments would match
        ' several two-argument overloads and be ambiguous.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    '''<summary>
    ''' Gets a collection of instances of this class specifying a condition.
    '''</summary>
    Public Shared Function GetInstances(condition As String) As DisplayControllerConfigurationCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    '''<summary>
    ''' Gets a collection of instances of this class specifying a list of property
    ''' values to select.
    '''</summary>
    Public Shared Function GetInstances(selectedProperties() As String) As DisplayControllerConfigurationCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '''<summary>
    ''' Gets a collection of instances of this class specifying a condition and 
    ''' a list of property values to select.
    '''</summary>
    Public Shared Function GetInstances(condition As String, selectedProperties() As String) As DisplayControllerConfigurationCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    '''<summary>
    ''' Gets a collection of instances of this class specifying a list of 
    ''' property values to select.
    '''</summary>
    Public Shared Function GetInstances(mgmtScope As ManagementScope, enumOptions As EnumerationOptions) As DisplayControllerConfigurationCollection
        ' The scope is chosen in this order: the argument, then the shared StaticScope, then a new
        ' scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = new ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim mgmtPath As ManagementPath = new ManagementPath()
        mgmtPath.ClassName = "Win32_DisplayControllerConfiguration"
        mgmtPath.NamespacePath = "root\CimV2"
        ' This lists all instances of the class with no query. A condition or property list needs
        ' the SelectQuery overload.
        Dim tmpMgmtClass As ManagementClass = new ManagementClass(mgmtScope, mgmtPath, Nothing)
        
        ' EnsureLocatable makes each returned object carry enough identity, such as __PATH, to be
        ' fetched, saved or deleted again. Options passed in by the caller are used as they are,
        ' without this being forced.
        If (enumOptions Is Nothing) Then
            enumOptions = new EnumerationOptions()
            enumOptions.EnsureLocatable = true
        End If
        
        Return New DisplayControllerConfigurationCollection(tmpMgmtClass.GetInstances(enumOptions))
    End Function

    '''<summary>
    ''' Gets a collection of instances of this class specifying a condition and 
    ''' a list of property
    ''' '''values to select.
    '''</summary>
    Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String) As DisplayControllerConfigurationCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    '''<summary>
    ''' Gets a collection of instances of this class specifying a condition and 
    ''' a list of '''property values to select.
    '''</summary>
    Public Shared Function GetInstances(mgmtScope As ManagementScope, selectedProperties() As String) As DisplayControllerConfigurationCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    '''<summary>
    ''' Gets a collection of instances of this class identified by the arguments passed
    '''</summary>
    Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String, selectedProperties() As String) As DisplayControllerConfigurationCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = new ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' condition is the WHERE text and selectedProperties limits the columns. Nothing for
        ' either means no filter or all properties.
        Dim objectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, CType(New SelectQuery("Win32_DisplayControllerConfiguration", condition, selectedProperties),System.Management.ObjectQuery))
        ' Here EnsureLocatable is always set, because this overload takes no options from the
        ' caller.
        Dim enumOptions As EnumerationOptions = new EnumerationOptions()
        enumOptions.EnsureLocatable = true
        objectSearcher.Options = enumOptions
        Return New DisplayControllerConfigurationCollection(objectSearcher.Get)
    End Function

    '''<summary>
    ''' Creates a new instance of the DisplayControllerConfiguration class
    '''</summary>
    <Browsable(true)> _
    Public Shared Function CreateInstance() As DisplayControllerConfiguration
                Dim mgmtScope As ManagementScope = Nothing
        
                If (statMgmtScope Is Nothing) Then
                        mgmtScope = new ManagementScope()
                        mgmtScope.Path.NamespacePath = CreatedWmiNamespace
                Else
                        mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim mgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' CreateInstance gives a new instance that is not yet in the repository. Its properties
        ' are persisted only when CommitObject calls Put.
        Return New DisplayControllerConfiguration(mgmtClass.CreateInstance)
    End Function
    
#End Region

#Region "Instance Methods" 
    '''<summary>
    ''' Deletes the WMI object represented by this instance.
    '''</summary>
    <Browsable(true)> _
    Public Sub Delete()
        ' This removes the instance from the WMI repository, not just this wrapper.
        PrivateLateBoundObject.Delete
    End Sub
    
#End Region
End Class
