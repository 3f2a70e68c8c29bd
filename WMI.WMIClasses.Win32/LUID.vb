' Wraps one WMI Win32_LUID object from the root\CimV2 namespace as a designer-friendly component,
' exposing its HighPart and LowPart values and its WMI system properties. An instance is either
' bound, holding a ManagementObject reached by path or passed in, or embedded, holding a plain
' ManagementBaseObject. A bound instance supports Scope, Path, CommitObject and Delete; on an
' embedded one, Scope and Path read as Nothing, their setters do nothing, and CommitObject does
' nothing. curObj points at whichever object is held, and every data property is read through it.
' Shared GetInstances overloads query WMI and return a LUIDCollection that wraps each result in a
' new LUID only as it is enumerated or copied. CreateInstance builds an unsaved instance, and the
' shared StaticScope, when set, replaces the default scope for these shared calls whenever no
' scope is passed.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.Globalization


Public Class LUID
    Inherits System.ComponentModel.Component
    
    '*** WMI Path/Scope properties, to set WMI path information for the class
    Private PrivateSystemProperties As ManagementSystemProperties
    
    'the class can be directly tied to a ManagementObject instance through
    'the "embedded" LateBoundObject and PrivateSystemProperties member variables
    Private PrivateLateBoundObject As ManagementObject
    
    'member variable to store AutoCommit information
    Private AutoCommitProp As Boolean
    
    'Variable to hold the "embedded" WMI object
    Private embeddedObj As ManagementBaseObject
    
    'Variable containing a reference either to the "embedded" WMI object or 
    'the WMI object originally passed into the constructor
    Private curObj As ManagementBaseObject
    
    'Flag indicating how the class was initialized - either from an existing 
    'WMI object (Put/Get/Enum), or standalone via a "new" call, designed to 
    'construct an object that can be Put() to create a new WMI instance.
    Private isEmbedded As Boolean
    
    'Static variables used for the constructed class's WMI Class Name
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' ManagementClassName falls back to this name, so every class check compares against
    ''' Win32_LUID until curObj holds an object with a non-empty __CLASS of its own.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_LUID"
    
    'Static member that can be used to set an 
    'explicit scope to bind all the objects to...
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    '*** Constructors ******************************************************
    
    '*** Standard constructor that initializes path information
    Public Sub New()
        ' Builds an unbound wrapper with no path; because path is Nothing, the constructor below
        ' skips the class check entirely.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    '*** Any other constructor that exposes a ManagementPath to "point" to the WMI object *****
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub
    
    ''' <summary>
    ''' Routes to the three-argument constructor with default get options, so the class check and
    ''' binding rules there apply unchanged.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Every path-based overload ends here: it validates the class, then creates the
    ''' ManagementObject that becomes both PrivateLateBoundObject and curObj.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        ' The check runs before curObj is assigned, so ManagementClassName still yields Win32_LUID
        ' at this point and the path is compared against that name.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) = false)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        ' The ManagementObject is created from the path without fetching it; System.Management
        ' retrieves the object from WMI on first property access, so an unreachable path can
        ' surface only when a property is first read.
        Me.PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        ' The system-properties view shares this same ManagementObject, so it reflects whatever
        ' the object holds after binding.
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    '*** Constructor that allows initialization from an existing object
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        ' Accepts the object when its __CLASS, or any entry of its __DERIVATION, equals Win32_LUID
        ' ignoring case, so instances of derived classes are accepted too.
        If (CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '*** constructor that allows "initialization" from an existing object (Used internally for Get(), Enum, etc.) ********
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        ' Same class rule as the ManagementObject constructor, applied to a plain base object such
        ' as an embedded value or a query result.
        If (CheckIfProperClass(theObject) = true) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            ' Embedded mode leaves PrivateLateBoundObject unset; Scope, Path and CommitObject test
            ' isEmbedded so that they never touch it.
            Me.isEmbedded = true
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '*** Property for accessing full namespace of WMi object... cannot be set ****************
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Fixed text, independent of the object held and of any scope the caller set.
            Return "root\CimV2"
        End Get
    End Property
    
    '*** Property for getting the WMI class name of the represented object
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            ' The live object's __CLASS is used only when curObj exists and has a ClassPath;
            ' wrapping a derived-class instance therefore reports the derived name here.
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    strRet = CType(Me.curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        ' A null or empty __CLASS falls back to Win32_LUID, so this property never
                        ' returns Nothing or an empty string.
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    '*** Property for getting the Class Properties, not associated with the CIM Model
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    '*** Property for getting the Lateobject and it represaents the objects properties ****************
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Returns the bound ManagementObject or the embedded object, whichever the constructor
            ' stored in curObj.
            Return Me.curObj
        End Get
    End Property
    
    '*** Property for setting or getting the Scope, Scope determines where the management call is going to be directed
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
            ' Only a bound instance has a ManagementObject with a scope; an embedded one reports
            ' Nothing.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Setting the scope on an embedded instance is silently ignored.
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    '*** Property for setting or getting the autocommitproperty ****************
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    '*** Property for setting or getting the ManagmentsPath which represents the unique path to the instance ****************
    <Browsable(true)>  _
    Public Property Path() As ManagementPath
        Get
            ' As with Scope, an embedded instance has no path of its own and reports Nothing.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' A new path must name Win32_LUID or a class derived from it; when the path's
                ' ClassName alone does not match, the check fetches the object from WMI using the
                ' path's own namespace and default options before deciding.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    '*** Static Scope property, allows specified a default scope for the call 
    '*** used to set or get the static scope
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' Shared by every LUID call in the process; GetInstances and CreateInstance read it
            ' whenever no scope is passed.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    '*** Flag when HighPart is equal to NULL ********************************************
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsHighPartNull() As Boolean
        Get
            ' Distinguishes a missing WMI value from a real 0, since HighPart returns 0 for both.
            If (Me.curObj("HighPart") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '*** Property for getting the HighPart value of the LUID object ************
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(LUID.WMIValueTypeConverter)),  _
     Description("Specifies the most significant bits of the LUID.")>  _
    Public ReadOnly Property HighPart() As UInteger
        Get
            ' A missing value reads as 0 rather than throwing; check IsHighPartNull to tell the
            ' two cases apart.
            If (Me.curObj("HighPart") Is Nothing) Then
                Return CType(0,UInteger)
            End If
            ' DirectCast requires the boxed value to be exactly UInteger, which is how
            ' System.Management returns WMI uint32 values.
            Return DirectCast(Me.curObj("HighPart"),UInteger)
        End Get
    End Property
    
    '*** Flag when LowPart is equal to NULL ********************************************
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsLowPartNull() As Boolean
        Get
            ' Same null test as IsHighPartNull, for the LowPart value.
            If (Me.curObj("LowPart") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '*** Property for getting the LowPart value of the LUID object ************
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(LUID.WMIValueTypeConverter)),  _
     Description("Specifies the least significant bits of the LUID.")>  _
    Public ReadOnly Property LowPart() As UInteger
        Get
            ' As with HighPart, a missing value reads as 0, and IsLowPartNull tells the cases
            ' apart.
            If (Me.curObj("LowPart") Is Nothing) Then
                Return CType(0,UInteger)
            End If
            Return DirectCast(Me.curObj("LowPart"),UInteger)
        End Get
    End Property
    
    '*** helper function for Get, enum, and standalone "new" operations, made private rather than Public Shared to simplify interface
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' Fast path: when the path names the class, compared ignoring case under the invariant
        ' culture, no WMI call is made; for example, "win32_luid" matches.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Slow path: binds a temporary ManagementObject to the path and checks its fetched
            ' __CLASS and __DERIVATION, which needs a WMI round trip.
            Return Me.CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    '*** helper function for Get, enum, and standalone "new" operations, made private rather than Public Shared to simplify interface
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' Direct match on the object's own __CLASS comes first.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists the ancestor classes; for example, an object with __CLASS "X" and
            ' derivation {"Win32_LUID"} passes at index 0 of the loop.
            Dim propValue As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (propValue) Is Nothing) Then
                Dim num As Integer = 0
                num = 0
                Do While (num < propValue.Length)
                    If (String.Compare(CType(propValue.GetValue(num),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    num = (num + 1)
                Loop
            End If
        End If
        ' Reached when neither __CLASS nor any ancestor in __DERIVATION names the expected class.
        Return false
    End Function
    
    '*** helper functions for the WMI property metadata persistence -- do not call directly!
    Private Function ShouldSerializeHighPart() As Boolean
        ' Found by the component model's ShouldSerialize naming convention for HighPart;
        ' WMIValueTypeConverter relies on it to show a missing value as blank.
        If (Me.IsHighPartNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    '*** helper functions for the WMI property metadata persistence -- do not call directly!
    Private Function ShouldSerializeLowPart() As Boolean
        ' Same convention for LowPart: false exactly when the WMI value is missing.
        If (Me.IsLowPartNull = false) Then
            Return true
        Else
            Return false
        End If
    End Function
    
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' Writes the bound object to WMI with Put; this is the step that turns an instance from
        ' CreateInstance into a stored one.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    '*** factored construct path helper method. 
    Private Shared Function ConstructPath() As String
        ' Namespace and class joined by a colon, the same pair that GetInstances and
        ' CreateInstance use separately.
        Return "root\CimV2:Win32_LUID"
    End Function
    
    '*** Public static method wrappers for enumerations...
    Public Shared Function GetInstances() As LUIDCollection
        ' With no scope and no options, the overload below picks the scope and builds locatable
        ' enumeration options.
        Return LUID.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    ''' <summary>
    ''' The condition and property-list overloads all route to the searcher-based overload rather
    ''' than to class enumeration.
    ''' </summary>
    Public Shared Function GetInstances(ByVal condition As String) As LUIDCollection
        Return LUID.GetInstances(CType(Nothing, ManagementScope), condition, CType(Nothing, String()))
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As LUIDCollection
        Return LUID.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, String), selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As LUIDCollection
        Return LUID.GetInstances(CType(Nothing, ManagementScope), condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As LUIDCollection
        ' Scope precedence: an explicit argument first, then StaticScope, then a new scope on
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (LUID.statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = LUID.statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath
        pathObj.ClassName = "Win32_LUID"
        pathObj.NamespacePath = "root\CimV2"
        ' Enumerates through the class object, so all instances of Win32_LUID in that scope are
        ' returned.
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, CType(Nothing, ObjectGetOptions))
        ' Caller-supplied options are used exactly as given, so EnsureLocatable is forced only
        ' when no options are passed.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            ' Locatable results carry non-null __PATH, __RELPATH and __SERVER, which the
            ' SystemProperties view exposes.
            enumOptions.EnsureLocatable = true
        End If
        Return New LUIDCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As LUIDCollection
        Return LUID.GetInstances(mgmtScope, condition, CType(Nothing, String()))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As LUIDCollection
        Return LUID.GetInstances(mgmtScope, CType(Nothing, String), selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As LUIDCollection
        ' Same scope precedence as the enumeration overload above.
        If (mgmtScope Is Nothing) Then
            If (LUID.statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = LUID.statMgmtScope
            End If
        End If
        ' SelectQuery forms a WQL select on Win32_LUID; a Nothing condition adds no WHERE clause,
        ' and Nothing selectedProperties selects every property.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_LUID", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        ' Unlike the class-enumeration overload, this overload always sets locatable options and
        ' accepts no options from the caller.
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New LUIDCollection(ObjectSearcher.Get)
    End Function
    
    '*** Factory method for creating a new WMI instance of this class in the default or ******
    '*** static scope; the new instance is returned wrapped in a LUID object ****************
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As LUID
        Dim tmpClassPath As ManagementPath = Nothing
        Dim tmpScope As ManagementScope = Nothing
        ' Same scope precedence as GetInstances, except that no explicit scope can be passed here.
        If (statMgmtScope Is Nothing) Then
            tmpScope = New ManagementScope
            tmpScope.Path.NamespacePath = LUID.CreatedWmiNamespace
        Else
            tmpScope = LUID.statMgmtScope
        End If
        tmpClassPath = New ManagementPath(LUID.CreatedClassName)
        Dim tmpClass As ManagementClass = New ManagementClass(tmpScope, tmpClassPath, CType(Nothing, ObjectGetOptions))
        ' The new instance lives only in memory. Nothing exists in WMI until CommitObject puts
        ' it.
        ' The ManagementObject constructor runs the class check against the fresh instance's
        ' __CLASS.
        Return New LUID(tmpClass.CreateInstance)
    End Function
    
    '*** Function for Deleting the Instance ****************************************
    <Browsable(true)>  _
    Public Sub Delete()
        ' Acts on PrivateLateBoundObject, which only the path-based and ManagementObject
        ' constructors set.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    '*** Class for holding a collection of LUID objects and provides a mechanism for enumeration
    Public Class LUIDCollection
        Implements System.Collections.ICollection
        
        ''' <summary>
        ''' Holds the raw query results; each element is wrapped in a LUID only when it is read
        ''' through the enumerator or CopyTo.
        ''' </summary>
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                ' Taken directly from the underlying result collection.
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
                ' The wrapper itself serves as the lock object, not the underlying collection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Two phases: the raw ManagementObjects are copied first, then each copied slot is
            ' replaced in place by a LUID; for index 2 and 3 results, slots 2, 3 and 4 end up
            ' holding LUID wrappers.
            Me.ObjectCollection.CopyTo(array, index)
            Dim I As Integer
            I = index
            Do While (I < (index + Me.ObjectCollection.Count))
                ' Because each slot first holds a ManagementObject and then a LUID, the target
                ' array must accept both types, as an Object array does.
                array.SetValue(New LUID(CType(array.GetValue(I),ManagementObject)), I)
                I = (I + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Wraps the underlying enumerator so that callers iterating in For Each receive LUID
            ' objects.
            Return New LUIDEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        Public Class LUIDEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Builds a new LUID on every read, so two reads of Current give separate
                    ' wrappers over the same ManagementObject.
                    Return New LUID(CType(Me.ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Advancing and resetting go straight to the underlying enumerator; no state of
                ' its own is kept here.
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '*** TypeConverter to handle null values for ValueType Properties
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        ''' <summary>
        ''' The standard converter for the property's type, to which every operation except
        ''' ConvertTo is delegated unchanged.
        ''' </summary>
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            ' The component model passes the declared property type, UInteger for HighPart and
            ' LowPart, so the standard UInteger converter is used.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overloads Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overloads Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overloads Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' ShouldSerializeValue reaches ShouldSerializeHighPart or ShouldSerializeLowPart, so a
            ' missing WMI value displays as an empty string instead of the 0 the getter returns.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            ' Values that are present convert normally through the standard converter.
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    '*** Embedded class to represent WMI system Properties
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' References the same object the owning LUID reads from, so these values follow that
        ''' object.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject
        
        ''' <summary>
        ''' Takes the object by reference rather than copying it, so binding or refreshing the
        ''' owner's object shows up here.
        ''' </summary>
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Reads the __GENUS system property and converts it with CType to Integer.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                ' The object's own class name; for a derived-class instance this differs from
                ' Win32_LUID.
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Ancestor class names, the same array that CheckIfProperClass searches.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                ' Non-null for locatable objects, which the EnsureLocatable setting in
                ' GetInstances requests.
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' Full object path; like __RELPATH and __SERVER, it is filled in for the locatable
                ' results that GetInstances requests.
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
