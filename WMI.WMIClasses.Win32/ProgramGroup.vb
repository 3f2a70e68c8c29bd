Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

Partial Public Class ProgramGroup
    Inherits System.ComponentModel.Component

    '/ <summary>
    '/ Public constructor.
    '/ </summary>
    '/
    Public Sub New()
        ' All three arguments are Nothing, so the constructor skips the class check and binds
        ' the wrapper to an empty ManagementObject. Set Path, and if needed Scope, before
        ' reading any property.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '/ <summary>
    '/ Initializes a new class based on a key-property value.
    '/ </summary>
    '/
    Public Sub New(ByVal keyName As String)
        ' Builds a path on the Name key in root\CimV2. For example, keyName "All
        ' Users:Accessories" gives root\CimV2:Win32_ProgramGroup.Name="All Users:Accessories".
        ' The default connection is used because no scope is passed.
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ProgramGroup.ConstructPath(keyName)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '/ <summary>
    '/ Initializes a new class based on a key-property value in the given scope.
    '/ </summary>
    '/
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyName As String)
        ' Same key path as the single-argument form. The given scope decides which machine is
        ' asked, but the path text always names root\CimV2.
        Me.New(mgmtScope, New System.Management.ManagementPath(ProgramGroup.ConstructPath(keyName)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '/ <summary>
    '/ Initializes a new class based on a WMI path.
    '/ </summary>
    '/
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' Binds with the default scope. A path that names a different class can still pass if
        ' the instance it names derives from Win32_ProgramGroup.
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub

    '/ <summary>
    '/ Initializes a new class based on a WMI path.
    '/ </summary>
    '/
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '/ <summary>
    '/ Initializes a new class based on a WMI path.
    '/ </summary>
    '/
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    '/ <summary>
    '/ Initializes a new class based on a WMI path.
    '/ </summary>
    '/
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' Every path-based constructor ends here, so the class check and the curObj assignment
        ' below happen in exactly one place.
        MyBase.New
        ' Only a non-Nothing path is checked. curObj is still Nothing at this point, so the
        ' check compares against the fixed name Win32_ProgramGroup rather than a bound
        ' object's class.
        If (Not (path) Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) = False) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' Constructing a ManagementObject does not itself fetch the instance. A wrong key
        ' shows up on the first property read or Put, not here.
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' Every property getter reads through curObj, so each constructor must assign it.
        ' Otherwise the getters fail on a null reference.
        curObj = PrivateLateBoundObject
    End Sub

    '/ <summary>
    '/ Initializes a new class based on a WMI object.
    '/ </summary>
    '/
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        ' Accepts an instance of Win32_ProgramGroup or of any class whose __DERIVATION lists
        ' it. Anything else throws before any field is set.
        If CheckIfProperClass(CType(theObject, System.Management.ManagementBaseObject)) = True Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    '/ <summary>
    '/ Initializes a new class based on a WMI generic object.
    '/ </summary>
    '/
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        If CheckIfProperClass(theObject) = True Then
            ' The embedded form has no PrivateLateBoundObject. isEmbedded makes Scope and Path
            ' return Nothing and makes CommitObject do nothing, so nothing reaches the null
            ' field through those members.
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

#Region "Private implementation."
    '/ <summary>
    '/ ManagementObject contained in this class.
    '/ </summary>
    '/
    Private PrivateLateBoundObject As System.Management.ManagementObject

    '/ <summary>
    '/ ManagementSystemProperties object contained in this class.
    '/ </summary>
    Private PrivateSystemProperties As ManagementSystemProperties

    '/ <summary>
    '/ Used in the AutoCommit mode. Note that by default
    '/ AutoCommit is set to True.
    '/ </summary>
    '/
    Private AutoCommitProp As Boolean = True

    '/ <summary>
    '/ Embedded object, in case this instance represents an
    '/ embedded object and not a WMI object.
    '/ </summary>
    '/
    Private embeddedObj As System.Management.ManagementBaseObject

    '/ <summary>
    '/ Used in all instance (non static) methods to make references
    '/ to the underlying object (which could be a WMI object or
    '/ an embedded object). Example "curObj.GetPropertyValue("PropertyName")".
    '/ Note that this appears in all methods and properties of this class
    '/ regardless of the mode (AutoCommit or embedded) to reference the correct
    '/ underlying object.
    '/ </summary>
    '/
    Private curObj As System.Management.ManagementBaseObject

    '/ <summary>
    '/ Embedded flag.
    '/ </summary>
    '/
    Private isEmbedded As Boolean = False

    '/ <summary>
    '/ Needed for static methods. Needed to construct the 
    '/ static ManagementPath object. Note that we could add
    '/ flags to the ctor to be able to supply a different namespace,
    '/ however, this will complicate the code, and static methods
    '/ will become useless (they will need a path and a scope), at
    '/ that point all we will need is just a ManagementObject and not
    '/ the whole wrapper.
    '/ </summary>
    '/
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    '/ <summary>
    '/ Needed to construct static ManagementClass objects 
    '/ (needed in the static methods).
    '/ </summary>
    '/
    Private Shared CreatedClassName As String = "Win32_ProgramGroup"

    '/ <summary>
    '/ ManagementScope used by the static members of this class.
    '/ </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    '/ <summary>
    '/ Private helper method to determine if the WMI class we are wrapping is the proper
    '/ one to wrap.
    '/ </summary>
    '/
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' When the path already names the expected class, the check ends without contacting
        ' WMI. The comparison ignores case and culture because WMI class names are
        ' case-insensitive.
        If ((Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' Otherwise a second ManagementObject is built just for this check. Reading its
            ' system properties binds it, so connection failures or a missing instance surface
            ' as exceptions from this call.
            Return CheckIfProperClass(CType(New System.Management.ManagementObject(mgmtScope, path, OptionsParam), System.Management.ManagementBaseObject))
        End If
    End Function

    '/ <summary>
    '/ Private helper method to determine if the WMI class we are wrapping is the proper
    '/ one to wrap.
    '/ </summary>
    '/
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' ManagementClassName follows curObj once it is set. In the Path setter this compares
        ' against the currently bound object's class, not the fixed name.
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' __DERIVATION holds the ancestor class names, so an instance of a subclass of
            ' Win32_ProgramGroup is accepted here.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If Not (parentClasses) Is Nothing Then
                Dim count As Integer = 0
                For count = 0 To parentClasses.Length - 1
                    If (String.Compare(CType(parentClasses.GetValue(count), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                Next
            End If
        End If
        Return False
    End Function
#End Region

#Region "ICollection implementation."
    '/ <summary>
    '/ Collection class to hold a collection of wrapper objects as a result of
    '/ enumerating instances or a query.
    '/ </summary>
    Public Class ProgramGroupCollection
        Implements System.Collections.ICollection

        '/ <summary>
        '/ Private collection object to hold ManagementObjects.
        '/ </summary>
        '/
        Private ObjectCollection As System.Management.ManagementObjectCollection

        '/ <summary>
        '/ Wraps a collection of ManagementObjects.
        '/ </summary>
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            ' The collection wraps the live ManagementObjectCollection without copying it.
            ' Count, enumeration and CopyTo all go back to those results.
            MyBase.New
            ObjectCollection = objCollection
        End Sub

        '/ <summary>
        '/ Property supported by ICollection.
        '/ </summary>
        '/ <returns>The number of instances.</returns>
        '/
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property

        '/ <summary>
        '/ Property supported by ICollection.
        '/ </summary>
        '/ <seealso cref="ICollection.IsSynchronized">Property in ICollection.</seealso>
        '/
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property

        '/ <summary>
        '/ Property supported by ICollection.
        '/ </summary>
        '/ <value>The current object.</value>
        '/ <seealso cref="ICollection.SyncRoot">Property in ICollection.</seealso>
        '/
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns the wrapper itself, not the inner collection's SyncRoot. Locks taken
                ' on it do not coordinate with code that locks the ManagementObjectCollection
                ' directly.
                Return Me
            End Get
        End Property

        '/ <summary>
        '/ Copies the collection into an array of wrapper objects.
        '/ </summary>
        '/ <param name="array">
        '/ The array to which the collection will be copied.
        '/ </param>
        '/ <param name="index">
        '/ An integer representing the starting index for copying.
        '/ </param>
        '/ <seealso cref="ICollection.CopyTo">Method in ICollection.</seealso>
        '/
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' First stores raw ManagementObjects in the array, then replaces elements with
            ' ProgramGroup wrappers. The array's element type must therefore accept both
            ' types, for example Object().
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To index + ObjectCollection.Count - 1
                array.SetValue(New ProgramGroup(CType(array.GetValue(nCtr), System.Management.ManagementObject)), nCtr)
            Next
        End Sub

        '/ <summary>
        '/ Returns the enumerator for this class.
        '/ </summary>
        '/
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Each call returns a fresh enumerator over the same underlying results.
            Return New ProgramGroupEnumerator(ObjectCollection.GetEnumerator)
        End Function

        '/ <summary>
        '/ Enumerator implementation for enumerating over a collection of wrapper objects.
        '/ </summary>
        Public Class ProgramGroupEnumerator
            Implements System.Collections.IEnumerator

            '/ <summary>
            '/ Private enumerator object.
            '/ </summary>
            '/
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

            '/ <summary>
            '/ Wraps a ManagementObject enumerator.
            '/ </summary>
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub

            '/ <summary>
            '/ Property supported by IEnumerator.
            '/ </summary>
            '/
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Every read of Current builds a new wrapper and reruns the class check.
                    ' Two reads at one position give two distinct ProgramGroup objects over
                    ' the same ManagementObject.
                    Return New ProgramGroup(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
                End Get
            End Property

            '/ <summary>
            '/ Advances the enumerator.
            '/ </summary>
            '/ <seealso cref="IEnumerator.MoveNext">Method in IEnumerator.</seealso>
            '/
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function

            '/ <summary>
            '/ Resets the enumerator, needed for enumeration.
            '/ </summary>
            '/
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ' Reset is passed straight through, so rewinding works only when the
                ' underlying enumeration was created as rewindable.
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
#End Region

#Region "TypeConverter implementation."
    '/ <summary>
    '/ TypeConverter to handle null values for ValueType properties
    '/ </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        ''' <summary>
        ''' The converter for the wrapped value type. Every member except ConvertTo forwards to
        ''' it unchanged.
        ''' </summary>
        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As Type)
            ' The converter is chosen once, from baseType, and is never replaced afterwards.
            baseConverter = TypeDescriptor.GetConverter(baseType)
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

        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' When the property descriptor says the value should not be serialized, the value
            ' is shown as an empty string instead of being formatted by the base converter.
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
#End Region

    '/ <summary>
    '/ Property returns the namespace of the WMI class.
    '/ </summary>
    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property OriginatingNamespace() As String
        Get
            ' Must stay equal to CreatedWmiNamespace and to the namespace written by
            ' ConstructPath and by the static queries.
            Return "root\CimV2"
        End Get
    End Property

    '/ <summary>
    '/ Property returns the class name of the WMI class.
    '/ </summary>
    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property ManagementClassName() As String
        Get
            ' Uses the fixed name until an object is bound, when the object has no class path,
            ' or when __CLASS comes back empty. Otherwise it returns the object's actual
            ' class, which may be a subclass.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CStr(curObj("__CLASS"))
                    If ((strRet Is Nothing) _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    '/ <summary>
    '/ Property pointing to an embedded ManagementSystemProperties object containing system properties
    '/ of the WMI object.
    '/ </summary>
    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    '/ <summary>
    '/ Property returning the underlying WMI object.
    '/ </summary>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property

    '/ <summary>
    '/ ManagementScope property to be used for WMI object binding (constructor) if no path is
    '/ specified. If no scope is assigned to this property, the default WMI namespace ("root\CimV2")
    '/ with a default connection object will be used.
    '/ </summary>
    '/
    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded object has no connection. The getter reports Nothing, and the setter
            ' ignores the assignment without raising an error.
            If isEmbedded Then
                Return Nothing
            Else
                Return PrivateLateBoundObject.Scope
            End If
        End Get
        Set
            If isEmbedded = False Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    '/ <summary>
    '/ Property that enables or disables the AutoCommit feature. When AutoCommit is turned on
    '/ calling methods such as Property setters automatically commit the underlying WMI object.
    '/ </summary>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    '/ <summary>
    '/ Property returning the ManagementPath of the underlying WMI object.
    '/ </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            If isEmbedded Then
                Return Nothing
            Else
                Return PrivateLateBoundObject.Path
            End If
        End Get
        Set
            If isEmbedded = False Then
                ' The new path must name Win32_ProgramGroup or a subclass. A path with a
                ' different class name is checked by loading it with no scope before the
                ' assignment happens.
                If CheckIfProperClass(Nothing, value, Nothing) = True Then
                    PrivateLateBoundObject.Path = value
                Else
                    Throw New System.ArgumentException("Class name does not match.")
                End If
            End If
        End Set
    End Property

    '/ <summary>
    '/ ManagementScope assigned to the static members of this class.
    '/ </summary>
    '/
    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared by all static members and all threads. Setting it redirects every later
            ' static call that passes no scope.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property

    ''' <summary>
    ''' The value-property getters cast the raw WMI value with CStr, so a null value comes back
    ''' as Nothing. A property left out of a selected-properties query is not present on the
    ''' object, and reading it fails.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Description("A short textual description (one-line string) of the CIM_Setting object.")> _
    ReadOnly Property Caption() As String
        Get
            Return CStr(curObj("Caption"))
        End Get
    End Property

    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Description("A textual description of the CIM_Setting object.")> _
    ReadOnly Property Description() As String
        Get
            Return CStr(curObj("Description"))
        End Get
    End Property

    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Description("The GroupName property indicates the path name of the program group through the Win32 start menu." & vbLf & "Example: Accessories\System Tools.  This property has been deprecated in favor of the Win32_LogicalProgramGroup.GroupName property.")> _
    ReadOnly Property GroupName() As String
        Get
            Return CStr(curObj("GroupName"))
        End Get
    End Property

    ''' <summary>
    ''' Name is the key that ConstructPath writes into the path. Passing this value to the
    ''' keyName constructors binds back to the same instance.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Description("The Name property indicates the user name followedby the Win32 program group name." & vbLf & "Example: All Users:Accessories\System Tools.  This property has been deprecated in favor of the Win32_LogicalProgramGroup.Name property.")> _
    ReadOnly Property Name() As String
        Get
            Return CStr(curObj("Name"))
        End Get
    End Property

    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Description("The identifier by which the CIM_Setting object is known.")> _
    ReadOnly Property SettingID() As String
        Get
            Return CStr(curObj("SettingID"))
        End Get
    End Property

    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Description("The UserName property indicates the users who can access the Win32_ProgramGroup." & vbLf & "Example: All Users.  This property has been deprecated in favor of the Win32_LogicalProgramGroup.UserName property.")> _
    ReadOnly Property UserName() As String
        Get
            Return CStr(curObj("UserName"))
        End Get
    End Property

    '/ <summary>
    '/ Commits a object to create or modify a WMI object.
    '/ </summary>
    '/
    <System.ComponentModel.Browsable(True)> _
    Public Sub CommitObject()
        ' Only an instance bound through a ManagementObject is written. Put sends the object's
        ' current property values to WMI and creates the instance if it does not exist yet.
        If isEmbedded = False Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    '/ <summary>
    '/ Builds the WMI path of the instance with the given key value.
    '/ </summary>
    '/
    Private Shared Function ConstructPath(ByVal keyName As String) As String
        ' The namespace and class are fixed here, independent of any scope passed alongside
        ' the key.
        Dim strRet As String = "root\CimV2:Win32_ProgramGroup"
        ' The key is placed between double quotes, with backslashes and quotes escaped. For
        ' example, "All Users:Accessories" becomes .Name="All Users:Accessories".
        strRet = strRet & ".Name=" & """" & keyName.Replace("\", "\\").Replace("""", "\""") & """"
        Return strRet
    End Function

    '/ <summary>
    '/ Enumerates all the WMI instances.
    '/ </summary>
    '/
    Public Shared Function GetInstances() As ProgramGroupCollection
        Return ProgramGroup.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    '/ <summary>
    '/ Enumerates the WMI instances that match a condition.
    '/ </summary>
    '/
    Public Shared Function GetInstances(ByVal condition As String) As ProgramGroupCollection
        Return ProgramGroup.GetInstances(Nothing, condition, Nothing)
    End Function

    '/ <summary>
    '/ Enumerates all the WMI instances with the selected properties.
    '/ </summary>
    '/
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As ProgramGroupCollection
        Return ProgramGroup.GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '/ <summary>
    '/ Enumerates the WMI instances that match a condition, with the selected properties.
    '/ </summary>
    '/
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ProgramGroupCollection
        Return ProgramGroup.GetInstances(Nothing, condition, selectedProperties)
    End Function

    '/ <summary>
    '/ Enumerates all the WMI instances in a scope.
    '/ </summary>
    '/
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As ProgramGroupCollection
        ' The scope is chosen in this order: the argument, then StaticScope, then a new
        ' default-connection scope on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        pathObj.ClassName = "Win32_ProgramGroup"
        pathObj.NamespacePath = "root\CimV2"
        ' Enumerates through the class object rather than through a WQL query, so no condition
        ' or property list applies in this overload.
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            ' Defaults apply only when the caller passes no options. EnsureLocatable makes WMI
            ' fill __PATH, __RELPATH and __SERVER on each result, so the results can later be
            ' Put or Deleted.
            enumOptions.EnsureLocatable = True
        End If
        Return New ProgramGroupCollection(clsObject.GetInstances(enumOptions))
    End Function

    '/ <summary>
    '/ Enumerates the WMI instances in a scope that match a condition.
    '/ </summary>
    '/
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As ProgramGroupCollection
        Return ProgramGroup.GetInstances(mgmtScope, condition, Nothing)
    End Function

    '/ <summary>
    '/ Enumerates all the WMI instances in a scope with the selected properties.
    '/ </summary>
    '/
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As ProgramGroupCollection
        Return ProgramGroup.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    '/ <summary>
    '/ Enumerates the WMI instances in a scope that match a condition, with the selected properties.
    '/ </summary>
    '/
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ProgramGroupCollection
        ' Uses the same scope order as the overload that takes EnumerationOptions.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery produces a query of the form "select properties from Win32_ProgramGroup
        ' where condition". A Nothing condition drops the where clause, and Nothing properties
        ' selects all of them. The condition is WQL text used exactly as given.
        Dim objSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_ProgramGroup", condition, selectedProperties))
        ' This overload always uses its own options. Unlike the EnumerationOptions overload,
        ' callers cannot change them, and locatable results are always requested.
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = True
        objSearcher.Options = enumOptions
        Return New ProgramGroup.ProgramGroupCollection(objSearcher.Get)
    End Function

    '/ <summary>
    '/ Creates a WMI object.
    '/ </summary>
    '/
    <System.ComponentModel.Browsable(True)> _
    Public Shared Function CreateInstance() As ProgramGroup
        ' Only StaticScope or the local default namespace is used. There is no overload of
        ' this method that takes a scope.
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' CreateInstance returns a ManagementObject, so the non-embedded constructor wraps it.
        ' Nothing is stored in WMI until CommitObject calls Put.
        Return New ProgramGroup(tmpMgmtClass.CreateInstance())
    End Function

    '/ <summary>
    '/ Deletes a WMI object.
    '/ </summary>
    '/
    <System.ComponentModel.Browsable(True)> _
    Public Sub Delete()
        ' Removes the instance in WMI at once. The deletion does not wait for CommitObject.
        PrivateLateBoundObject.Delete()
    End Sub
End Class
