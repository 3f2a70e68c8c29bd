Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

''' <summary>
''' Wraps one Win32_COMApplicationClasses instance in one of two modes. Bound mode holds a
''' ManagementObject with a scope and path, which can be put and deleted. Embedded mode holds
''' only a ManagementBaseObject, whose changes stay in memory. curObj always refers to whichever
''' object is in use.
''' </summary>
Public Class COMApplicationClasses
    Inherits System.ComponentModel.Component

    '''Private variable to hold the embedded property representing the instance.
    Private PrivateSystemProperties As ManagementSystemProperties

    '''Private variable to hold the contained WMI object.
    Private PrivateLateBoundObject As ManagementObject

    '''Private variable to hold the Auto Commit behavior.
    Private AutoCommitProp As Boolean = True

    '''Private variable to hold the Embedded Object Representation.
    Private embeddedObj As ManagementBaseObject

    '''Represents the WMI object being used.
    Private curObj As ManagementBaseObject

    '''Indicates whether the wmi instance is embedded
    '''within another wmi object or if it represents its own wmi instance
    Private isEmbedded As Boolean = False

    '''The name of the WMI Namespace where the class is registered.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    '''The name of the class as known in WMI.
    Private Shared CreatedClassName As String = "Win32_COMApplicationClasses"

    '''Private static member to hold the WMI scope.
    Private Shared statMgmtScope As ManagementScope = Nothing

    '''Default Constructor for Win32_COMApplicationClasses
    Public Sub New()
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub

    '''Constructor taking key properties.
    Public Sub New(ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath)
        ' ConstructPath appends both keys as their ToString text, quoted, with backslashes and
        ' quotes escaped. Given references A and B, the path is
        ' "root\CimV2:Win32_COMApplicationClasses.GroupComponent="A",PartComponent="B"".
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, ObjectGetOptions))
    End Sub

    '''Constructor taking key properties.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, ObjectGetOptions))
    End Sub

    '''Constructor to initialize using an existing WMI object path.
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub

    '''Constructor to initialize using an existing WMI object path.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub

    '''Constructor to initialize using an existing WMI object path.
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub

    '''Constructor to initialize using an existing WMI object path.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        ' Nothing in curObj is set yet, so ManagementClassName here yields
        ' "Win32_COMApplicationClasses". A Nothing path skips the check and gives an unbound
        ' object that WMI has not loaded.
        If ((Not (path) Is Nothing) _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        ' The system properties wrap the same object, so they always show its current state.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    '''Constructor to wrap an already existing ManagementObject
    '''that supports the given class.
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        ' A ManagementObject picks this overload over the ManagementBaseObject one. Objects
        ' from CreateInstance and from the collection are therefore bound, not embedded.
        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    '''Constructor to wrap an already existing object that supports
    '''the given class.
    Public Sub New(ByVal theObject As ManagementBaseObject)
        ' PrivateLateBoundObject stays Nothing in this mode. Scope and Path return Nothing,
        ' their setters do nothing, and CommitObject and the auto-commit in the key setters
        ' are skipped.
        MyBase.New
        If (CheckIfProperClass(theObject) = True) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    '''Property returns the namespace of the WMI class.
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A constant that does not reflect the scope or path actually in use.
            Return "root\CimV2"
        End Get
    End Property

    '''Property returns the ClassName of this object for use by derived classes.
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' This falls back to the fixed class name when no object is held, when it has no
            ' class path, or when __CLASS is empty.
            Dim strRet As String = CreatedClassName
            If ((Not (curObj) Is Nothing)  _
                        AndAlso (Not (curObj.ClassPath) Is Nothing)) Then
                strRet = CType(curObj("__CLASS"),String)
                If ((strRet Is Nothing)  _
                            OrElse (strRet = String.Empty)) Then
                    strRet = CreatedClassName
                End If
            End If
            Return strRet
        End Get
    End Property

    '''Property returns the embedded object holding the WMI system properties.
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    '''Property to expose the underlying ManagementBaseObject of this WMI object.
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property

    '''Property returns the scope of the WMI object.
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
            ' An embedded object has no scope of its own. Assigning one in that mode is
            ' silently ignored.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    '''Property to show the commit behavior for the WMI object.  If true,
    '''WMI object gets saved after each property change, otherwise, user must explicitly
    '''call CommitObject() to save changes to WMI.
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            ' Only the GroupComponent and PartComponent setters consult this flag. It defaults
            ' to True.
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property

    '''Property returns the path to the WMI object.
    <Browsable(true)>  _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' The new path is checked against the class before it is assigned. An embedded
            ' object ignores the assignment.
            If (isEmbedded = False) Then
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    '''Public static scope property which is used by the various methods.
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' This setting is shared by every caller in the process. It is used by
            ' GetInstances and CreateInstance whenever no scope is passed.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property

    '''Property returns the instances of the GroupComponent reference.
    <Description("The GroupComponent reference represents the COM application containing th"& _ 
        "e COM component."), _
     Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property GroupComponent() As ManagementPath
        Get
            ' Each read builds a new ManagementPath from the stored string. It returns Nothing
            ' while the property is unset.
            If (Not (curObj("GroupComponent")) Is Nothing) Then
                Return New ManagementPath(curObj("GroupComponent").ToString)
            Else
                Return Nothing
            End If
        End Get
        Set
            ' value must not be Nothing, since its Path is read. The reference is stored as
            ' its path string.
            curObj("GroupComponent") = value.Path
            ' With AutoCommit on, each key setter writes at once. Setting both keys on a new
            ' instance therefore puts it twice, the first time with only one key filled.
            If ((isEmbedded = False)  _
                        AndAlso (AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property

    '''Property returns the instances of the PartComponent reference.
    <Description("The Win32_COMClass represents the COM component grouped under the COM appli"& _ 
        "cation."), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Browsable(true)>  _
    Public Property PartComponent() As ManagementPath
        Get
            If (Not (curObj("PartComponent")) Is Nothing) Then
                Return New ManagementPath(curObj("PartComponent").ToString)
            Else
                Return Nothing
            End If
        End Get
        Set
            curObj("PartComponent") = value.Path
            If ((isEmbedded = False)  _
                        AndAlso (AutoCommitProp = True)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property

    '''Helper method to determine if an object is the proper class or is derived from the proper class.
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' The fast path compares only the class name in the path, case-insensitively and
        ' culture-independently. Otherwise the object is built and its __CLASS read, which can
        ' contact WMI to load it.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName,ManagementClassName,true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    '''Helper method to determine if an object is the proper class or is derived from the proper class.
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String),ManagementClassName,true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Falling through here means the class differs. Any ancestor in __DERIVATION that
            ' matches also passes, so instances of subclasses are accepted.
            Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
            If ((Not (parentClasses) Is Nothing)) Then
                Dim count As Integer = 0
                For count = 0 To (parentClasses.Length - 1)
                    If (String.Compare(CType(parentClasses.GetValue(count),String),ManagementClassName,true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next count
            End If
        End If
        Return false
    End Function

    '''Method to commit the changes of the in-memory reprepresentation to the WMI Repository
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' In embedded mode this is a no-op, since there is no bound object to put.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put
        End If
    End Sub

    '''Private method to validate and construct path.
    Private Shared Function ConstructPath(ByVal keyGroupComponent As ManagementPath, ByVal keyPartComponent As ManagementPath) As String
        ' The namespace and class are fixed here and do not follow StaticScope or the
        ' mgmtScope argument. The mgmtScope argument in the caller still decides the server.
        Dim strPath As String = "root\CimV2:Win32_COMApplicationClasses"
        strPath = (strPath + (".GroupComponent=""" + keyGroupComponent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        strPath = (strPath + (",PartComponent=""" + keyPartComponent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        Return strPath
    End Function

    '''Enumerated GetInstances()
    Public Shared Function GetInstances() As COMApplicationClassesCollection
        Return GetInstances(Nothing, CType(Nothing, EnumerationOptions))
    End Function

    '''Enumerated GetInstances() with condition
    Public Shared Function GetInstances(ByVal condition As String) As COMApplicationClassesCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    '''Enumerated GetInstances() with SelectedProperties
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As COMApplicationClassesCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '''Enumerated GetInstances() with condition and SelectedProperties
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As COMApplicationClassesCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    '''Enumerated GetInstances() with enumOptions
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As COMApplicationClassesCollection
        ' Scope resolution is the explicit argument first, then StaticScope, then a new local
        ' scope on root\CimV2 built for this call only.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath()
        mgmtPath.ClassName = "Win32_COMApplicationClasses"
        mgmtPath.NamespacePath = CreatedWmiNamespace
        Dim ClassObj As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' EnsureLocatable is only set when the caller passes no options. Caller-supplied
        ' options are used as they are.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions()
            enumOptions.EnsureLocatable = true
        End If
        Return New COMApplicationClassesCollection(ClassObj.GetInstances(enumOptions))
    End Function

    '''Enumerated GetInstances() with mgmtScope and condition
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As COMApplicationClassesCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    '''Enumerated GetInstances() with mgmtScope and  selectedProperties
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As COMApplicationClassesCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    '''Enumerated GetInstances() with mgmtScope, condition and selectedProperties
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As COMApplicationClassesCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' condition is the WHERE text of a WQL query, and Nothing selects every instance.
        ' Nothing for selectedProperties selects all properties.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_COMApplicationClasses", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions()
        ' Options are always replaced here, so returned objects carry what is needed to
        ' rebuild their path even when selectedProperties leaves out the keys.
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New COMApplicationClassesCollection(ObjectSearcher.Get)
    End Function

    '''<summary>Factory method for creating new instances of the class.</summary>
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As COMApplicationClasses
        ' The new instance exists only in memory. Nothing reaches WMI until Put runs through
        ' CommitObject or through a key setter with AutoCommit on.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim ClassObj As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        Return New COMApplicationClasses(ClassObj.CreateInstance)
    End Function

    '''<summary>Delete the WMI object from the system</summary>
    <Browsable(true)>  _
    Public Sub Delete()
        ' This works only on a bound instance. In embedded mode PrivateLateBoundObject is
        ' Nothing.
        PrivateLateBoundObject.Delete
    End Sub

    Public Class COMApplicationClassesCollection
        Implements ICollection

        Private ObjectCollection As ManagementObjectCollection

        ''' <summary>
        ''' The results are held as they are. Each item is wrapped only when it is enumerated or
        ''' copied.
        ''' </summary>
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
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

        ''' <summary>
        ''' Locking uses this wrapper, not the inner ManagementObjectCollection.
        ''' </summary>
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' Raw ManagementObjects are copied first and then replaced in place by wrappers, so
        ''' the array's element type must accept both, for example Object.
        ''' </summary>
        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            For i = index To (index + ObjectCollection.Count - 1)
                array.SetValue(New COMApplicationClasses(CType(array.GetValue(i),ManagementObject)), i)
            Next i
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New COMApplicationClassesCollection.COMApplicationClassesEnumerator(ObjectCollection.GetEnumerator)
        End Function

        Public Class COMApplicationClassesEnumerator
            Implements IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            ''' <summary>
            ''' Every read wraps the current ManagementObject in a new COMApplicationClasses.
            ''' Two reads give distinct wrappers over the same object.
            ''' </summary>
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    Return New COMApplicationClasses(CType(ObjectEnumerator.Current,ManagementObject))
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

    '''TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As Type)
            MyBase.New
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' When a context is given, its PropertyDescriptor must be set, because it is read
            ' without a check.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    '''Embedded class to represent WMI system Properties.
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties

        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub

        '''Property to expose the Genus of WMI class.
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' With Option Strict Off, a missing value converts to 0 here and in
                ' PROPERTY_COUNT.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property

        '''Property to expose the Class for WMI class.
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property

        '''Property to expose the Superclass of WMI class.
        <Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property

        '''Property to expose the Dynasty of WMI class.
        <Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property

        '''Property to expose the relative path of WMI object.
        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property

        '''Property to expose the number of properties of WMI object.
        <Browsable(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property

        '''Property returns an array of parent classes of WMI object.
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property

        '''Property to expose the server of WMI object.
        <Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property

        '''Property to expose the namespace of WMI object.
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property

        '''Property to expose the path of WMI object.
        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
