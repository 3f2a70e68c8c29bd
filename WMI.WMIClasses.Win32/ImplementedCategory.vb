Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Collections
Imports System.Globalization
Imports System.Management


''' <summary>
''' Wraps one WMI record that links a COM class to a component category. It is either bound to a
''' path and writable through Put and Delete, or an embedded object that is read only.
''' </summary>
Public Class ImplementedCategory
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Built over the same object as curObj, so its values follow that object.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    'Private WMI object that this class wraps
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    Private AutoCommitProp As Boolean = true
    
    'Private variable to hold the embedded property representing the instance.
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Whichever of the standalone or embedded object is in use. All property reads go through this
    ''' field.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Set only by the embedded-object constructor and never cleared.
    ''' </summary>
    Private isEmbedded As Boolean = false
    
    'The WMI namespace of the class that represents this managed object.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    'The name of the WMI class that represents this managed object.
    Private Shared CreatedClassName As String = "Win32_ImplementedCategory"
    
    'The static variable determining the scope of all the objects created of this class unless
    'Scope is explicitly assigned to a ManagementObject created.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    'Overload #1: Constructing a generic object. 
    Public Sub New()
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Overload #2: Accepts a path as a direct parameter
    '/// <param name="keyCategory">The Category reference represents the component category being used by the COM class.</param>
    '/// <param name="keyComponent">The Component reference represents the COM class using the associated category.</param>
    Public Sub New(ByVal keyCategory As ManagementPath, ByVal keyComponent As ManagementPath)
        ' The keys are inserted as their path text, neither quoted nor escaped, so each must
        ' already be in valid path form.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ImplementedCategory.ConstructPath(keyCategory, keyComponent)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Overload #3: Accepts scope as a direct parameter
    '/// <param name="mgmtScope">The scope within which the management object is created.</param>
    '/// <param name="keyCategory">The Category reference represents the component category being used by the COM class.</param>
    '/// <param name="keyComponent">The Component reference represents the COM class using the associated category.</param>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyCategory As ManagementPath, ByVal keyComponent As ManagementPath)
        ' The built path carries root\CimV2 even when a different scope is passed here.
        Me.New(mgmtScope, New ManagementPath(ImplementedCategory.ConstructPath(keyCategory, keyComponent)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Overload #4: Accepts path and getOptions as direct parameters
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub
    
    'Overload #5: Accepts scope and path as parameters
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Overload #6: Accepts path as a parameter
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    'Overload #7: Most complex constructor that allows setting all properties
    'of this object
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        ' A Nothing path skips the class check, so the parameterless constructor yields an unbound
        ' object that has no record behind it yet.
        If (Not (path) Is Nothing) Then
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' Every property getter reads through curObj. For a standalone record it is the same
        ' object that Put and Delete act on.
        curObj = PrivateLateBoundObject
    End Sub
    
    'Constructor to create an instance where a ManagementObject is available. This is used
    'internally only. This allows the class to thinly wrap a ManagementObject.
    Public Sub New(ByVal theObject As ManagementObject)
        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    'Constructor to create an instance where a management object is embedded.
    Public Sub New(ByVal theObject As ManagementBaseObject)
        ' An embedded object never sets PrivateLateBoundObject. Scope, Path and CommitObject test
        ' isEmbedded for that reason, and they return Nothing or do nothing instead of touching
        ' the missing object.
        If (CheckIfProperClass(theObject) = True) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '/// <value>The WMI namespace of the class represented by this managed object.
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A fixed value that does not follow the scope the object was actually bound with.
            Return "root\CimV2"
        End Get
    End Property
    
    '
    ' The ManagementClassName property is added for the purpose of being able
    ' to specify it on the designer. This property is identical to the ClassName
    ' property available in the base class. However, the ClassName property is
    ' not browsable and thus cannot be bound on the designer.
    '
    '/// <value>The name of the WMI class represented by this managed object.
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Reports the class of the wrapped instance, so a derived class reports its own name.
            ' It falls back to the fixed name when there is no object yet, when the object has no
            ' class path, or when __CLASS is empty.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    '/// Property that allows direct access to a particular system property.
    '/// This property is strongly typed.
    '/// <value>Returns an object that contains all system properties for the object.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    '/// <value>Returns contained ManagementBaseObject.
    <BrowsableAttribute(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property
    
    '/// <value>Set and get the scope in which to search for instances of the
    '/// associated WMI object.</value>
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope of their own, so Nothing is returned for them.
            If (isEmbedded <> true) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Ignored for embedded objects, which are not bound to any scope.
            If (isEmbedded <> true) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    '/// <value>Set and get the auto commit flag for this object. If this flag is set
    '/// to true, then the changes made to the object are automatically committed to
    '/// the WMI.</value>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(false)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    '/// <value>Set and get the ManagementPath of the associated WMI object.</value>
    <BrowsableAttribute(true)>  _
    Public Property Path() As ManagementPath
        Get
            ' Embedded objects have no path of their own, so Nothing is returned for them.
            If (isEmbedded <> true) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Validated against the currently wrapped class before it is applied. The value is
            ' ignored for embedded objects.
            If (isEmbedded <> true) Then
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    '/// <value>Static scope means that it is shared across all instances of a class.
    '/// This property sets the static scope used to manage 
    '/// object that does not identify any specific server and namespace in its path.
    '/// If set, it is used as the scope for all instances created without explicitly
    '/// specifying a path, a scope or an enumerator.
    <BrowsableAttribute(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            ' Shared by every instance in the AppDomain and used by all later GetInstances and
            ' CreateInstance calls that get no scope. No locking guards it.
            statMgmtScope = value
        End Set
    End Property
    
    '/// <summary>
    '/// The Category reference represents the component category being used by the COM class.
    '/// </summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("The Category reference represents the component category being used by the COM class."),  _
     BrowsableAttribute(true)>  _
    Public ReadOnly Property Category() As ManagementPath
        Get
            ' Returns a new ManagementPath on every call. Nothing is returned when the key is
            ' null, for example when it was not among the selected properties.
            If (Not (curObj("Category")) Is Nothing) Then
                Return New ManagementPath(curObj("Category").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    '/// <summary>
    '/// <para>The Component reference represents the COM class using the associated category.</para>
    '/// </summary>
    <DescriptionAttribute("The Component reference represents the COM class using the associated category."),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     BrowsableAttribute(true)>  _
    Public ReadOnly Property Component() As ManagementPath
        Get
            ' Returns a new ManagementPath on every call, or Nothing when the key is null.
            If (Not (curObj("Component")) Is Nothing) Then
                Return New ManagementPath(curObj("Component").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    '/// <summary>
    '/// Helper function to build the object path.
    '/// <param name="keyCategory">The Category reference represents the component category being used by the COM class.</param>
    '/// <param name="keyComponent">The Component reference represents the COM class using the associated category.</param>
    '/// </summary>
    Private Shared Function ConstructPath(ByVal keyCategory As ManagementPath, ByVal keyComponent As ManagementPath) As String
        ' Builds the full path with its namespace. For example, if the keys print as A and B, the
        ' result is "root\CimV2:Win32_ImplementedCategory.Category="A",Component="B"", with
        ' backslashes and quotes inside A and B escaped. Both keys must
        ' be non-Nothing, because ToString is called on each.
        Dim strPath As String = "root\CimV2:Win32_ImplementedCategory"
        strPath = (strPath + (".Category="""  _
                        + (keyCategory.ToString.Replace("\", "\\").Replace("""", "\""") + ("""," + ("Component="""  _
                        + keyComponent.ToString.Replace("\", "\\").Replace("""", "\""") + """")))))
        Return strPath
    End Function
    
    Private Overloads Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' Runs from the constructor before curObj is assigned, so ManagementClassName is still
        ' "Win32_ImplementedCategory" there. From the Path setter it is the class of the object
        ' already wrapped. A matching class name in the path is accepted without contacting WMI;
        ' otherwise the object is bound so its class and ancestry can be read.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    Private Overloads Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' Accepts the object if its own class matches or any ancestor listed in __DERIVATION does,
        ' so instances of derived classes can be wrapped. WMI class names are case-insensitive,
        ' hence the invariant, ignore-case compare.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists the ancestor class names of the object. When it is absent the
            ' object is rejected.
            Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                Do While (count < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    '/// <summary>
    '/// Commits the object to the WMI repository. Valid only if the AutoCommit flag 
    '/// is set to false. By default, each property change is automatically 
    '/// initiated by the managed object.
    '/// </summary>
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        If (isEmbedded <> true) Then
            ' Put writes the whole object back at its path. An embedded object has no path of its
            ' own, so nothing is written for it.
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    '/// <summary>
    '/// Returns a collection of instances of this WMI class. This is an overloaded version that does not specify scope.
    '/// </summary>
    '/// <returns>ManagementObjectCollection which contains a collection of WMI object instances. Each instance represents a <see cref="ImplementedCategoryCollection"> object.</returns>
    Public Shared Function GetInstances() As ImplementedCategory.ImplementedCategoryCollection
        Return ImplementedCategory.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    '/// <summary>
    '/// Returns a collection of instances of this WMI class that satisfy a condition. This is an overloaded version that does not specify scope.
    '/// Note that the value of EmbeddedObject property can be used to determine whether the
    '/// instance is a standalone (path exists) or an embedded object (i.e. does not have a valid
    '/// path).
    '/// </summary>
    '/// <param name="condition">WQL condtion string to test against each instance.</param>
    '/// <returns>ManagementObjectCollection which contains a collection of WMI object instances. Each instance represents a <see cref="ImplementedCategoryCollection"></returns>
    Public Shared Function GetInstances(ByVal condition As String) As ImplementedCategory.ImplementedCategoryCollection
        Return ImplementedCategory.GetInstances(Nothing, condition, Nothing)
    End Function
    
    '/// <summary>
    '/// Returns a collection of instances of this WMI class that have selected properties.
    '/// This is an overloaded version that does not specify scope.
    '/// <param name="selectedProperties">Array of properties to select for each object returned.</param>
    '/// </summary>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As ImplementedCategory.ImplementedCategoryCollection
        Return ImplementedCategory.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    '/// <summary>
    '/// Returns a collection of instances of this WMI class that specify a condition and have selected properties.
    '/// This is an overloaded version that does not specify scope.
    '/// Note that the value of EmbeddedObject property can be used to determine whether the  
    '/// instance is a standalone (path exists) or an embedded object (i.e. does not have a valid
    '/// path).
    '/// </summary>
    '/// <param name="condition">WQL condtion string to test against each instance.</param>
    '/// <param name="selectedProperties">Array of properties to select for each object returned.</param>
    '/// <returns>ManagementObjectCollection which contains a collection of WMI object instances. Each instance represents a <see cref="ImplementedCategoryCollection"></returns>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ImplementedCategory.ImplementedCategoryCollection
        Return ImplementedCategory.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    '/// <summary>
    '/// Returns a collection of instances of this WMI class that are limited by enumerationOptions.
    '/// This is an overloaded version that searches the
    '/// static scope specified by ManagementObject.StaticScope property or, if set to null reference,
    '/// the default scope.
    '/// </summary>
    '/// <param name="enumOptions">EnumerationOptions that specifies enumeration options like deep, shallow, enumerate instances of derived classes, etc.</param>
    '/// <returns>ManagementObjectCollection which contains a collection of WMI object instances. Each instance represents a <see cref="ImplementedCategoryCollection"></returns>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As EnumerationOptions) As ImplementedCategory.ImplementedCategoryCollection
        ' Scope resolution order is the argument, then StaticScope, then a new scope on
        ' root\CimV2. The same order is used by the other GetInstances overload and by
        ' CreateInstance.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath()
        pathObj.ClassName = "Win32_ImplementedCategory"
        pathObj.NamespacePath = CreatedWmiNamespace
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
        ' EnsureLocatable makes the returned objects carry their paths, so Put and Delete work on
        ' the wrappers. It is only set when the caller passes no options; options from the caller
        ' are used exactly as given.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions()
            enumOptions.EnsureLocatable = true
        End If
        Return New ImplementedCategoryCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    '/// <summary>
    '/// Returns a collection of instances of this WMI class that satisfy a condition.
    '/// If mgmtScope is a null reference, the static scope specified by the StaticScope
    '/// property or, if that is a null reference too, the default scope is searched.
    '/// <param name="mgmtScope">Scope within which to search for instances.</param>
    '/// <param name="condition">WQL condtion string to test against each instance.</param>
    '/// </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As ImplementedCategory.ImplementedCategoryCollection
        Return ImplementedCategory.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    '/// <summary>
    '/// Returns a collection of instances of this WMI class that have specific properties.
    '/// If mgmtScope is a null reference, the static scope specified by the StaticScope
    '/// property or, if that is a null reference too, the default scope is searched.
    '/// <param name="selectedProperties">Array of properties to select for each object returned.</param>
    '/// </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As ImplementedCategory.ImplementedCategoryCollection
        Return ImplementedCategory.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    '/// <summary>
    '/// Returns a collection of instances of this WMI class that satisfy a condition and have specific
    '/// properties. If mgmtScope is a null reference, the
    '/// static scope specified by the StaticScope property or, if set to null reference,
    '/// the default scope is searched.
    '/// <param name="condition">WQL condtion string to test against each instance.</param>
    '/// <param name="selectedProperties">Array of properties to select for each object returned.</param>
    '/// </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ImplementedCategory.ImplementedCategoryCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' A Nothing condition selects every instance, and a Nothing property list selects every
        ' property. A record read with a reduced property list returns Nothing from the getters of
        ' the properties it left out.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_ImplementedCategory", condition, selectedProperties))
        ' Options are always replaced here, so these overloads take no enumeration options from
        ' the caller, and EnsureLocatable is always on.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions()
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New ImplementedCategoryCollection(ObjectSearcher.Get)
    End Function
    
    '/// <summary>
    '/// Creates a WMI class instance of this management class .
    '/// </summary>
    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As ImplementedCategory
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = ImplementedCategory.CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(ImplementedCategory.CreatedClassName)
        ' Creates the record only in memory. Nothing is written to WMI until CommitObject calls
        ' Put. The new object passes through the ManagementObject constructor, so it is
        ' class-checked like any other.
        Return New ImplementedCategory(New ManagementClass(mgmtScope, mgmtPath, Nothing).CreateInstance)
    End Function
    
    '/// <summary>
    '/// Deletes a WMI class instance of this management class .
    '/// </summary>
    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Wraps a query result and turns each ManagementObject into an ImplementedCategory as it is
    ''' read or copied, not up front.
    ''' </summary>
    Public Class ImplementedCategoryCollection
        Implements ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        'Constructor
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub
        
#Region "ICollection methods"

        '/// <summary>
        '/// Gets the number of elements contained in the <see cref="ICollection"/>.
        '/// </summary>
        '/// <value>The number of elements contained in the <see cref="ICollection"/>.</value>
        '/// <remarks>Retrieving the value of this property is an O(1) operation.</remarks>
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property
        
        '/// <summary>
        '/// Gets a value indicating whether access to the <see cref="ICollection"/> is
        '/// synchronized (thread-safe).
        '/// </summary>
        '/// <value>true if access to the <see cref="ICollection"/> is synchronized
        '/// (thread-safe); otherwise, false. The default is false.</value>
        '/// <remarks>For collections with no synchronized access, this property is
        '/// typically set to false.</remarks>
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        
        '/// <summary>
        '/// Gets an object that can be used to synchronize the <see cref="ICollection"/>.
        '/// </summary>
        '/// <value>An object that can be used to synchronize the <see cref="ICollection"/>.</value>
        '/// <seealso cref="IsSynchronized"/>
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Returns this wrapper rather than the underlying ManagementObjectCollection, so
                ' locks taken on it do not cover other users of that collection.
                Return Me
            End Get
        End Property
        
        '/// <summary>
        '/// Copies the elements of the <see cref="ICollection"/> to an <see
        '/// cref="Array"/>, starting at a particular <see cref="Array"/> index.
        '/// </summary>
        '/// <param name="array">The one-dimensional <see cref="Array"/> that is the
        '/// destination of the elements copied from <see cref="ICollection"/>. The
        '/// <see cref="Array"/> must have zero-based indexing.</param>
        '/// <param name="index">The zero-based index in <paramref name="array"/> at
        '/// which copying begins.</param>
        '/// <exception cref="ArgumentNullException"><paramref name="array"/> is a null
        '/// reference (<b>Nothing</b> in Visual Basic).</exception>
        '/// <exception cref="ArgumentOutOfRangeException"><paramref name="index"/> is
        '/// less than zero.</exception>
        '/// <exception cref="ArgumentException"><paramref name="array"/> is
        '/// multidimensional.-or-<paramref name="index"/> is equal to or greater than
        '/// the length of <paramref name="array"/>.-or-The number of elements in the
        '/// source <see cref="ICollection"/> is greater than the available space from
        '/// <paramref name="index"/> to the end of the destination <paramref
        '/// name="array"/>.-or-The type of the source <see cref="ICollection"/> cannot
        '/// be cast automatically to the type of the destination <paramref
        '/// name="array"/>.-or- One or more elements cannot be cast automatically to the type of destination <paramref name="array"/>.</exception>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Copies the raw ManagementObjects first, then replaces each copied slot with a wrapper
            ' around it. The destination's element type must therefore accept both
            ' ManagementObject and ImplementedCategory, for example Object().
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To (index + ObjectCollection.Count - 1)
                array.SetValue(New ImplementedCategory(CType(array.GetValue(nCtr),ManagementObject)), nCtr)
            Next
        End Sub

#End Region
        
        '/// <summary>
        '/// Returns an enumerator that can iterate through a collection.
        '/// </summary>
        '/// <returns>An <see cref="IEnumerator"/> that can be used to iterate through
        '/// the collection.</returns>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New ImplementedCategoryEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        ''' <summary>
        ''' Moves and resets through the underlying enumerator, wrapping only the current item.
        ''' </summary>
        Public Class ImplementedCategoryEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub
            
            '/// <summary>
            '/// Gets the current object in the collection.
            '/// </summary>
            '/// <value>The current object in the collection.</value>
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Each read builds a new wrapper, so two reads of Current are never the same
                    ' reference even for the same record.
                    Return New ImplementedCategory(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            '/// <summary>
            '/// Advances the enumerator to the next object of the collection.
            '/// </summary>
            '/// <returns>true if the enumerator was successfully advanced to the next
            '/// object; false if the enumerator has passed the end of the
            '/// collection.</returns>
            '/// <exception cref="InvalidOperationException">The collection was modified
            '/// after the enumerator was created.</exception>
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function
            
            '/// <summary>
            '/// Sets the enumerator to its initial position, which is before the first
            '/// object in the collection.
            '/// </summary>
            '/// <exception cref="InvalidOperationException">The collection was modified
            '/// after the enumerator was created.</exception>
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
            
        End Class
        
    End Class
    
    '/// <summary>
    '/// TypeConverter to handle null values for ValueType properties
    '/// </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Dim baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            ' Holds the converter of the underlying value type. Every member apart from ConvertTo
            ' passes straight through to it.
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
            ' When the property reports that its value should not be serialized, an empty string
            ' is shown in place of the null value. A non-Nothing context must also supply a
            ' PropertyDescriptor.
            If (Not (context) Is Nothing) Then
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
                    Return ""
                End If
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
        
    End Class
    
    '/// <summary>
    '/// Represents WMI system properties that are inherent part of every management object.
    '/// </summary>
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' The same object reference the owning wrapper holds, not a copy, so values track that
        ''' object.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        '/// <summary>
        '/// Gets <see cref="ManagementBaseObject.SystemProperties.Genus"/> system property that
        '/// provides the type of the object (class or instance).
        '/// </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Each system property is read live from the wrapped object on every access. In
                ' Visual Basic, CType of Nothing to Integer gives 0, so a missing __GENUS or
                ' __PROPERTY_COUNT reads as 0.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        '/// <summary>
        '/// Gets <see cref="ManagementBaseObject.SystemProperties.Class"/> system property 
        '/// that indicates the class name of the current WMI object.
        '/// </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        '/// <summary>
        '/// Gets <see cref="ManagementBaseObject.SystemProperties.Superclass"/> system 
        '/// property that indicates the super class name of the current WMI object.
        '/// </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        '/// <summary>
        '/// Gets <see cref="ManagementBaseObject.SystemProperties.Dynasty"/> system property that
        '/// indicates the name of the top ancestor class from which this object is derived.
        '/// </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        '/// <summary>
        '/// Gets <see cref="ManagementBaseObject.SystemProperties.Relpath"/> system property
        '/// that indicates the relative path to this object.
        '/// </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        '/// <summary>
        '/// Gets <see cref="ManagementBaseObject.SystemProperties.PropertyCount"/> system property 
        '/// that indicates the number of local properties in the object.
        '/// </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        '/// <summary>
        '/// Gets <see cref="ManagementBaseObject.SystemProperties.Derivation"/> system property
        '/// that indicates the name of the classes from which this object is derived.
        '/// </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Returns Nothing when the object holds no derivation list.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        '/// <summary>
        '/// Gets <see cref="ManagementBaseObject.SystemProperties.Server"/> system property
        '/// that indicates the WMI server where the object is located.
        '/// </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        '/// <summary>
        '/// Gets <see cref="ManagementBaseObject.SystemProperties.Namespace"/> system property
        '/// that indicates the WMI namespace where the object is located.
        '/// </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        '/// <summary>
        '/// Gets <see cref="ManagementBaseObject.SystemProperties.Path"/> system property
        '/// that indicates the ManagementPath to the object.
        '/// </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
        
    End Class
    
End Class
