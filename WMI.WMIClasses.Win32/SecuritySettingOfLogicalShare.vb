Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization


''' <summary>
''' Represents the WMI class SecuritySettingOfLogicalShare
''' </summary>
Public Class SecuritySettingOfLogicalShare
    Inherits System.ComponentModel.Component

    '''Private variable to hold the WMI system properties
    Private PrivateSystemProperties as ManagementSystemProperties

    '''Private variable to hold the contained WMI object
    Private PrivateLateBoundObject as System.Management.ManagementObject

    '''Private Property to indicate if the object is committed
    Private AutoCommitProp as Boolean = True

    '''Private Property to hold the embedded property representing the WMI object
    Private embeddedObj as System.Management.ManagementBaseObject

    '''Private Property to hold the 'current' management object
    Private curObj as System.Management.ManagementBaseObject

    '''Indicates whether the current WMI object is embedded
    Private isEmbedded as Boolean = False

    '''The Namespace the object is created in
    Private Shared CreatedWmiNamespace as String = "root\CimV2"

    '''The Class Name for the object
    Private Shared CreatedClassName as String = "Win32_SecuritySettingOfLogicalShare"

    '''Shared scope used when no ManagementScope is specified as a parameter
    Private Shared statMgmtScope as ManagementScope = Nothing

    '''<summary>
    '''<para>Creates a new instance of the SecuritySettingOfLogicalShare class with the default scope and no path.</para>
    '''</summary>
    Public Sub New()
        ' Uses the default scope and no path. This gives an unbound object that can be given a
        ' Path later.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub

    '''<summary>
    '''<para>Creates a new instance of the SecuritySettingOfLogicalShare class using the provided key properties.</para>
    '''</summary>
    Public Sub New(ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath)
        ' The object path is built from the two keys, and the default scope is used.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
    End Sub

    '''<summary>
    '''<para>Creates a new instance of the SecuritySettingOfLogicalShare class within the provided System.Management.ManagementScope using the provided key properties.</para>
    '''</summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath)
        ' The object path is built from the two keys and bound in the given scope.
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyElement, keySetting)), CType(Nothing, ObjectGetOptions))
    End Sub

    '''<summary>
    '''<para>Creates a new instance of the SecuritySettingOfLogicalShare class for the specific WMI object identified by the provided System.Management.ManagementPath and System.Management.ObjectGetOptions.</para>
    '''</summary>
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub

    '''<summary>
    '''<para>Creates a new instance of the SecuritySettingOfLogicalShare class for the specific WMI object identified by the provided System.Management.ManagementPath within the provided System.Management.ManagementScope.</para>
    '''</summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub

    '''<summary>
    '''<para>Creates a new instance of the SecuritySettingOfLogicalShare class for the specific WMI object identified by the provided System.Management.ManagementPath.</para>
    '''</summary>
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub

    '''<summary>
    '''<para> Creates a new instance of the SecuritySettingOfLogicalShare class within the provided System.Management.ManagementScope for the specific WMI object identified by the provided System.Management.ManagementPath and System.Management.ObjectGetOptions.</para>
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        ' A Nothing path skips the class check and yields an unbound object. A non-Nothing
        ' path is validated first, which may query WMI, so a wrong class fails here before any
        ' state is stored.
        If ((Not (path) Is Nothing) _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            ' Raised when the path names neither this class nor a class derived from it.
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' A Nothing scope is passed through, so the library's default scope applies.
        ' StaticScope is not consulted by any constructor.
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        Me.curObj = Me.PrivateLateBoundObject
    End Sub

    '''<summary>
    '''Initializes a new instance of the <see cref='SecuritySettingOfLogicalShare'/> class for the specific WMI object represented by theObject parameter.
    '''</summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        ' The object is checked as given and then kept by reference, not copied. Changes made
        ' through either reference are visible through the other.
        If (Me.CheckIfProperClass(CType(theObject, ManagementBaseObject)) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            ' Raised when the object's class, or its derivation list, does not include this
            ' class name.
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    '''<summary>
    '''<para>Initializes a new instance of the <see cref='SecuritySettingOfLogicalShare'/> class for the specific WMI embedded object represented by theObject parameter.</para>
    '''</summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        ' Embedded objects have no path or scope of their own. Scope and Path then return
        ' Nothing, their setters are ignored, and CommitObject does nothing. The late-bound
        ' object stays Nothing, so Delete needs a non-embedded instance.
        MyBase.New
        If (Me.CheckIfProperClass(theObject) = true) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = true
        Else
            ' The same class check applies to embedded objects as to bound ones.
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub


    '''<summary>
    '''<para>Gets the namespace the SecuritySettingOfLogicalShare object is created in.</para>
    '''<remarks>Gets the namespace the SecuritySettingOfLogicalShare object is created in.</remarks>
    '''</summary>
    <BrowsableAttribute(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' This is a fixed value and does not reflect the scope the object was actually
            ' bound to.
            Return "root\CimV2"
        End Get
    End Property

    '''<summary>
    '''<para>Gets the WMI class name of the SecuritySettingOfLogicalShare object.</para>
    '''<remarks>Gets the WMI class name of the SecuritySettingOfLogicalShare object.</remarks>
    '''</summary>
    <BrowsableAttribute(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' During construction the class check runs before curObj is assigned, so this
            ' falls back to the fixed class name. Only after construction is the wrapped
            ' object's own __CLASS reported. A missing class name also falls back to the
            ' constant.
            Dim strRet as String = CreatedClassName
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    ' Reading __CLASS from the live object lets a derived-class instance
                    ' report its own class name.
                    strRet = CType(Me.curObj("__CLASS"),String)
                    If (((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) = true) Then
                        strRet = CreatedClassName
                    end if
                end if
            End If
            ' This name is also what later class checks on Path assignment compare against.
            Return strRet
        End Get
    End Property

    '''<summary>
    '''<para>Gets the ManagementSystemProperties which exposes the WMI System Properties and the relative path, full path, derivation and server/namespace details for the SecuritySettingOfLogicalShare object.</para>
    '''<remarks>Gets the ManagementSystemProperties which exposes the WMI System Properties and the relative path, full path, derivation and server/namespace details for the SecuritySettingOfLogicalShare object.</remarks>
    '''</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <BrowsableAttribute(true)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property

    '''<summary>
    '''<para>Gets the underlying ManagementBaseObject object.</para>
    '''<remarks>Gets the underlying ManagementBaseObject object.</remarks>
    '''</summary>
    <BrowsableAttribute(false)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' This is the embedded object when one was given, otherwise the bound
            ' ManagementObject.
            Return Me.curObj
        End Get
    End Property

    '''<summary>
    '''<para>Gets or sets the ManagementScope of the SecuritySettingOfLogicalShare object.</para>
    '''<remarks>Gets or sets the ManagementScope of the SecuritySettingOfLogicalShare object.</remarks>
    '''</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <BrowsableAttribute(true)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope, so Nothing is returned.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Embedded objects ignore a new scope rather than failing.
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    '''<summary>
    '''<para>Gets or sets a value indicating whether the object is to be committed immediately upon requested change.</para>
    '''<remarks>Gets or sets the value indicating whether the object is committed immediately upon requested change.</remarks>
    '''</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    <BrowsableAttribute(false)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            ' Stored only; the shown members commit solely through CommitObject.
            Me.AutoCommitProp = value
        End Set
    End Property

    '''<summary>
    '''<para>Gets or sets the ManagementPath of the SecuritySettingOfLogicalShare object.</para>
    '''<remarks>Gets or sets the ManagementPath of the SecuritySettingOfLogicalShare object.</remarks>
    '''</summary>
    <BrowsableAttribute(true)>  _
    Public Property Path() As ManagementPath
        Get
            ' Embedded objects have no path, so Nothing is returned.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' For embedded objects the assignment is silently dropped.
            If (Me.isEmbedded = false) Then
                ' The new path is validated before it is assigned, so a rejected path leaves
                ' the current binding unchanged. Validation may contact WMI.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    '''<summary>
    '''<para>Gets or sets the scope in which the newly created object is to be saved.</para>
    '''<remarks>Gets or sets the scope in which the newly created object is to be saved.</remarks>
    '''</summary>
    <BrowsableAttribute(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            ' Shared across all instances and threads. It is read only by GetInstances and
            ' CreateInstance, and only when they are given no scope.
            statMgmtScope = value
        End Set
    End Property

    '''<summary>
    '''<para>Gets the Element property</para>
    '''<remarks>Gets the Element property</remarks>
    '''</summary>
    <DescriptionAttribute("The share")>  _
    <BrowsableAttribute(true)>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Element() As System.Management.ManagementPath
        Get
            ' The reference is stored as a path string. A new ManagementPath is built on each
            ' read, so changing the returned path does not alter this object. A missing value
            ' gives Nothing.
            If (Not(Me.curObj("Element")) Is Nothing) Then
                Return New ManagementPath((Me.curObj("Element")).ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    '''<summary>
    '''<para>Gets the Setting property</para>
    '''<remarks>Gets the Setting property</remarks>
    '''</summary>
    <BrowsableAttribute(true)>  _
    <DescriptionAttribute("The security settings of the share")>  _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Setting() As System.Management.ManagementPath
        Get
            ' Built fresh from the stored path string on each read, as with Element. Nothing
            ' when unset.
            If (Not(Me.curObj("Setting")) Is Nothing) Then
                Return New ManagementPath((Me.curObj("Setting")).ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    '''<summary>
    '''<para>Private method to validate if the WMI object represented by System.Management.ManagementPath and System.Management.ObjectGetOptions is of the proper class type.</para>
    '''</summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' A matching class name in the path is accepted without contacting WMI. Any other
        ' path, including one with no class name, is bound to a ManagementObject and its
        ' __CLASS is read. That read can make a round trip to the target machine and throw if
        ' the object does not exist.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' A Nothing scope or options here uses the library defaults, as in the
            ' constructors.
            Return Me.CheckIfProperClass(CType(New ManagementObject(mgmtScope, path, OptionsParam), ManagementBaseObject))
        End If
    End Function

    '''<summary>Private method for validate if the WMI embedded object or class is of proper type
    ''' by validating the name of the class, cq. the derivation list.</summary>
    Private Function CheckIfProperClass(ByVal theObj as ManagementBaseObject) as Boolean
        ' Accepts the exact class name or any class whose __DERIVATION list contains it, so
        ' instances of derived classes pass. Names compare case-insensitively under the
        ' invariant culture.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' A missing __DERIVATION yields Nothing, and then only the exact-name test above
            ' could have matched.
            Dim parentClasses as System.Array = CType(theObj("__DERIVATION"),System.Array)
            if (Not (parentClasses) Is Nothing) then
                Dim i as Integer
                i = 0
                do while (i < parentClasses.Length)
                    if (String.Compare(CType(parentClasses.GetValue(i),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) then
                        Return true
                    end if
                    i = (i + 1)
                loop
            end if
        end if
        Return false
    End Function

    '''<summary>
    '''<para>Commits the object if it is not an embeded object.</para>
    '''</summary>
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        If (Me.isEmbedded = false) Then
            ' Writes the current property values back to WMI. Embedded objects are skipped
            ' because they cannot be stored on their own.
            Me.PrivateLateBoundObject.Put
        End If
    End Sub

    ''' <summary>
    ''' Builds a full object path from the two key references. The keys are appended in the
    ''' order Element then Setting. For example, paths whose ToString gives A and B produce
    ''' root\CimV2:Win32_SecuritySettingOfLogicalShare.Element="A",Setting="B". A Nothing key fails
    ''' on ToString before any WMI call.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyElement As System.Management.ManagementPath, ByVal keySetting As System.Management.ManagementPath) As String
        Dim strPath as String = "root\CimV2:Win32_SecuritySettingOfLogicalShare"
        strPath = System.String.Concat(strPath, ".Element="""+keyElement.ToString.Replace("\", "\\").Replace("""", "\""")+"""")
        strPath = System.String.Concat(strPath, ",Setting="""+keySetting.ToString.Replace("\", "\\").Replace("""", "\""")+"""")
        Return strPath
    End Function


    '''<summary>
    '''<para>Returns a SecuritySettingOfLogicalShareCollection.</para>
    '''<remarks>Returns a SecuritySettingOfLogicalShareCollection.</remarks>
    '''</summary>
    Public Shared Function GetInstances() As SecuritySettingOfLogicalShareCollection
        Return SecuritySettingOfLogicalShare.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    '''<summary>
    '''<para>Returns a SecuritySettingOfLogicalShareCollection.</para>
    '''<remarks>Returns a SecuritySettingOfLogicalShareCollection.</remarks>
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String) As SecuritySettingOfLogicalShareCollection
        Return SecuritySettingOfLogicalShare.GetInstances(Nothing, condition, Nothing)
    End Function

    '''<summary>
    '''<para>Returns a SecuritySettingOfLogicalShareCollection.</para>
    '''<remarks>Returns a SecuritySettingOfLogicalShareCollection.</remarks>
    '''</summary>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As SecuritySettingOfLogicalShareCollection
        Return SecuritySettingOfLogicalShare.GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '''<summary>
    '''<para>Returns a SecuritySettingOfLogicalShareCollection.</para>
    '''<remarks>Returns a SecuritySettingOfLogicalShareCollection.</remarks>
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As SecuritySettingOfLogicalShareCollection
        Return SecuritySettingOfLogicalShare.GetInstances(Nothing, condition, selectedProperties)
    End Function

    '''<summary>
    '''<para>Returns a SecuritySettingOfLogicalShareCollection.</para>
    '''<remarks>Returns a SecuritySettingOfLogicalShareCollection.</remarks>
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As EnumerationOptions) As SecuritySettingOfLogicalShareCollection
        ' Scope resolution order is the argument, then StaticScope, then a new scope on
        ' root\CimV2 of the local machine.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath
        ' The class path is fixed, so enumeration always targets this class in root\CimV2,
        ' whatever class a scope might suggest.
        pathObj.ClassName = "Win32_SecuritySettingOfLogicalShare"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            ' EnsureLocatable makes WMI return __PATH, __RELPATH and __SERVER on each result.
            ' Later Put or Delete calls on the wrapped objects rely on these. A
            ' caller-supplied options object is used unchanged, without this flag.
            enumOptions.EnsureLocatable = true
        End If
        ' The results are enumerated lazily through the typed collection, so WMI errors can
        ' surface during iteration rather than here.
        Return New SecuritySettingOfLogicalShareCollection(clsObject.GetInstances(enumOptions))
    End Function

    '''<summary>
    '''<para>Returns a SecuritySettingOfLogicalShareCollection.</para>
    '''<remarks>Returns a SecuritySettingOfLogicalShareCollection.</remarks>
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As SecuritySettingOfLogicalShareCollection
        Return SecuritySettingOfLogicalShare.GetInstances(mgmtScope, condition, Nothing)
    End Function

    '''<summary>
    '''<para>Returns a SecuritySettingOfLogicalShareCollection.</para>
    '''<remarks>Returns a SecuritySettingOfLogicalShareCollection.</remarks>
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As SecuritySettingOfLogicalShareCollection
        Return SecuritySettingOfLogicalShare.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    '''<summary>
    '''<para>Returns a SecuritySettingOfLogicalShareCollection.</para>
    '''<remarks>Returns a SecuritySettingOfLogicalShareCollection.</remarks>
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As SecuritySettingOfLogicalShareCollection
        ' Same scope resolution order as the enumeration overload: argument, StaticScope, then
        ' local root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' A Nothing condition selects all instances. Nothing for selectedProperties returns
        ' all properties.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_SecuritySettingOfLogicalShare", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        ' Unlike the enumeration overload, this one always supplies its own options, so
        ' results are always locatable.
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        ' Get returns a collection that is read as it is enumerated, so errors may appear when
        ' the caller iterates.
        Return New SecuritySettingOfLogicalShareCollection(ObjectSearcher.Get)
    End Function

    '''<summary>
    '''<para>Creates an instance of the class and returns the object to be used in future calls.</para>
    '''<remarks>Creates an instance of the class and returns the object to be used in future calls.</remarks>
    '''</summary>
    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() as SecuritySettingOfLogicalShare
        Dim scopeObject as System.Management.ManagementScope = Nothing
        ' Uses the shared StaticScope when set, otherwise the local root\CimV2 namespace.
        ' Changing StaticScope affects every later call in the process.
        If (statMgmtScope is Nothing) Then
            scopeObject = New System.Management.ManagementScope
            scopeObject.Path.NamespacePath = CreatedWmiNamespace
        Else
            scopeObject = statMgmtScope
        end if
        ' A relative class path is used; the scope supplies the server and namespace.
        Dim pathObject as ManagementPath = New ManagementPath(CreatedClassName)
        Dim classObject as System.Management.ManagementClass = New System.Management.ManagementClass(scopeObject,pathObject,Nothing)
        ' The instance exists only in memory until CommitObject is called. Delete before a
        ' commit has nothing stored to remove.
        Return New SecuritySettingOfLogicalShare(classObject.CreateInstance)
    End Function

    '''<summary>
    '''<para>Deletes the object from the persistent data store.</para>
    '''<remarks>Deletes the object from the persistent data store.</remarks>
    '''</summary>
    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' Removes the stored instance identified by the current path. This needs a
        ' non-embedded, located object.
        Me.PrivateLateBoundObject.Delete
    End Sub

    '''<summary>
    '''<para>Represents the strongly typed collection of SecuritySettingOfLogicalShare objects.</para>
    '''</summary>
    Public Class SecuritySettingOfLogicalShareCollection
        Implements ICollection

        '''Private variable to hold the collection of management objects
        Private ObjectCollection as ManagementObjectCollection

        '''<summary>
        '''<para>Initializes a new instance of the <see cref='SecuritySettingOfLogicalShareCollection'/> class.</para>
        '''<remarks>Initializes a new instance of the <see cref='SecuritySettingOfLogicalShareCollection'/> class.</remarks>
        '''</summary>
        Public Sub New(ByVal objCollection as ManagementObjectCollection)
            Me.ObjectCollection = objCollection
        End Sub

        '''<summary>
        '''<para>Gets the number of elements in the <see cref='SecuritySettingOfLogicalShareCollection'/> collection.</para>
        '''</summary>
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                ' Count is delegated to the underlying management collection.
                Return Me.ObjectCollection.Count
            End Get
        End Property

        '''<summary>
        '''<para>Gets a value indicating whether access to a collection is synchronized.</para>
        '''</summary>
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property

        '''<summary>
        '''<para>Gets the an object to be used in synchronizing the collection.</para>
        '''</summary>
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' The collection itself serves as the lock object, not the underlying
                ' management collection.
                Return Me
            End Get
        End Property

        '''<summary>
        '''<para>Copies a collection into an Array, starting at a particular index into the Array.</para>
        '''</summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            Me.ObjectCollection.CopyTo(array, index)
            Dim i as Integer
            i = index
            do while (i < (index + Me.ObjectCollection.Count))
                ' The array is first filled with raw management objects. Each copied slot is then
                ' replaced with a typed wrapper, which repeats the class check per item.
                array.SetValue(New SecuritySettingOfLogicalShare(CType(array.GetValue(i),System.Management.ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub

        '''<summary>
        '''<para>Returns an enumerator that can iterate through a collection.</para>
        '''</summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New SecuritySettingOfLogicalShareEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function


        '''<summary>
        '''<para>Represents the enumerator for the SecuritySettingOfLogicalShareCollection.</para>
        '''<remarks>Represents the enumerator for the SecuritySettingOfLogicalShareCollection.</remarks>
        '''</summary>
        Public Class SecuritySettingOfLogicalShareEnumerator
            Implements IEnumerator

            '''Private variable to hold the embedded enumerator
            Private ObjectEnumerator as ManagementObjectCollection.ManagementObjectEnumerator

            '''<summary>
            '''<para>Initializes a new instance of the <see cref='SecuritySettingOfLogicalShareEnumerator'/> class.</para>
            '''<remarks>Initializes a new instance of the <see cref='SecuritySettingOfLogicalShareEnumerator'/> class.</remarks>
            '''</summary>
            Public Sub New(ByVal objEnum as ManagementObjectCollection.ManagementObjectEnumerator)
                Me.ObjectEnumerator = objEnum
            End Sub

            '''<summary>
            '''<para>Gets the current object in the collection.</para>
            '''<remarks>Gets the current object in the collection.</remarks>
            '''</summary>
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current. Two reads at the same
                    ' position give distinct wrappers over the same underlying object.
                    Return New SecuritySettingOfLogicalShare(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property

            '''<summary>
            '''<para>Moves to the next element in the collection.</para>
            '''<remarks>Moves to the next element in the collection.</remarks>
            '''</summary>
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Advancing is delegated to the management enumerator. Wrapping happens only
                ' when Current is read.
                Return ObjectEnumerator.MoveNext
            End Function

            '''<summary>
            '''<para>Resets the enumerator to the first element in the collection.</para>
            '''<remarks>Resets the enumerator to the first element in the collection.</remarks>
            '''</summary>
            Public Sub Reset() Implements IEnumerator.Reset
                ' Reset is passed to the underlying enumerator.
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class

    '''<summary>
    '''Represents a type converter for WMI value types.
    '''</summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        '''Private variable to hold original type converter
        Private baseConverter As TypeConverter

        '''<summary>
        '''Initializes a new instance of the <see cref='WMIValueTypeConverter'/> class.
        '''</summary>
        Public Sub New(ByVal baseType As Type)
            MyBase.New()
            ' The converter for the base value type is looked up once and used for every
            ' operation except the empty-string case in ConvertTo.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            ' This and the following overrides forward unchanged to the base type's converter.
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overloads Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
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
            ' When a designer asks for text of a property that should not be serialized, an
            ' empty string is returned instead of the base converter's output. A property grid
            ' then shows a blank rather than a default value.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            ' All other conversions go straight to the base type's converter.
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    '''<summary>
    '''<para>Represents WMI System Properties of the SecuritySettingOfLogicalShare object </para>
    '''</summary>
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties

        '''Private variable to hold the ManagementBaseObject
        Private PrivateLateBoundObject as ManagementBaseObject

        ''' <summary>
        ''' <para>Initializes a new instance of the <see cref='ManagementSystemProperties'/> class.</para>
        ''' </summary>
        Public Sub New(ByVal ManagedObject as ManagementBaseObject)
            ' System properties are read live from the wrapped object on each access, not
            ' cached.
            Me.PrivateLateBoundObject = ManagedObject
        End Sub

        ''' <summary>
        ''' <para>Gets the generation of the object.</para>
        ''' </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' In Visual Basic, converting a missing value to Integer yields 0, so an
                ' absent __GENUS reads as 0 rather than failing.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property

        ''' <summary>
        ''' <para>Gets the name of the class.</para>
        ''' </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property

        ''' <summary>
        ''' <para>Gets the name of the parent class.</para>
        ''' </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property

        ''' <summary>
        ''' <para>Gets the the name of the top most class which defines the class hierarchy.</para>
        ''' </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property

        ''' <summary>
        ''' <para>Gets the relative path to the WMI object.</para>
        ''' </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property

        ''' <summary>
        ''' <para>Gets the number of properties of the object.</para>
        ''' </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' A missing __PROPERTY_COUNT likewise reads as 0.
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property

        ''' <summary>
        ''' <para>Gets the names of classes from which this class is derived.</para>
        ''' </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Returns the derivation list as stored, nearest parent first as WMI reports
                ' it, or Nothing if absent.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property

        ''' <summary>
        ''' <para>Gets the server hosting the WMI object namespace.</para>
        ''' </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property

        ''' <summary>
        ''' <para>Gets the Namespace where the WMI object resides.</para>
        ''' </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property

        ''' <summary>
        ''' <para>Gets the the WMI object path.</para>
        ''' </summary>
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
