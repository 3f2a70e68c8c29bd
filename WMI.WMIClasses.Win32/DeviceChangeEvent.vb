Option Explicit On 


Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.Globalization
Imports System.Reflection


'''<summary>
'''The DeviceChangeEvent WMI class indicates the removal, external docking, undocking 
'''or reconfiguration of a hardware device.
'''</summary>
Public Class DeviceChangeEvent
    Inherits System.ComponentModel.Component
    
    '''<summary>
    '''Holds the WMI system properties of the object
    '''</summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    '''<summary>
    '''Holds the underlying WMI object of an instance
    '''</summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    '''<summary>
    '''Flag to indicate if it represents a committed object.
    '''</summary>
    Private AutoCommitProp As Boolean
    
    '''<summary>
    '''Indicates the embedded object if this class instance corresponds to a embedded instance
    '''</summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    '''<summary>
    '''Indicates the current ManagementBaseObject for this class instance
    '''</summary>
    Private curObj As System.Management.ManagementBaseObject
    
    '''<summary>
    '''Indicates whether the current ManagementBaseObject is an embedded object.
    '''</summary>
    Private isEmbedded As Boolean
    
    '''<summary>
    '''Represents the WMI namespace of this class
    '''</summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    '''<summary>
    '''Represents the WMI class name for this class
    '''</summary>
    Private Shared CreatedClassName As String = "Win32_DeviceChangeEvent"
    
    '''<summary>
    '''Holds the scope shared by all instances
    '''</summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    '''<summary>
    '''Default Constructor Member
    '''</summary>
    Public Sub New()
        ' All path and scope constructors funnel into the three-argument constructor, so class
        ' checking and setup happen in one place.
        MyClass.New(Nothing, Nothing, Nothing)
    End Sub
    
    '''<summary>
    '''Constructor allows user to create a class from a particular path
    '''</summary>
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyClass.New(Nothing, path, getOptions)
    End Sub
    
    '''<summary>
    '''Constructor allows user to create a class from a existing scope and path
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As ManagementPath)
        MyClass.New(mgmtScope, path, Nothing)
    End Sub
    
    '''<summary>
    '''Constructor allows user to create a class from a particular path
    '''</summary>
    Public Sub New(ByVal path As ManagementPath)
        MyClass.New(Nothing, path, Nothing)
    End Sub
    
    '''<summary>
    '''Constructor allows user to create a class from a particular scope and path
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        ' Instance constructors pass the scope straight through and never fall back to
        ' StaticScope. A Nothing scope is handled by ManagementObject itself.
        MyBase.New
        ' AutoCommit starts true in every constructor, so setters write through to WMI until
        ' it is switched off.
        Me.AutoCommitProp = true
        isEmbedded = false
        ' During construction curObj is still Nothing, so ManagementClassName falls back to
        ' the fixed class name and the path is compared against Win32_DeviceChangeEvent. A
        ' Nothing path skips the check and leaves the object unbound.
        if ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) = false)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' curObj aliases this same object, so property reads and writes through curObj act on
        ' the bound instance.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    '''<summary>
    '''Constructor allows user to bind to a particular instance
    '''</summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        Me.AutoCommitProp = true
        isEmbedded = false
        ' Nothing is assigned unless the check passes. A mismatch leaves the component with no
        ' object and throws.
        if (CheckIfProperClass(theObject) = true) then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
            Return
        End If
        Throw New System.ArgumentException("Class name does not match.")
    End Sub
    
    '''<summary>
    '''Constructor allows user to bind to the embedded object
    '''</summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        Me.AutoCommitProp = true
        isEmbedded = false
        ' The object must be of this class or derived from it before it is treated as
        ' embedded.
        if (CheckIfProperClass(theObject) = true) then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            ' isEmbedded is set only after the class check passes. Embedded instances never
            ' get PrivateLateBoundObject, so every Scope, Path and Put access is guarded by
            ' this flag.
            isEmbedded = true
            Return
        End If
        Throw New System.ArgumentException("Class name does not match.")
    End Sub
    
    '''<summary>
    '''This property returns the namespace of the WMI class.
    '''</summary>
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' This is fixed text and does not follow the namespace of the object actually
            ' bound.
            Return "root\CimV2"
        End Get
    End Property
    
    '''<summary>
    '''This property returns the class name of the WMI class.
    '''</summary>
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' The class name falls back to the fixed one when there is no object, the object
            ' has no class path, or __CLASS is empty.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing)  _
                        AndAlso (Not (curObj.ClassPath) Is Nothing) Then
                strRet = CType(curObj("__CLASS"),String)
                If ((strRet Is Nothing)  _
                            OrElse (strRet = String.Empty)) Then
                    strRet = CreatedClassName
                End If
            End If
            Return strRet
        End Get
    End Property
    
    '''<summary>
    '''Property returns the WMI system properties of the object.
    '''</summary>
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    '''<summary>
    '''Property points to the WMI object
    '''</summary>
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property
    
    '''<summary>
    '''Property to set/get the scope for the instance.
    '''</summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope. The getter returns Nothing and the setter
            ' ignores the value without error.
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
    
    '''<summary>
    '''Declares whether the use should commit changes
    '''</summary>
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    '''<summary>
    '''Property to allow user specify the WMI path of the class in the namespace.
    '''</summary>
    <BrowsableAttribute(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' Embedded objects have no path, so the getter returns Nothing and the setter does
            ' nothing.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' A new path must name this class or a subclass before it replaces the current
                ' one. A mismatch throws and leaves the old path in place.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    '''<summary>
    '''Static property to hold the namespace of added WMI class
    '''</summary>
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    '''<summary>
    '''Property to indicate the WMI property is Nothing
    '''</summary>
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsEventTypeNull() As Boolean
        Get
            If (curObj("EventType") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''The EventType property indicates what type of device change notification event has 
    '''occurred.
    '''</summary>
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The EventType property indicates what type of device change notification even"& _ 
        "t has occurred.")>  _
    Public ReadOnly Property EventType() As EventTypeValues
        Get
            ' A missing value and a stored 0 both come back as INVALID_ENUM_VALUE, and only
            ' IsEventTypeNull tells them apart. CType does not validate, so an integer outside
            ' 0 to 4 comes back as an undefined enum value rather than an error.
            If (curObj("EventType") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),EventTypeValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("EventType")),EventTypeValues)
            End If
        End Get
    End Property
    
    '''<summary>
    '''Gets or sets the WMI property SECURITY_DESCRIPTOR.
    '''</summary>
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property SECURITY_DESCRIPTOR() As Byte()
        Get
            Return CType(curObj("SECURITY_DESCRIPTOR"),Byte())
        End Get
        Set
            ' The value is written to curObj first. It reaches WMI only when this wraps a
            ' bound object and AutoCommit is on. Otherwise it stays local until CommitObject
            ' is called, or for ever if embedded.
            curObj("SECURITY_DESCRIPTOR") = value
            If ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    '''<summary>
    '''Property to indicate the WMI property is Nothing
    '''</summary>
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsTIME_CREATEDNull() As Boolean
        Get
            If (curObj("TIME_CREATED") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<summary>
    '''Gets or sets the WMI property TIME_CREATED.
    '''</summary>
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public Property TIME_CREATED() As ULong
        Get
            ' A null value reads as 0, so use IsTIME_CREATEDNull to tell the two apart.
            ' DirectCast requires the boxed value to be exactly ULong, which is how
            ' System.Management returns WMI uint64.
            If (curObj("TIME_CREATED") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return DirectCast(curObj("TIME_CREATED"),ULong)
            End If
        End Get
        Set
            ' Follows the same commit rule as the other setters: Put runs only when bound and
            ' AutoCommit is true.
            curObj("TIME_CREATED") = value
            If ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    '''<summary>
    '''Private method to check whether a path is proper for this class
    '''</summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' Fast path that compares only the class name in the path. Otherwise an object is
        ' bound to the path and its __CLASS and __DERIVATION are inspected, which accepts
        ' paths to subclasses.
        if ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    '''<summary>
    '''Private method to check whether a object is proper for this class
    '''</summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        Dim Derivation As Array
        Dim Idx As Integer
        ' Accepts either an exact class match or an object whose __DERIVATION lists this class
        ' among its ancestors, so instances of subclasses also pass. All comparisons ignore
        ' case and use the invariant culture.
        if ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION holds the ancestor class names. For example, a subclass whose list
            ' contains Win32_DeviceChangeEvent at any index returns true.
            Derivation = CType(theObj("__DERIVATION"),Array)
            if ((Not (Derivation) Is Nothing)) Then
                Idx = 0
                Do While (Idx < Derivation.Length)
                    if ((String.Compare(CType(Derivation.GetValue(Idx),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
                        Return true
                    End If
                    Idx = (Idx + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    '''<summary>
    '''Returns value to inform CodeDOM serializer should serialize/persist the property.
    '''</summary>
    Private Function ShouldSerializeEventType() As Boolean
        ' Designers find ShouldSerializeXxx and ResetXxx methods by name through reflection,
        ' including private ones, so these names must match the property names exactly.
        If (Me.IsEventTypeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    '''<summary>
    '''Resets to the DEFAULT value to let the CodeDOM serializer know the property value 
    '''should be serialized/persisted.
    '''</summary>
    Private Sub ResetSECURITY_DESCRIPTOR()
        ' Clearing to Nothing makes the WMI property null. It is committed under the same rule
        ' as the setter.
        curObj("SECURITY_DESCRIPTOR") = Nothing
        If ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    '''<summary>
    '''Returns value to inform CodeDOM serializer should serialize/persist the property.
    '''</summary>
    Private Function ShouldSerializeTIME_CREATED() As Boolean
        If (Me.IsTIME_CREATEDNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    '''<summary>
    '''Resets to the DEFAULT value to let the CodeDOM serializer know the property value 
    '''should be serialized/persisted.
    '''</summary>
    Private Sub ResetTIME_CREATED()
        curObj("TIME_CREATED") = Nothing
        If ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    '''<summary>
    '''This member explicitly user to commits the object.
    '''</summary>
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' Embedded objects have nothing to commit, so this does nothing for them. Use it after
        ' turning AutoCommit off to push pending changes.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    '''<summary>
    '''Private method to to construct the path of WMI class
    '''</summary>
    Private Shared Function ConstructPath() As String
        Return "root\CimV2:Win32_DeviceChangeEvent"
    End Function
    
    '''<summary>
    '''Method enumerates the instances of this classes
    '''</summary>
    Public Shared Function [GetInstances]() As DeviceChangeEventCollection
        ' The typed Nothing arguments pick the (scope, EnumerationOptions) overload. A bare
        ' Nothing would also fit the (scope, condition) and (scope, selectedProperties)
        ' overloads and could not be resolved.
        Return [GetInstances](CType(Nothing,System.Management.ManagementScope), CType(Nothing,EnumerationOptions))
    End Function
    
    '''<summary>
    '''Method enumerates the instances of this classes
    '''</summary>
    Public Shared Function [GetInstances](ByVal condition As String) As DeviceChangeEventCollection
        Return [GetInstances](Nothing, condition, Nothing)
    End Function
    
    '''<summary>
    '''Method enumerates the instances of this classes
    '''</summary>
    Public Shared Function [GetInstances](ByVal selectedProperties As String()) As DeviceChangeEventCollection
        Return [GetInstances](Nothing, Nothing, selectedProperties)
    End Function
    
    '''<summary>
    '''Method enumerates the instances of this classes
    '''</summary>
    Public Shared Function [GetInstances](ByVal condition As String, ByVal selectedProperties As String()) As DeviceChangeEventCollection
        Return [GetInstances](Nothing, condition, selectedProperties)
    End Function
    
    '''<summary>
    '''Method enumerates the instance
    '''</summary>
    Public Shared Function [GetInstances](ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As EnumerationOptions) As DeviceChangeEventCollection
        ' The scope is resolved in this order: the argument, then the shared StaticScope, then
        ' a new scope on root\CimV2. StaticScope is shared by every caller in the process.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath
        mgmtPath.ClassName = "Win32_DeviceChangeEvent"
        mgmtPath.NamespacePath = "root\CimV2"
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' EnsureLocatable is set only on the default options, so that returned objects carry
        ' their path. Options passed in by a caller are used unchanged.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New DeviceChangeEventCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    '''<summary>
    '''Method enumerates the instances of the class
    '''</summary>
    Public Shared Function [GetInstances](ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As DeviceChangeEventCollection
        Return [GetInstances](mgmtScope, condition, Nothing)
    End Function
    
    '''<summary>
    '''Method enumerates the instances of the class
    '''</summary>
    Public Shared Function [GetInstances](ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties As String()) As DeviceChangeEventCollection
        Return [GetInstances](mgmtScope, Nothing, selectedProperties)
    End Function
    
    '''<summary>
    '''Method enumerates the instances of the class
    '''</summary>
    Public Shared Function [GetInstances](ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As DeviceChangeEventCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' A Nothing condition or property list selects every instance and every property. The
        ' condition is a WQL WHERE clause text and is passed through without checking.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_DeviceChangeEvent", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        ' Any caller-chosen enumeration options are not accepted here, so EnsureLocatable is
        ' always on for this overload.
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New DeviceChangeEventCollection(ObjectSearcher.Get)
    End Function
    
    '''<summary>
    '''Factory Method to create new instance
    '''</summary>
    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As DeviceChangeEvent
        ' Unlike the instance constructors, this uses StaticScope when it is set. The class
        ' path is relative, so the namespace comes from the scope.
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        ' CreateInstance yields a ManagementObject, so the bound, non-embedded constructor
        ' runs and AutoCommit starts true. Each property set then immediately calls Put.
        Return  New DeviceChangeEvent(New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing).CreateInstance)
    End Function
    
    '''<summary>
    '''Deletes the WMI object
    '''</summary>
    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        PrivateLateBoundObject.Delete
    End Sub
    
    '''<summary>
    '''Definition of enumerated type EventType.
    '''</summary>
    Public Enum EventTypeValues As Integer
        
        ''' <summary>
        ''' The getter casts the raw integer straight to this enum, so these numbers must match
        ''' the values WMI reports in EventType.
        ''' </summary>
        Configuration_Changed = 1
        
        Device_Arrival = 2
        
        Device_Removal = 3
        
        Docking = 4
        
        '''<summary>
        '''NULL enumerated value.
        '''</summary>
        INVALID_ENUM_VALUE = 0
    End Enum
    
    '''<summary>
    '''Represents the strongly typed collection of DeviceChangeEvent objects.
    '''</summary>
    Public Class DeviceChangeEventCollection
        Implements System.Collections.ICollection
        
        '''<summary>
        '''Holds the collection
        '''</summary>
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        '''<summary>
        '''Constructor disables the use of any default.
        '''</summary>
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub
        
        '''<summary>
        '''Returns count of elements is collection.
        '''</summary>
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property
        
        '''<summary>
        '''Gets a value indicating whether access to a collection is synchronized.
        '''</summary>
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        
        '''<summary>
        '''Gets an object that can be used to synchronize access to the collection.
        '''</summary>
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property
        
        '''<summary>
        '''CopyTo method.
        '''</summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            Dim nCtr As Integer
            ' The raw ManagementObject items are copied in first and then replaced by
            ' wrappers. The array's element type must therefore accept both ManagementObject
            ' and DeviceChangeEvent, for example Object().
            ObjectCollection.CopyTo(array, index)
            nCtr = index
            Do While (nCtr < (index + ObjectCollection.Count))
                array.SetValue(New DeviceChangeEvent(CType(array.GetValue(nCtr),System.Management.ManagementObject)), nCtr)
                nCtr = (nCtr + 1)
            Loop
        End Sub
        
        '''<summary>
        '''GetEnumerator method.
        '''</summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Items are wrapped lazily as the enumeration advances. Nothing is converted up
            ' front.
            Return New DeviceChangeEventCollection.DeviceChangeEventEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        '''<summary>
        '''Represents the strongly typed enumerator for collection of DeviceChangeEvent objects.
        '''</summary>
        Public Class DeviceChangeEventEnumerator
            Implements System.Collections.IEnumerator
            
            '''<summary>
            '''Holds the collection
            '''</summary>
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            '''<summary>
            '''Constructor disables the use of any default.
            '''</summary>
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub
            
            '''<summary>
            '''Gets the DeviceChangeEvent typed current element form the collection.
            '''</summary>
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new DeviceChangeEvent wrapper is built on every read of Current, so
                    ' two reads give two different wrapper objects.
                    Return New DeviceChangeEvent(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            '''<summary>
            '''Moves to the next element.
            '''</summary>
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function
            
            '''<summary>
            '''Moves to the first element
            '''</summary>
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '''<summary>
    '''TypeConverter to handle null values for ValueType properties
    '''</summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            ' The framework supplies the property's type when it builds this converter from
            ' the TypeConverter attribute. Every other member delegates to that type's
            ' converter.
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar As System.Attribute()) As System.ComponentModel.PropertyDescriptorCollection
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

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When the property's ShouldSerialize method reports a null WMI value, an empty
            ' string is shown instead of the 0 the getter substitutes.
            If Not (context Is Nothing) AndAlso Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    '''<summary>
    '''Represents the WMI system properties of the object.
    '''</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        '''<summary>
        '''Holds the WMI object
        '''</summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        '''<summary>
        '''Constructor to hold the WMI object
        '''</summary>
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        '''<summary>
        '''Returns WMI object __GENUS
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' A missing value converts to 0 through CType. The system properties are read
                ' live from the wrapped object on every access.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        '''<summary>
        '''Returns WMI object __CLASS
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        '''<summary>
        '''Returns WMI object __SUPERCLASS
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        '''<summary>
        '''Returns WMI object __DYNASTY
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        '''<summary>
        '''Returns WMI object __RELPATH
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        '''<summary>
        '''Returns WMI object __PROPERTY_COUNT
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        '''<summary>
        '''Returns WMI object __DERIVATION
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' A missing __DERIVATION yields Nothing rather than an empty array.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        '''<summary>
        '''Returns WMI object __SERVER
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        '''<summary>
        '''Returns WMI object __NAMESPACE
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        '''<summary>
        '''Returns WMI object __PATH
        '''</summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
End Class
