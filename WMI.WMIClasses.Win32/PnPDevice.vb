Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

'''<summary>The <c>Win32_PnPDevice</c> association class represents the relationship between the logical Plug and Play device and the physical Plug and Play device. The WMI provider automatically populates this association class as Plug and Play devices are installed on the computer system.</summary>
Public Class PNPDevice
    Inherits System.ComponentModel.Component
    
    'Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    'Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_PNPDevice"
    
    'Private member variable to hold the ManagementSystemProperties object which aggregates 
    'System properties which can be retrieved from every WMI object
    Private PrivateSystemProperties As ManagementSystemProperties
    
    'Underlying lateBound WMI object
    Private PrivateLateBoundObject As ManagementObject
    
    'Member variable to store the 'automatic commit' behavior for the class.
    Private AutoCommitProp As Boolean = True
    
    'Private variable to hold the embedded property representing the instance.
    Private embeddedObj As ManagementBaseObject
    
    'The current WMI object used
    Private curObj As ManagementBaseObject
    
    'Flag indicating if the object is embedded
    Private isEmbedded As Boolean = False
    
    'Static scope of the class. Account credentials can be passed in here when creating
    'the WmiClass component.
    Private Shared statMgmtScope As ManagementScope
    
    'The default constructor
    Public Sub New()
        ' The casts choose the three-argument constructor. A bare Nothing would match several
        ' overloads.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    'The key constructor
    Public Sub New(ByVal keySameElement As ManagementPath, ByVal keySystemElement As ManagementPath)
        ' The built path always names Win32_PNPDevice, so the class check passes by name without a
        ' WMI lookup.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keySameElement, keySystemElement)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Note: The following constructors allow you to provide key values, alternative 
    'scope, alternative enum options etc
        
    'Key constructor that allows you to provide a non-default scope
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keySameElement As ManagementPath, ByVal keySystemElement As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keySameElement, keySystemElement)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Constructor for initializing an object using an alternative path or providing a
    'a non-default context to retrieve the object.
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub
    
    'Constructor for initializing an object using an alternative (to the static one)
    'scope and path.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Constructor for initializing an object using an alternative path.
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    'The Main constructor for initializing the object
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        ' The class check runs only when a path is given. With no path, an unbound object is
        ' created and nothing is checked until it is used.
        If ((Not (path) Is Nothing)  _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    'Constructor for initializing an object using an existing ManagementObject
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        ' Accepts the object if it is of this class or derives from it. Otherwise it throws
        ' without keeping the object.
        If CheckIfProperClass(theObject) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    'Constructor for initializing an embedded object based on the given ManagementBaseObject.
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        If CheckIfProperClass(theObject) = True Then
            ' An embedded object has no path or scope of its own. Scope and Path return Nothing
            ' for it, and CommitObject does nothing.
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    'Gets the originating namespace for this class.
    <BrowsableAttribute(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' This value is fixed and does not follow the scope actually in use.
            Return "root\CimV2"
        End Get
    End Property
    
    'Gets the class name for the WMI class which created this class.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <BrowsableAttribute(true)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to the generated class name while no object is loaded or the object has
            ' no class path. Once loaded, it reports the object's own __CLASS, which may be a
            ' derived class.
            Dim strRet As String = CreatedClassName
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    strRet = CType(Me.curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    'Gets ManagementSystemProperties object which aggregates 
    'System properties which can be retrieved from every WMI object
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <BrowsableAttribute(true)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    'Gets the lateBound WMI object which is represented by this instance of the class
    <BrowsableAttribute(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return Me.curObj
        End Get
    End Property
    
    'Gets and sets the management scope (namespace) in which the WMI
    'object resides
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <BrowsableAttribute(true)>  _
    Public Property Scope() As ManagementScope
        Get
            ' For an embedded object, a scope that is set is silently ignored.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    'Gets and sets flags that indicate if committed to WMI automatically after
    'every property set. This behavior is persistent, applying for the lifetime
    'of the WmiClass object.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <BrowsableAttribute(false)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    'Gets and sets the path to the WMI object
    <BrowsableAttribute(true)>  _
    Public Property Path() As ManagementPath
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' The new path is checked against ManagementClassName, which now reflects the
                ' loaded object's class. If the class name in the path differs, the object is
                ' looked up in WMI before the path is changed.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    'Gets and sets the default scope to be used before created instances and before
    'static members are called
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <BrowsableAttribute(true)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return PNPDevice.statMgmtScope
        End Get
        Set
            PNPDevice.statMgmtScope = value
        End Set
    End Property
    
    'Property: SameElement
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The SameElement reference represents the logical device properties" & _ 
        " that are associated with the Plug and Play device.")>  _
    Public ReadOnly Property SameElement() As ManagementPath
        Get
            ' A reference property holds an object path string. A new ManagementPath is built on
            ' each read, so changing the returned path does not change this object.
            If (Not (curObj("SameElement")) Is Nothing) Then
                Return New ManagementPath(curObj("SameElement").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    'Property: SystemElement
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The SystemElement reference represents the the Plug and Play devi" & _ 
        "ce associated with the logical device.")>  _
    Public ReadOnly Property SystemElement() As ManagementPath
        Get
            If (Not (curObj("SystemElement")) Is Nothing) Then
                Return New ManagementPath(curObj("SystemElement").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    'Private method that checks if the proper type path is provided
    'and can register the supplied object
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' The check runs in the constructor before curObj is set, so ManagementClassName still
        ' returns "Win32_PNPDevice" there. A path whose class name matches, ignoring case, passes
        ' without contacting WMI.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Otherwise the object is bound and its __CLASS and __DERIVATION are read. This needs
            ' a live lookup at the given scope and can fail if the instance cannot be fetched.
            Return Me.CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    'Private method that checks if the object represents the proper class type
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' The match is case-insensitive under the invariant culture, so "win32_pnpdevice" passes.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' A class derived from Win32_PNPDevice also passes, because its __DERIVATION array
            ' lists this class among its ancestors.
            Dim arrDerivation As Array = CType(theObj("__DERIVATION"),Array)
            If (Not (arrDerivation) Is Nothing) Then
                Dim count As Integer = 0
                Do While (count < arrDerivation.Length)
                    If (String.Compare(CType(arrDerivation.GetValue(count),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    'Commits the object to WMI.
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' For an embedded object nothing is written, and no error is raised.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Shared Function ConstructPath(ByVal keySameElement As ManagementPath, ByVal keySystemElement As ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_PNPDevice"
        ' Example: key paths A and B give
        ' root\CimV2:Win32_PNPDevice.SameElement="A",SystemElement="B", each quoted with its
        ' backslashes and quotes escaped. Both keys must be non-Nothing, since ToString is
        ' called on each.
        strPath = (strPath + ("." + ("SameElement=""" + keySameElement.ToString.Replace("\", "\\").Replace("""", "\""") + """")))
        strPath = (strPath + ("," + ("SystemElement=""" + keySystemElement.ToString.Replace("\", "\\").Replace("""", "\""") + """")))
        Return strPath
    End Function
    
    Public Shared Function GetInstances() As PNPDeviceCollection
        ' The casts select the (scope, options) overload. Other two-argument overloads also take a
        ' scope first, so an untyped Nothing would be ambiguous.
        Return PNPDevice.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As PNPDeviceCollection
        Return PNPDevice.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As PNPDeviceCollection
        Return PNPDevice.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As PNPDeviceCollection
        Return PNPDevice.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As PNPDeviceCollection
        ' A scope passed by the caller wins, then StaticScope, then a new scope on root\CimV2 on
        ' the local machine.
        If (mgmtScope Is Nothing) Then
            If (PNPDevice.statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = PNPDevice.statMgmtScope
            End If
        End If
        Dim mgmtPath As New ManagementPath
        mgmtPath.ClassName = "Win32_PNPDevice"
        mgmtPath.NamespacePath = "root\CimV2"
        Dim ClassObj As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' Options passed by the caller are used as given. Only the default options set
        ' EnsureLocatable.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            ' EnsureLocatable makes each returned object carry its full path, so CommitObject and
            ' Delete can address it later.
            enumOptions.EnsureLocatable = true
        End If
        Return New PNPDeviceCollection(ClassObj.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As PNPDeviceCollection
        Return PNPDevice.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As PNPDeviceCollection
        Return PNPDevice.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As PNPDeviceCollection
        If (mgmtScope Is Nothing) Then
            If (PNPDevice.statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = PNPDevice.statMgmtScope
            End If
        End If
        ' A Nothing condition selects every instance, and Nothing properties select all columns.
        ' When columns are listed, only those are filled on the returned objects.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_PNPDevice", condition, selectedProperties))
        ' This overload always uses its own options with EnsureLocatable, and there is no way to
        ' pass others.
        Dim enumOptions As New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New PNPDeviceCollection(ObjectSearcher.Get)
    End Function
    
    'CreateInstance() - This static method creates a new instance out of this class.
    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As PNPDevice
        Dim mgmtScope As ManagementScope = Nothing
        If (PNPDevice.statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            ' StaticScope is used unchanged when set, so its namespace decides where the instance
            ' is created.
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = PNPDevice.statMgmtScope
        End If
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim ClassObj As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the non-embedded
        ' constructor is chosen. The new instance exists only in memory until CommitObject is
        ' called.
        Return New PNPDevice(ClassObj.CreateInstance)
    End Function
    
    'If this property represents an embedded object then 'Delete' can not be used,
    'since an embedded object does not have an actual path.
    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    'Enumerator implementation when calling the collection class directly
    Public Class PNPDeviceCollection
        Implements ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
        'Property returns the number of elements in the collection.
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        'Property indicates whether access to the collection is synchronized.
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        'Property returns the root object of the collection.
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Returns the wrapper itself, not the underlying collection's sync root, so
                ' locking on it does not block other users of that collection.
                Return Me
            End Get
        End Property
        
        'Method that copies the collection to an array.
        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' ManagementObjects are copied first, and then each slot the loop visits is cast to
            ' ManagementObject and replaced by a PNPDevice wrapper. The target array must
            ' therefore accept PNPDevice values, such as an Object array. Only the copied slots
            ' are visited.
            Me.ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To (index + Me.ObjectCollection.Count - 1)
                array.SetValue(New PNPDevice(CType(array.GetValue(nCtr),ManagementObject)), nCtr)
            Next
        End Sub
        
        'Returns the enumerator
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New PNPDeviceEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        Public Class PNPDeviceEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Each read creates a new wrapper, so two reads of Current give distinct
                    ' PNPDevice objects over the same ManagementObject.
                    Return New PNPDevice(CType(Me.ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    'TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            ' All other members pass straight through to the default converter of the wrapped
            ' value type.
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overloads Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overloads Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overloads Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overloads Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overloads Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' With a context, a property that reports it should not be serialized is shown as an
            ' empty string instead of going through the base converter's conversion.
            If ((Not (context) Is Nothing)  _
                        AndAlso (Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance))) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand the system properties under one entry.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        'Property returns the genus of the WMI object.
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CType of a missing value to Integer yields 0, so an absent __GENUS reads as 0
                ' rather than Nothing. PROPERTY_COUNT behaves the same.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        'Property returns the class name of the WMI object.
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Returns Nothing when __DERIVATION is absent. A class with no parent gives an
                ' empty array.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
