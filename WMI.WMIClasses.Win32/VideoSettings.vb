Imports System.ComponentModel
Imports System.Management

''' <summary>
''' <para>The Win32_VideoSettings WMI class represents a specific Settings.The Win32_VideoController instance can be
'''    associated with many Win32_VideoSettings instances. This represents the variations of the
'''    Win32_VideoController and the possible ways it can be used.  Examples: Screen Resolution Settings,
'''    Color Planes allocated to the Display, and Bits Per Pixel of the Color Planes.</para>
''' </summary>
Public Class VideoSettings
    Inherits System.ComponentModel.Component
    Private PrivateSystemProperties As ManagementSystemProperties
    
    Private PrivateLateBoundObject As ManagementObject
    
    Private AutoCommitProp As Boolean
    
    Private embeddedObj As ManagementBaseObject
    
    Private curObj As ManagementBaseObject
    
    Private isEmbedded As Boolean
    
    ''' <summary>
    ''' Together with CreatedClassName, this is the default when no scope or bound object
    ''' supplies a namespace or class.
    ''' </summary>
    Shared CreatedWmiNamespace As String = "root\CimV2"
    
    Shared CreatedClassName As String = "Win32_VideoSettings"
    
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    ' <summary>
    '    Constructs a new VideoSettings object path with key properties.
    '    </summary>
    Public Sub New()
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ' <summary>
    '    Constructs a new VideoSettings object path with key properties.
    '    </summary>
    Public Sub New(ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath)
        ' The path is built from the two reference keys, so both must be given and must print
        ' as valid WMI paths.
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ' <summary>
    '    Constructs a new VideoSettings object path with key properties.
    '    </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath)
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ' <summary>
    '    Constructs a new VideoSettings object path using given WMI path.
    '    </summary>
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub
    
    ' <summary>
    '    Constructs a new VideoSettings object path using given WMI path.
    '    </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ' <summary>
    '    Constructs a new VideoSettings object path using given WMI path.
    '    </summary>
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    ' <summary>
    '    Constructs a new VideoSettings object path using given WMI path.
    '    </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' A Nothing path skips the class check, so New() yields an unbound object with no path
        ' that the caller can set later.
        If (Not (path) Is Nothing) Then
            ' curObj is still Nothing here, so ManagementClassName falls back to
            ' CreatedClassName. A path is therefore checked against "Win32_VideoSettings" or
            ' any class that lists it in __DERIVATION.
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        ' The system properties wrapper and curObj both refer to this same object, so property
        ' reads and system property reads always see the same data.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    ' <summary>
    '    Constructs a VideoSettings object from a given ManagementObject.
    '    </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' This overload rejects an object of the wrong class instead of wrapping it, so every
        ' wrapper holds a Win32_VideoSettings instance or a subclass instance.
        If (CheckIfProperClass(theObject) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ' <summary>
    '    Constructs a new VideoSettings object from OptionsObject.
    '    </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If (CheckIfProperClass(theObject) = true) Then
            ' An object built this way has no PrivateLateBoundObject. Because of that, Scope
            ' and Path return Nothing, their setters are ignored, and CommitObject writes
            ' nothing.
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            ' isEmbedded selects which of the two underlying objects the other members use, so
            ' it must agree with which field was assigned.
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ' <summary>
    '    Returns the namespace for this strongly typed class wrapper.
    '    </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.BrowsableAttribute(true)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' This is fixed and does not reflect the namespace of the scope actually in use.
            Return "root\CimV2"
        End Get
    End Property
    
    ' <summary>
    '    Returns the class name for this strongly typed class wrapper.
    '    </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.BrowsableAttribute(true)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                ' A ClassPath of Nothing gives no usable __CLASS, so the fixed class name is
                ' kept.
                If (Not (curObj.ClassPath) Is Nothing) Then
                    ' The name comes from the bound object's __CLASS, so for an instance of a
                    ' subclass this returns the subclass name. CheckIfProperClass compares
                    ' against this value, so what it accepts depends on what curObj holds at
                    ' that moment.
                    strRet = CType(curObj("__CLASS"),String)
                    ' A missing or empty __CLASS also falls back to the fixed class name, so
                    ' this property never returns Nothing.
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    ' <summary>
    '    Property returns the WMI system properties used for lineage control, object
    '    identification, and to set context information for a WMI backend.
    '    </summary>
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    ' <summary>
    '    Returns the underlying lateBound object.
    '    </summary>
    <System.ComponentModel.BrowsableAttribute(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property
    
    ' <summary>
    '    Returns or sets the scope to be used when accessing the underlying ManagementObject.
    '    </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.BrowsableAttribute(true)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded object has no scope of its own, so Nothing is returned and a value
            ' set for it is discarded.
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
    
    ' <summary>
    '    This property is only relevant if the object is bound to a Managed Object.  
    '    When binding to a Managed Object, AutoCommit determines whether changes are immediately persisted to
    '    disk.  The WMI Framework will silently ignore attempts to set AutoCommit=false when binding to a 
    '    Managed Object.
    '    </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property AutoCommit() As Boolean
        Get
            ' The stored flag is only kept and returned. The members shown here do not read
            ' it.
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    ' <summary>
    '    Property for returning the WMI Path of the underlying ManagementObject.  Setting this Property
    '    allows the user to reuse an instance of the WMI class assuming that all key Properties are changed
    '    at the same time.
    '    </summary>
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' An embedded object has no path, so this returns Nothing.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' For an embedded object, setting Path does nothing and raises no error.
            If (isEmbedded = false) Then
                ' The fallback lookup is given no scope or options, so it binds with defaults
                ' and does not use this object's current Scope.
                If (CheckIfProperClass(Nothing, value,  Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    ' <summary>
    '    Static property used by InstancesOf method for binding an instance of ManagementScope
    '    to a managed object.
    '    </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     System.ComponentModel.BrowsableAttribute(true)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' This value is shared by every instance and thread. GetInstances and
            ' CreateInstance read it only when no scope is given. The constructors never read
            ' it.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    ' <summary>
    '    Following properties are specific to this class.  They should be added
    '    into separate partial class for uniformity of regenerated code.
    '    </summary>
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The Element reference represents the Win32_VideoController containing the propertie"& _ 
        "s of the video controller that a video setting can be used on."),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Element() As System.Management.ManagementPath
        Get
            If (Not (curObj("Element")) Is Nothing) Then
                ' The reference is stored as a path string and parsed into a new
                ' ManagementPath on each read. A null reference gives Nothing.
                Return New System.Management.ManagementPath(curObj("Element").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ' <summary>
    '    Following properties are specific to this class.  They should be added
    '    into separate partial class for uniformity of regenerated code.
    '    </summary>
    <System.ComponentModel.BrowsableAttribute(true), System.ComponentModel.DescriptionAttribute("The Setting reference represents a CIM_VideoControllerResolution containing sett"& _ 
        "ings that can be applied to the video controller."),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Setting() As System.Management.ManagementPath
        Get
            If (Not (curObj("Setting")) Is Nothing) Then
                ' Like Element, this returns Nothing when the reference is null and a fresh
                ' ManagementPath otherwise.
                Return New System.Management.ManagementPath(curObj("Setting").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ' <summary>
    '    Private method to validate if the given object path is valid for this 
    '    class.
    '    </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' WMI class names are compared case-insensitively with the invariant culture, so
        ' "win32_videosettings" matches "Win32_VideoSettings" on any thread culture.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' When the path's class name does not match, the path is bound as a
            ' ManagementObject and checked by its own __CLASS and __DERIVATION. Reading those
            ' properties contacts WMI, so a path to an instance of a derived class is
            ' accepted. This fallback costs a round trip to WMI.
            Return CheckIfProperClass(New Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ' <summary>
    '    Private method to validate if the given managment object is valid for this class</summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists every ancestor class, so an object whose class derives from
            ' this one still passes. A Nothing or empty array means the object is rejected.
            Dim parents As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parents) Is Nothing) Then
                Dim count As Integer = 0
                Do While (count < parents.Length)
                    If (String.Compare(CType(parents.GetValue(count),String), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    ' <summary>
    '    Helper method for committing the changes to the object.
    '    </summary>
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        If (isEmbedded = false) Then
            ' Put sends all current property values to WMI. Until this runs, changes on a
            ' bound object exist only locally.
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Shared Function ConstructPath(ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_VideoSettings"
        ' Key values are inserted as their ToString text in double quotes, with backslashes and
        ' quotes escaped. For example, an Element of A.x=1 and a Setting of B.y=2 give
        ' "root\CimV2:Win32_VideoSettings.Element="A.x=1",Setting="B.y=2"". Both keys must be
        ' non-Nothing, or ToString throws before any WMI call.
        strPath = String.Concat(strPath, String.Concat(".Element=""", keyElement.ToString.Replace("\", "\\").Replace("""", "\"""), """"))
        strPath = String.Concat(strPath, String.Concat(",Setting=""", keySetting.ToString.Replace("\", "\\").Replace("""", "\"""), """"))
        Return strPath
    End Function
    
    ' <summary>Enumerator implementation for enumerating instances of the class.</summary>
    Public Class VideoSettingsCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        ' <summary>
        '        Initializes a new instance of the <see cref='VideoSettingsCollection'/> class.</summary>
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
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
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            Do While (i < (index + ObjectCollection.Count))
                ' After the raw copy, each copied slot is replaced by a VideoSettings wrapper. The
                ' target array's element type must therefore accept VideoSettings, for example
                ' Object().
                array.SetValue(New VideoSettings(CType(array.GetValue(i),System.Management.ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        ' <summary>
        '        Returns the IEnumerator for this class.</summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.ICollection.GetEnumerator
            ' Enumeration goes straight to the WMI collection's enumerator, and the wrapping
            ' happens lazily in Current.
            Return New VideoSettingsEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        ' <summary>
        '        Enumerator implementation for enumerating instances of the class.</summary>
        Public Class VideoSettingsEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            ' <summary>
            '            Initializes a new instance of the <see cref='VideoSettingsEnumerator'/>
            '            class.</summary>
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            ' <summary>
            '            Gets the current object in the enumeration</summary>
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Every read of Current builds a new wrapper and repeats the class check.
                    ' Two reads at the same position give distinct VideoSettings objects over
                    ' the same ManagementObject.
                    Return New VideoSettings(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            ' <summary>
            '            Moves to the next object in the enumeration</summary>
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function
            
            ' <summary>
            '            Resets the enumerator to the beginning of the enumeration</summary>
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ' <summary>
    '    TypeConverter to handle null values for ValueType properties</summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            ' The base converter is looked up once per converter instance. Every other member
            ' delegates to it unchanged.
            baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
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
            ' When the property reports that its value should not be serialized, the converter
            ' shows an empty string instead of asking the base converter to format the value.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ' <summary>
    '    Helper class for Retrieving Management system properties for this WMI object.</summary>
    <System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        ' <summary>
        '    Property for getting generic information about a WMI class, for instance:
        '    the number of properties, qualifiers, and methods; the name of the class; 
        '    and the name of its parent class.  The meaning of each piece of information
        '    is specific to the element type.
        '    </summary>
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Converting a missing value to Integer yields 0, so an absent __GENUS reads
                ' as 0.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        ' <summary>
        '    Property for name of the WMI class used to generate this object.
        '    </summary>
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        ' <summary>
        '    Property for name of the WMI parent class of this object.
        '    </summary>
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        ' <summary>
        '    Property for name of the head class in a class hierarchy for affected
        '    classes.
        '    <para>Example: A few highest level parent WMI classes that control
        '    two derived classes are used to generatethis object. In this case the
        '    head class name is stored in __DYNASTY property.</para>
        '    </summary>
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        ' <summary>
        '    Property for relative path to this object.
        '    <para>This property is what the WMI backend uses to locate a existing 
        '    instance of a WMI class. Backends also use this property to track WMI
        '    objects that they have activated. This property needs to be valid only
        '    within a given WMI backend.</para>
        '    </summary>
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        ' <summary>
        '    The count of direct and indirectly affected properties in the affecting
        '    event.
        '    <para>Example: A WMI class <c>Win32_LogicalDisk</c>, the property
        '    count value should be at least be equal to the number of properties
        '    defined for the class.</para>
        '    </summary>
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' As with GENUS, a missing __PROPERTY_COUNT reads as 0.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        ' <summary>
        '    Array of names of the WMI parent classes.
        '    <para>The array starts with the immediate parent class and works up the
        '    chain of parents.</para>
        '    </summary>
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' WMI returns __DERIVATION as an array of strings. It starts with the
                ' immediate parent and is empty for a class with no parent.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        ' <summary>
        '    Name of the computer system where this WMI object was generated.
        '    </summary>
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        ' <summary>
        '    Name of the WMI namespace where the WMI object was generated.
        '    </summary>
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        ' <summary>
        '    WMI path to this WMI object.
        '    </summary>
        <System.ComponentModel.BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
    ' <summary>This method returns an instance from the underlying WMI provider.</summary>
    Public Shared Function GetInstances() As VideoSettingsCollection
        ' Passing Nothing for both arguments selects the default scope and locatable
        ' enumeration options.
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    ' <summary>This method returns an instance from the underlying WMI provider.</summary>
    Public Shared Function GetInstances(ByVal condition As String) As VideoSettingsCollection
        ' Only the condition is given, so scope resolution and property selection fall to the
        ' three-argument overload.
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    ' <summary>This method returns an instance from the underlying WMI provider.</summary>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As VideoSettingsCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    ' <summary>This method returns an instance from the underlying WMI provider.</summary>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As VideoSettingsCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    ' <summary>This method returns an instance from the underlying WMI provider.</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As VideoSettingsCollection
        ' The scope is chosen in this order: the argument, then StaticScope, then a new local
        ' scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New Management.ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As Management.ManagementPath = New Management.ManagementPath
        pathObj.ClassName = "Win32_VideoSettings"
        pathObj.NamespacePath = "root\CimV2"
        Dim ObjectClass As Management.ManagementClass = New Management.ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New Management.EnumerationOptions()
            ' EnsureLocatable makes each returned instance carry enough path information to be
            ' located again, so Put and Delete on enumerated items can find it. Options
            ' supplied by the caller are used as given, without this flag.
            enumOptions.EnsureLocatable = true
        End If
        ' The collection wraps the live WMI result. Count on it may enumerate that result to
        ' find the number of items.
        Return New VideoSettingsCollection(ObjectClass.GetInstances(enumOptions))
    End Function
    
    ' <summary>This method returns an instance from the underlying WMI provider.</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As VideoSettingsCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    ' <summary>This method returns an instance from the underlying WMI provider.</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As VideoSettingsCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ' <summary>This method returns an instance from the underlying WMI provider.</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As VideoSettingsCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New Management.ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' A Nothing condition gives a query with no WHERE clause, and Nothing
        ' selectedProperties selects all properties.
        Dim ObjectSearcher As Management.ManagementObjectSearcher = New Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_VideoSettings", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions()
        ' The caller cannot pass options to this overload, so returned instances are always
        ' made locatable.
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New VideoSettingsCollection(ObjectSearcher.Get())
    End Function
    
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As VideoSettings
        Dim mgmtPath As Management.ManagementPath
        Dim mgmtScope As Management.ManagementScope = Nothing
        ' CreateInstance takes no scope argument, so StaticScope is the only way to create the
        ' instance on another machine.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        mgmtPath = New Management.ManagementPath(CreatedClassName)
        Dim ObjectClass As Management.ManagementClass = New Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so this call uses the
        ' bound, non-embedded constructor. The new instance exists only in memory until
        ' CommitObject writes it with Put.
        Return New VideoSettings(ObjectClass.CreateInstance)
    End Function
    
    ' <summary>Deletes instance of the WMI class</summary>
    <System.ComponentModel.BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' This removes the WMI instance that Path identifies. It needs a bound object, so it
        ' is meant for instances made from a path or ManagementObject, or by enumeration.
        PrivateLateBoundObject.Delete
    End Sub
End Class
