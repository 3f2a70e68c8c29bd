Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.TypeConverter
Imports System.Reflection



''' <summary>
''' Strongly typed wrapper over one Win32_ConnectionShare instance. It is bound either to a
''' ManagementObject, which supports Put and Delete, or to an embedded ManagementBaseObject,
''' which only supports reading.
''' </summary>
Public Class ConnectionShare
    Inherits System.ComponentModel.Component
    
    '''<summary>
    '''    Holds the system properties of the WMI object
    '''</summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    '''<summary>
    '''    The ManagementObject that is being bound
    '''</summary>
    Private PrivateLateBoundObject As ManagementObject
    
    '''<summary>
    '''    Determine if object will be committed immediatly after setting a property.
    '''</summary>
    Private AutoCommitProp As Boolean = true
    
    '''<summary>
    '''    ManagementBaseObject that is being bound when the object is embedded
    '''</summary>
    Private embeddedObj As ManagementBaseObject
    
    '''<summary>
    '''    Current ManagementBaseObject that is being used
    '''</summary>
    Private curObj As ManagementBaseObject
    
    '''<summary>
    '''    Determine if we are constructed from a ManagementObject or ManagementBaseObject
    '''</summary>
    Private isEmbedded As Boolean = false
    
    '''<summary>
    '''    Private variable to hold the namespace in which the class is contained.
    '''</summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    '''<summary>
    '''    Private variable to hold the name of the WMI class
    '''</summary>
    Private Shared CreatedClassName As String = "Win32_ConnectionShare"
    
    '''<summary>
    '''    Private static variable to hold the management scope that is used by the static methods
    '''</summary>
    Private Shared statMgmtScope As ManagementScope = Nothing 
    
    '''<summary>
    '''    Initializes a new instance of the ConnectionShare class.
    '''</summary>
    Public Sub New()
        ' Passing no path skips class validation and gives an unbound object that can be bound
        ' later through Path.
        Me.New(CType(Nothing,ManagementScope), CType(Nothing,ManagementPath), CType(Nothing,ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''    Initializes a new instance of the ConnectionShare class.
    '''</summary>
    Public Sub New(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
        ' The two key references are joined into a full object path in root\CimV2 before
        ' binding.
        Me.New(CType(Nothing,ManagementScope), New ManagementPath(ConnectionShare.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing,ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''    Initializes a new instance of the ConnectionShare class.
    '''</summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
        ' Same as the key-only overload, but the object is bound through the given scope.
        Me.New(mgmtScope, New ManagementPath(ConnectionShare.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing,ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''    Initializes a new instance of the ConnectionShare class.
    '''</summary>
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing,ManagementScope), path, getOptions)
    End Sub
    
    '''<summary>
    '''    Initializes a new instance of the ConnectionShare class.
    '''</summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing,ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''    Initializes a new instance of the ConnectionShare class.
    '''</summary>
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing,ManagementScope), path, CType(Nothing,ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''    Initializes a new instance of the ConnectionShare class.
    '''</summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        ' A Nothing path skips the class check and leaves an unbound ManagementObject. Any
        ' other path must name this class or one derived from it, or an ArgumentException is
        ' raised before anything is stored.
        If ((Not (path) Is Nothing)  _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        Me.PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    '''<summary>
    '''    Initializes a new instance of the ConnectionShare class.
    '''</summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        ' The object must be of this class or one derived from it. Otherwise an
        ' ArgumentException is raised and nothing is stored.
        If (Me.CheckIfProperClass(CType(theObject,ManagementBaseObject)) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '''<summary>
    '''    Initializes a new instance of the ConnectionShare class.
    '''</summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        If (Me.CheckIfProperClass(theObject) = true) Then
            ' An embedded object leaves PrivateLateBoundObject as Nothing. Scope, Path and
            ' CommitObject check isEmbedded so they never touch that field for an embedded
            ' object.
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '''<summary>
    '''    The current WMI namespace
    '''</summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' This is the class's fixed namespace. It does not reflect the scope the object
            ' was actually bound through.
            Return "root\CimV2"
        End Get
    End Property
    
    '''<summary>
    '''    The name of this WMI class
    '''</summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Until a constructor sets curObj this returns the fixed class name, so the class
            ' checks made during construction compare against "Win32_ConnectionShare". Once an
            ' object is bound, its own __CLASS value is used, falling back to the fixed name
            ' when that value is Nothing or empty.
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
    
    '''<summary>
    '''    The current ManagementSystemProperty that contains the properties of an WMI object
    '''</summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    '''<summary>
    '''    The current WMI object that is being encapsulated.  This will also works for 
    '''    embedded objects.
    '''</summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return Me.curObj
        End Get
    End Property
    
    '''<summary>
    '''    The ManagementScope path where the WMI object will be managed
    '''</summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded objects have no scope of their own, so the getter returns Nothing for
            ' them and the setter is ignored.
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
    
    '''<summary>
    '''    Determine if object will be committed immediatly after setting a property.
    '''</summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            ' Only the flag is stored here. No member of this class writes a property, so
            ' nothing reads it within this class.
            Me.AutoCommitProp = value
        End Set
    End Property
    
    '''<summary>
    '''    The ManagementPath of the WMI object
    '''</summary>
    <Browsable(true)>  _
    Public Property Path() As ManagementPath
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' For an embedded object the new path is silently dropped. Otherwise it is
            ' validated before assignment, so a rejected path leaves the old binding in place.
            If (Me.isEmbedded = false) Then
                ' The check runs with no scope or options. If the class name on the path does
                ' not match, binding therefore uses the default scope rather than this
                ' object's current one.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    '''<summary>
    '''    Static property to hold the management scope for the various static methods
    '''</summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            ' The change applies to all later static calls that are given no scope, including
            ' CreateInstance.
            statMgmtScope = value
        End Set
    End Property
    
    '''<summary>
    '''    A reference to the shared resource to which the connection was made.
    '''</summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Antecedent property references the shared resource to which the connection was made.")>  _
    Public ReadOnly Property Antecedent() As ManagementPath
        Get
            ' A new ManagementPath is built from the reference string on each read, so
            ' changing the returned path does not alter this object. Nothing is returned when
            ' the reference is null.
            If (Not (Me.curObj("Antecedent")) Is Nothing) Then
                Return New ManagementPath(Me.curObj("Antecedent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    '''<summary>
    '''    A reference to the connection that was made to the shared resource.
    '''</summary>
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Description("The Dependent property references the connection that was made to the shared resource.")>  _
    Public ReadOnly Property Dependent() As ManagementPath
        Get
            ' Same as Antecedent: a fresh ManagementPath on each read, or Nothing when the
            ' reference is null.
            If (Not (Me.curObj("Dependent")) Is Nothing) Then
                Return New ManagementPath(Me.curObj("Dependent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    '''<summary>
    '''    Private method to validate if the proper WMI object is fit when the path
    '''    is changed
    '''</summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' The class name on the path did not match, so the object is bound through the
            ' given scope and options and its __CLASS and __DERIVATION values decide. This can
            ' reach the WMI service, and a path naming a class derived from
            ' Win32_ConnectionShare is accepted.
            Return Me.CheckIfProperClass(CType(New ManagementObject(mgmtScope, path, OptionsParam),ManagementBaseObject))
        End If
    End Function
    
    '''<summary>
    '''    Private method to validate if the proper ManagementBaseObject is fit when the embedded
    '''    object is being bound to.
    '''</summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' Class names are compared case-insensitively with the invariant culture, so
        ' "win32_connectionshare" matches. If the object's own class differs, any ancestor
        ' listed in __DERIVATION with the expected name also counts as a match.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    '''<summary>
    '''    Saves the object to the WMI repository
    '''</summary>
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' Put is only called for objects created from a ManagementObject. For an embedded
        ' object this does nothing.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    '''<summary>
    '''    Private method to construct the path that can be used to bind to the WMI object
    '''</summary>
    Private Shared Function ConstructPath(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath) As String
        Dim strPath As String
        ' Both keys are references to other WMI objects and must not be Nothing, since
        ' ToString is called on each. The result has the form
        ' "root\CimV2:Win32_ConnectionShare.Antecedent=<antecedent path>,Dependent=<dependent
        ' path>", with each key value quoted and its backslashes and quotes escaped.
        strPath = "root\CimV2:Win32_ConnectionShare"
        strPath = (strPath + ".Antecedent="  _
                    + Chr(34) + keyAntecedent.ToString.Replace("\", "\\").Replace(Chr(34), "\" + Chr(34)) + Chr(34))
        strPath = (strPath + ",Dependent="  _
                    + Chr(34) + keyDependent.ToString.Replace("\", "\\").Replace(Chr(34), "\" + Chr(34)) + Chr(34))
        Return strPath
    End Function
    
    '''<summary>
    '''    Returns all instances of the WMI class.
    '''</summary>
    Public Overloads Shared Function GetInstances() As ConnectionShareCollection
        Return GetInstances(Nothing, CType(Nothing,EnumerationOptions))
    End Function
    
    ''' <summary>
    ''' The condition becomes the WHERE clause of a query on Win32_ConnectionShare, run through
    ''' the resolved scope.
    ''' </summary>
    Public Overloads Shared Function GetInstances(ByVal condition As String) As ConnectionShareCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    ''' <summary>
    ''' Only the listed properties are fetched. Members reading other properties of the returned
    ''' objects depend on what was selected.
    ''' </summary>
    Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As ConnectionShareCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ConnectionShareCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As ConnectionShareCollection
        ' Scope resolution order is the argument first, then StaticScope, then a new local
        ' scope on root\CimV2. StaticScope is shared by every caller of the static methods.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim clsObject As ManagementClass
        Dim pathObj As ManagementPath = New ManagementPath
        pathObj.ClassName = "Win32_ConnectionShare"
        pathObj.NamespacePath = "root\CimV2"
        clsObject = New ManagementClass(mgmtScope, pathObj, Nothing)
        ' EnsureLocatable is only forced when the caller passes no options. Caller-supplied
        ' options are used exactly as given.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        ' Instances are wrapped one by one as the collection is enumerated, not all at once
        ' here.
        Return New ConnectionShareCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As ConnectionShareCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As ConnectionShareCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ConnectionShareCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim enumOptions As EnumerationOptions
        ' A Nothing condition gives a query with no WHERE clause, and a Nothing property list
        ' selects all properties. The condition text is placed in the WHERE clause unchanged.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_ConnectionShare", condition, selectedProperties))
        ' Unlike the overload taking EnumerationOptions, this one always builds its own
        ' options with EnsureLocatable set, so callers cannot change enumeration behaviour
        ' here.
        enumOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New ConnectionShareCollection(ObjectSearcher.Get)
    End Function
    
    '''<summary>
    '''    Creates a new instance of the WMI class.
    '''</summary>
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As ConnectionShare
        Dim mgmtPath As ManagementPath
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        mgmtPath = New ManagementPath(CreatedClassName)
        ' The new instance exists only in memory. Nothing reaches the repository until
        ' CommitObject calls Put on it.
        Return New ConnectionShare(New ManagementClass(mgmtScope, mgmtPath, Nothing).CreateInstance)
    End Function
    
    '''<summary>
    '''    Deletes the WMI object.
    '''</summary>
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the instance named by the bound path from the WMI repository.
        Me.PrivateLateBoundObject.Delete
    End Sub

    '''<summary>
    '''    An enumeration of the WMI instanes that represents WMI objects.
    '''</summary>
    Public Class ConnectionShareCollection
        Inherits System.Object
        Implements ICollection
        
        '''<summary>
        '''    The private collection object
        '''</summary>
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(objCollection As ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count As Integer Implements ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized As Boolean Implements ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        ''' <summary>
        ''' The lock object is this wrapper, not the SyncRoot of the inner
        ''' ManagementObjectCollection.
        ''' </summary>
        Public ReadOnly Property SyncRoot As Object Implements ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property
        
        ''' <summary>
        ''' The inner collection first fills the array with raw ManagementObjects. Each slot is
        ''' then replaced by a ConnectionShare wrapper, so the array's element type must be able
        ''' to hold ConnectionShare values.
        ''' </summary>
        Public Sub CopyTo(array As Array, index As Integer) Implements ICollection.CopyTo
            Me.ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To (index + Me.ObjectCollection.Count) - 1
                array.SetValue(New ConnectionShare(CType(array.GetValue(nCtr),ManagementObject)), nCtr)
            Next
        End Sub
        
        '''<summary>
        '''    Returns an enumerator that can iterate through a collection.
        '''</summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New ConnectionShareEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        '''<summary>
        '''    Represent an enumerator of the collection
        '''</summary>
        Public Class ConnectionShareEnumerator
            Inherits Object
            Implements System.Collections.IEnumerator
            
            '''<summary>
            '''    The ManagementObjectCollection enumerator object
            '''</summary>
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is created, and its class checked, on every read of
                    ' Current. Two reads of the same position therefore give two distinct
                    ' ConnectionShare objects over one ManagementObject.
                    Return New ConnectionShare(CType(Me.ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '''<summary>
    '''    Type converter that delegates to the converter of a WMI value type
    '''</summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        '''<summary>
        '''    The internal TypeConverter from the base WMI object
        '''</summary>
        Private baseConverter As System.ComponentModel.TypeConverter
        
        '''<summary>
        '''    Initializes the converter from the converter of the given type
        '''</summary>
        Public Sub New(baseType As Type)
            MyBase.New
            ' The base converter is looked up once here and used for every later call.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, srcType As Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function CreateInstance(context As ITypeDescriptorContext, dictionary As IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overrides Function GetCreateInstanceSupported(context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overrides Function GetProperties(context As ITypeDescriptorContext, value As Object, attributeVar() As Attribute) As PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overrides Function GetPropertiesSupported(context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As Type) As Object
            ' When a descriptor context reports that the value should not be serialized, an
            ' empty string is shown instead of the converted value. Without a context,
            ' conversion always goes to the base converter.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    '''<summary>
    '''    Summary of ManagementSystemProperties.
    '''</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        '''<summary>
        '''    Private property to hold the ManagementBaseObject of which represents the WMI object
        '''</summary>
        Private PrivateLateBoundObject As ManagementBaseObject
        
        '''<summary>
        '''    Default constructor
        '''</summary>
        Public Sub New(ManagedObject As ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        '''<summary>
        '''    Gets the decorated genus of the ManagementBaseObject
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property [GENUS] As Integer
            Get
                ' System properties are read from the wrapped object on each access and never
                ' cached. A missing __GENUS or __PROPERTY_COUNT converts to 0, because CType
                ' of Nothing to Integer gives 0.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        '''<summary>
        '''    Gets the decorated class name of the ManagementBaseObject
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS] As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        '''<summary>
        '''    Gets the decorated superclass name of the ManagementBaseObject
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property [SUPERCLASS] As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        '''<summary>
        '''    Gets the decorated dynasty of the ManagementBaseObject
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property [DYNASTY] As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        '''<summary>
        '''    Gets the decorated relative path of the ManagementBaseObject
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property [RELPATH] As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        '''<summary>
        '''    Gets the decorated property count of the ManagementBaseObject
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property [PROPERTY_COUNT] As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        '''<summary>
        '''    Gets the decorated derivation of the ManagementBaseObject
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property [DERIVATION] As String()
            Get
                ' The ancestor class names, in the same order the class check walks them.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        '''<summary>
        '''    Gets the decorated server of the ManagementBaseObject
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property [SERVER] As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        '''<summary>
        '''    Gets the decorated namespace of the ManagementBaseObject
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE] As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        '''<summary>
        '''    Gets the decorated path of the ManagementBaseObject
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property [PATH] As String
            Get
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
